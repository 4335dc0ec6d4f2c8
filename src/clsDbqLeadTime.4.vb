Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqLeadTime

#Region "  GetDataTable  "

	''' <summary>
	''' Reads the specified sort fields for all records in this table from the database and returns a populated Data Table ordered as specified.
	''' </summary>
	''' <returns>Populated clsDtqLeadTime Data Table</returns>
	''' <remarks>Sort order is defined by the strOrderBy parameter</remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtqLeadTime
		Try
			' Only the sort text is concatenated into the SQL, and it is checked against this
			' table's column names first.
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime] ORDER BY " & ValidateOrderBy(strOrderBy)
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				' Thirty seconds. When it expires, the resulting SqlException is wrapped like any
				' other error below.
				sqlCmd.CommandTimeout = 30
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dtqLeadTime As New clsDtqLeadTime
					daAdapter.Fill(dtqLeadTime)
					' Returning from inside the Using blocks disposes the command and adapter but
					' not the filled table, which passes to the caller.
					Return dtqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqLeadTime.GetDataTable: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Reads all records for this table, from the database that meet the supplied filter criteria and returns a populated Data Table.
	''' </summary>
	''' <param name="aspParams">Used to specify query parameters.  Each element should be a SqlParameter defined as (strParamName, objParamValue).<br/>
	''' strParamName must start with "@".  At a minimum, include parameters for any fields which have a database index.</param>
	''' <returns>Populated clsDtqLeadTime Data Table</returns>
	''' <example>Define a block variable to hold the parameters:<br/>
	''' Dim aspParams As System.Data.SqlClient.SqlParameter()
	''' 
	''' Set just one parameter for the query:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName", lngValue)}
	''' 
	''' Set two parameters for the query.  These are treated as AND conditions:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName1", lngValue), _<br/>
	'''		New System.Data.SqlClient.SqlParameter("@FieldName2", objValue)}</example>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqLeadTime
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime]"
			For Each sqlParam As SqlClient.SqlParameter In aspParams
				' Every name is checked before any SQL runs, so one bad name stops the whole call.
				' The throw is inside the Try and comes back wrapped by the general handler below.
				If sqlParam.ParameterName.StartsWith("@") Then
					' The column name is the parameter name with its "@" removed, so
					' "@LeadTimeIsActive" yields "[LeadTimeIsActive] = @LeadTimeIsActive". A
					' parameter name must therefore equal a column name of qLeadTime or the server
					' rejects the query. Trim removes "@" from both ends of the name.
					lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
			Next
			' With no parameters there is no WHERE clause and every row in qLeadTime is returned.
			' Two or more conditions are joined with AND, so each added parameter narrows the
			' result.
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				' The caller's SqlParameter objects are attached to this command as they are, and
				' their names must match the placeholders written into the WHERE text above.
				' SqlClient will not add a parameter already held by another command's collection,
				' so build fresh parameters for each call rather than reusing an array.
				sqlCmd.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dtqLeadTime As New clsDtqLeadTime
					' Fill opens the connection if it is closed and closes it again afterwards; an
					' already open connection is left open. Columns are matched to the SELECT list
					' by name, so the column names there and in the typed table must stay in step.
					daAdapter.Fill(dtqLeadTime)
					Return dtqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			' The ThreadAbortException handler above must stay before this one, or aborts would be
			' wrapped here as ApplicationException. The original exception is kept as
			' InnerException and its message is appended to this one.
			Throw New ApplicationException("clsDbqLeadTime.GetDataTable: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Reads the specified sort fields for all records in this table from the database that meet the supplied filter criteria and returns a populated Data Table ordered the specified way.
	''' </summary>
	''' <param name="aspParams">Used to specify query parameters.  Each element should be a SqlParameter defined as (strParamName, objParamValue).<br/>
	''' strParamName must start with "@".  At a minimum, include parameters for any fields which have a database index.</param>
	''' <returns>Populated clsDtqLeadTime Data Table</returns>
	''' <remarks>Sort order is defined by the strOrderBy parameter</remarks>
	''' <example>Define a block variable to hold the parameters:<br/>
	''' Dim aspParams As System.Data.SqlClient.SqlParameter()
	''' 
	''' Set just one parameter for the query:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName", lngValue)}
	''' 
	''' Set two parameters for the query.  These are treated as AND conditions:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName1", lngValue), _<br/>
	'''		New System.Data.SqlClient.SqlParameter("@FieldName2", objValue)}</example>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqLeadTime
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime]"
			For Each sqlParam As SqlClient.SqlParameter In aspParams
				If sqlParam.ParameterName.StartsWith("@") Then
					' The column name is the parameter name without "@", so each parameter name
					' must equal a qLeadTime column.
					lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			' The sort clause goes after WHERE, as SQL requires. It is checked here before the
			' command is built, so an invalid sort sends nothing to the server.
			strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				' Pass new SqlParameter objects each call; a parameter already held by another
				' command's collection cannot be added here.
				sqlCmd.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dtqLeadTime As New clsDtqLeadTime
					daAdapter.Fill(dtqLeadTime)
					Return dtqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqLeadTime.GetDataTable: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function


	''' <summary>
	''' Reads all records from the database that meet the supplied wildcard filter criteria and returns a populated Data Table.
	''' </summary>
	''' <param name="aspParams">Used to specify query parameters.  Each element should be a SqlParameter defined as (strParamName, objParamValue).<br/>
	''' strParamName must start with "@".  At a minimum, include parameters for any fields which have a database index.</param>
	''' <returns>Populated clsDtqLeadTime Data Table</returns>
	''' <remarks>Parameters whose Values are strings will perform a WildCard (LIKE) query.</remarks>
	''' <example>Define a block variable to hold the parameters:<br/>
	''' Dim aspParams As System.Data.SqlClient.SqlParameter()
	''' 
	''' Set just one parameter for the query:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName", lngValue)}
	''' 
	''' Set two parameters for the query.  These are treated as AND conditions:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName1", lngValue), _<br/>
	'''		New System.Data.SqlClient.SqlParameter("@FieldName2", objValue)}</example>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqLeadTime
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime]"
			For Each sqlParam As SqlClient.SqlParameter In aspParams
				If sqlParam.ParameterName.StartsWith("@") Then
					' Only a value whose runtime type is String becomes LIKE. Numbers, booleans,
					' DBNull and Nothing fall through to "=". No wildcard is added here, so the
					' caller puts "%" or "_" in the value itself. For example, "Std%" matches
					' descriptions starting with "Std". A string with no wildcard behaves as an
					' exact match.
					If TypeOf sqlParam.Value Is String Then
						lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
					Else
						lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
					End If
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				' Pass new SqlParameter objects each call; a parameter already held by another
				' command's collection cannot be added here.
				sqlCmd.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dtqLeadTime As New clsDtqLeadTime
					daAdapter.Fill(dtqLeadTime)
					Return dtqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqLeadTime.GetDataTable: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Reads all records from the database that meet the supplied wildcard filter criteria and returns a populated Data Table ordered as specified.
	''' </summary>
	''' <param name="aspParams">Used to specify query parameters.  Each element should be a SqlParameter defined as (strParamName, objParamValue).<br/>
	''' strParamName must start with "@".  At a minimum, include parameters for any fields which have a database index.</param>
	''' <returns>Populated clsDtqLeadTime Data Table</returns>
	''' <remarks>Sort order is defined by the strOrderBy parameter<br/>
	''' Parameters whose Values are strings will perform a WildCard (LIKE) query.</remarks>
	''' <example>Define a block variable to hold the parameters:<br/>
	''' Dim aspParams As System.Data.SqlClient.SqlParameter()
	''' 
	''' Set just one parameter for the query:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName", lngValue)}
	''' 
	''' Set two parameters for the query.  These are treated as AND conditions:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName1", lngValue), _<br/>
	'''		New System.Data.SqlClient.SqlParameter("@FieldName2", objValue)}</example>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqLeadTime
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime]"
			For Each sqlParam As SqlClient.SqlParameter In aspParams
				If sqlParam.ParameterName.StartsWith("@") Then
					' String values become LIKE with caller-supplied wildcards; all other values,
					' including DBNull and Nothing, use "=".
					If TypeOf sqlParam.Value Is String Then
						lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
					Else
						lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
					End If
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			' The sort is checked before the command is built, and it must come after the WHERE
			' clause.
			strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dtqLeadTime As New clsDtqLeadTime
					daAdapter.Fill(dtqLeadTime)
					Return dtqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqLeadTime.GetDataTable: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Reads all records from the database for keys which match the supplied values and returns a populated Data Table.
	''' </summary>
	''' <returns>Populated clsDtqLeadTime Data Table</returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngLeadTimeID As Long) As clsDtqLeadTime
		Try
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime] WHERE [LeadTimeID] = @LeadTimeID"
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				' AddWithValue infers the SQL type from the .NET value, so a Long is sent as
				' bigint.
				sqlCmd.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dtqLeadTime As New clsDtqLeadTime
					daAdapter.Fill(dtqLeadTime)
					Return dtqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqLeadTime.GetDataTable: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function


	''' <summary>
	''' Reads all records from the database for keys which match the supplied values and returns a populated Data Table ordered as specified.
	''' </summary>
	''' <returns>Populated clsDtqLeadTime Data Table</returns>
	''' <remarks>Sort order is defined by the strOrderBy parameter</remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngLeadTimeID As Long) As clsDtqLeadTime
		Try
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime] WHERE [LeadTimeID] = @LeadTimeID ORDER BY " & ValidateOrderBy(strOrderBy)
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dtqLeadTime As New clsDtqLeadTime
					daAdapter.Fill(dtqLeadTime)
					Return dtqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqLeadTime.GetDataTable: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function

#End Region

#Region "  GetDataSet  "

	''' <summary>
	''' Reads all records in this table from the database and returns a populated DataSet containing a single table.
	''' </summary>
	''' <returns>Populated clsDsqLeadTime DataSet.  DataTable name = "qLeadTime"</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsqLeadTime
		Try
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime]"
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dsqLeadTime As New clsDsqLeadTime
					' Naming the source table makes the rows land in the table named qLeadTime.
					' Fill without a name would use the default name "Table" instead.
					daAdapter.Fill(dsqLeadTime, "qLeadTime")
					Return dsqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			' The ThreadAbortException handler above must stay first so aborts are not wrapped
			' here; the original error is kept as InnerException.
			Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Reads the specified fields for all records in this table from the database and returns a populated DataSet ordered as specified containing a single table.
	''' </summary>
	''' <returns>Populated clsDsqLeadTime DataSet.  DataTable name = "qLeadTime"</returns>
	''' <remarks>Sort order is defined by the strOrderBy parameter</remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsqLeadTime
		Try
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime] ORDER BY " & ValidateOrderBy(strOrderBy)
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dsqLeadTime As New clsDsqLeadTime
					' The table name puts the rows into the DataSet's qLeadTime table rather than
					' a default "Table".
					daAdapter.Fill(dsqLeadTime, "qLeadTime")
					Return dsqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Reads all records from the database that meet the supplied filter criteria and returns a populated DataSet containing a single table.
	''' </summary>
	''' <param name="aspParams">Used to specify query parameters.  Each element should be a SqlParameter defined as (strParamName, objParamValue).<br/>
	''' strParamName must start with "@".  At a minimum, include parameters for any fields which have a database index.</param>
	''' <returns>Populated clsDsqLeadTime DataSet.  DataTable name = "qLeadTime"</returns>
	''' <example>Define a block variable to hold the parameters:<br/>
	''' Dim aspParams As System.Data.SqlClient.SqlParameter()
	''' 
	''' Set just one parameter for the query:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName", lngValue)}
	''' 
	''' Set two parameters for the query.  These are treated as AND conditions:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName1", lngValue), _<br/>
	'''		New System.Data.SqlClient.SqlParameter("@FieldName2", objValue)}</example>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqLeadTime
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime]"
			For Each sqlParam As SqlClient.SqlParameter In aspParams
				If sqlParam.ParameterName.StartsWith("@") Then
					' The column name is the parameter name without "@", so each parameter name
					' must equal a qLeadTime column.
					lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				' Pass new SqlParameter objects each call; a parameter already held by another
				' command's collection cannot be added here.
				sqlCmd.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dsqLeadTime As New clsDsqLeadTime
					' The table name puts the rows into the DataSet's qLeadTime table rather than
					' a default "Table".
					daAdapter.Fill(dsqLeadTime, "qLeadTime")
					Return dsqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Reads the specified fields for all records in this table from the database that meet the supplied filter criteria and returns a populated DataSet ordered as specified containing a single table.
	''' </summary>
	''' <param name="aspParams">Used to specify query parameters.  Each element should be a SqlParameter defined as (strParamName, objParamValue).<br/>
	''' strParamName must start with "@".  At a minimum, include parameters for any fields which have a database index.</param>
	''' <returns>Populated clsDsqLeadTime DataSet.  DataTable name = "qLeadTime"</returns>
	''' <remarks>Sort order is defined by the strOrderBy parameter</remarks>
	''' <example>Define a block variable to hold the parameters:<br/>
	''' Dim aspParams As System.Data.SqlClient.SqlParameter()
	''' 
	''' Set just one parameter for the query:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName", lngValue)}
	''' 
	''' Set two parameters for the query.  These are treated as AND conditions:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName1", lngValue), _<br/>
	'''		New System.Data.SqlClient.SqlParameter("@FieldName2", objValue)}</example>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqLeadTime
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime]"
			For Each sqlParam As SqlClient.SqlParameter In aspParams
				If sqlParam.ParameterName.StartsWith("@") Then
					' The column name is the parameter name without "@", so each parameter name
					' must equal a qLeadTime column.
					lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			' The sort is checked before the command is built, and it must come after the WHERE
			' clause.
			strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dsqLeadTime As New clsDsqLeadTime
					daAdapter.Fill(dsqLeadTime, "qLeadTime")
					Return dsqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Reads all records from the database that meet the supplied wildcard filter criteria and returns a populated DataSet containing a single table.
	''' </summary>
	''' <param name="aspParams">Used to specify query parameters.  Each element should be a SqlParameter defined as (strParamName, objParamValue).<br/>
	''' strParamName must start with "@".  At a minimum, include parameters for any fields which have a database index.</param>
	''' <returns>Populated clsDsqLeadTime DataSet.  DataTable name = "qLeadTime"</returns>
	''' <remarks>Parameters whose Values are strings will perform a WildCard (LIKE) query.</remarks>
	''' <example>Define a block variable to hold the parameters:<br/>
	''' Dim aspParams As System.Data.SqlClient.SqlParameter()
	''' 
	''' Set just one parameter for the query:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName", lngValue)}
	''' 
	''' Set two parameters for the query.  These are treated as AND conditions:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName1", lngValue), _<br/>
	'''		New System.Data.SqlClient.SqlParameter("@FieldName2", objValue)}</example>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqLeadTime
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime]"
			For Each sqlParam As SqlClient.SqlParameter In aspParams
				If sqlParam.ParameterName.StartsWith("@") Then
					' String values become LIKE with caller-supplied wildcards; all other values,
					' including DBNull and Nothing, use "=".
					If TypeOf sqlParam.Value Is String Then
						lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
					Else
						lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
					End If
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					' The table name puts the rows into the DataSet's qLeadTime table rather than
					' a default "Table".
					Dim dsqLeadTime As New clsDsqLeadTime
					daAdapter.Fill(dsqLeadTime, "qLeadTime")
					Return dsqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Reads all records from the database that meet the supplied wildcard filter criteria and returns a populated DataSet ordered as specified containing a single table.
	''' </summary>
	''' <param name="aspParams">Used to specify query parameters.  Each element should be a SqlParameter defined as (strParamName, objParamValue).<br/>
	''' strParamName must start with "@".  At a minimum, include parameters for any fields which have a database index.</param>
	''' <returns>Populated clsDsqLeadTime DataSet.  DataTable name = "qLeadTime"</returns>
	''' <remarks>Sort order is defined by the strOrderBy parameter<br/>
	''' Parameters whose Values are strings will perform a WildCard (LIKE) query.</remarks>
	''' <example>Define a block variable to hold the parameters:<br/>
	''' Dim aspParams As System.Data.SqlClient.SqlParameter()
	''' 
	''' Set just one parameter for the query:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName", lngValue)}
	''' 
	''' Set two parameters for the query.  These are treated as AND conditions:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName1", lngValue), _<br/>
	'''		New System.Data.SqlClient.SqlParameter("@FieldName2", objValue)}</example>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqLeadTime
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime]"
			For Each sqlParam As SqlClient.SqlParameter In aspParams
				If sqlParam.ParameterName.StartsWith("@") Then
					' String values become LIKE with caller-supplied wildcards; all other values,
					' including DBNull and Nothing, use "=".
					If TypeOf sqlParam.Value Is String Then
						lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
					Else
						lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
					End If
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			' The sort is checked before the command is built, and it must come after the WHERE
			' clause.
			strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dsqLeadTime As New clsDsqLeadTime
					daAdapter.Fill(dsqLeadTime, "qLeadTime")
					Return dsqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function


	''' <summary>
	''' Reads all records from the database for keys which match the supplied values and returns a populated DataSet.
	''' </summary>
	''' <returns>Populated clsDsqLeadTime DataSet.  DataTable name = "qLeadTime"</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal lngLeadTimeID As Long) As clsDsqLeadTime
		Try
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime] WHERE [LeadTimeID] = @LeadTimeID"
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				' A Long is sent as bigint, matched against LeadTimeID.
				sqlCmd.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dsqLeadTime As New clsDsqLeadTime
					daAdapter.Fill(dsqLeadTime, "qLeadTime")
					Return dsqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Reads all records from the database for keys which match the supplied values and returns a populated DataSet ordered as specified containing a single table.
	''' </summary>
	''' <returns>Populated clsDsqLeadTime DataSet.  DataTable name = "qLeadTime"</returns>
	''' <remarks>Sort order is defined by the strOrderBy parameter</remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngLeadTimeID As Long) As clsDsqLeadTime
		Try
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime] WHERE [LeadTimeID] = @LeadTimeID ORDER BY " & ValidateOrderBy(strOrderBy)
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				' A Long is sent as bigint, matched against LeadTimeID.
				sqlCmd.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dsqLeadTime As New clsDsqLeadTime
					daAdapter.Fill(dsqLeadTime, "qLeadTime")
					Return dsqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function


#End Region

#Region "  GetRecord  "

	''' <summary>
	''' Reads all records for this table from the database for the specified primary key values and returns a populated DataSet.
	''' </summary>
	''' <returns>If record is found, populated DataSet for a single row.  Otherwise, returns empty Data Table.  DataTable name = "qLeadTime"</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal lngLeadTimeID As Long) As clsDsqLeadTime
		Try
			Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime] WHERE [LeadTimeID] = @LeadTimeID"
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dsqLeadTime As New clsDsqLeadTime
					' The table name puts the rows into the DataSet's qLeadTime table rather than
					' a default "Table".
					daAdapter.Fill(dsqLeadTime, "qLeadTime")
					Return dsqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			' The ThreadAbortException handler above must stay first so aborts are not wrapped
			' here; the original error is kept as InnerException.
			Throw New ApplicationException("clsDbqLeadTime.GetRecord: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Reads a record from the database that matches the specified filter criteria and returns a populated DataSet containing a single table.
	''' </summary>
	''' <param name="aspParams">Used to specify query parameters.  Each element should be a SqlParameter defined as (strParamName, objParamValue).<br/>
	''' strParamName must start with "@".  At a minimum, include parameters for any fields which have a database index.</param>
	''' <returns>If record is found, populated DataSet for a single row.  Otherwise, returns empty Data Table.  DataTable name = "qLeadTime"</returns>
	''' <example>Define a block variable to hold the parameters:<br/>
	''' Dim aspParams As System.Data.SqlClient.SqlParameter()
	''' 
	''' Set just one parameter for the query:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName", lngValue)}
	''' 
	''' Set two parameters for the query.  These are treated as AND conditions:<br/>
	''' aspParams = New System.Data.SqlClient.SqlParameter() _<br/>
	'''		{New System.Data.SqlClient.SqlParameter("@FieldName1", lngValue), _<br/>
	'''		New System.Data.SqlClient.SqlParameter("@FieldName2", objValue)}</example>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqLeadTime
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] " & _
				"FROM [qLeadTime]"
			For Each sqlParam As SqlClient.SqlParameter In aspParams
				If sqlParam.ParameterName.StartsWith("@") Then
					' Nothing here limits the result to one row. Every row matching all the
					' parameters is returned, and no parameters at all returns the whole table.
					lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			Using sqlCmd As New SqlClient.SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				' Pass new SqlParameter objects each call; a parameter already held by another
				' command's collection cannot be added here.
				sqlCmd.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dsqLeadTime As New clsDsqLeadTime
					daAdapter.Fill(dsqLeadTime, "qLeadTime")
					Return dsqLeadTime
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			'Don't log this exception. 
			' A thread abort exception is raised when a thread is terminated.  
			' Usually this is because of closing a window, exiting from the mdi parent form, closing the current thread, or some other programatic reason.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqLeadTime.GetRecord: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
		End Try
	End Function

#End Region

	''' <summary>
	''' Checks that a sort clause names only columns of this table, each optionally followed by ASC or DESC.
	''' </summary>
	Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
		' A null, empty or blank value gives a constant sort, so the rows come back unsorted.
		If String.IsNullOrWhiteSpace(strOrderBy) Then Return "(SELECT NULL)"
		' Splitting on commas means every piece is checked on its own. A comma inside an item
		' splits it into pieces that must each match.
		For Each strItem As String In strOrderBy.Split(","c)
			' Each comma-separated item must be one column of this table, optionally written with
			' the qLeadTime prefix and square brackets, and optionally followed by ASC or DESC,
			' ignoring case. For example "LeadTimeDescription desc, [qLeadTime].[LeadTimeID]"
			' passes. "LeadTimeID, 1", a function call or any extra keyword fails, and then the
			' whole clause is refused, not just that item.
			If Not Regex.IsMatch(strItem, "^\s*(\[?qLeadTime\]?\.)?\[?(LeadTimeID|LeadTimeDescription|LeadTimeIsActive)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
				' Every caller invokes this inside its Try block. This exception therefore reaches
				' them wrapped in the retrieval ApplicationException, with this message kept as
				' the inner exception and appended to the outer message.
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If
		Next
		' The text is returned exactly as given, not rebuilt from the matches, so the caller's
		' spacing and case are what reach the SQL.
		Return strOrderBy
	End Function

End Class
