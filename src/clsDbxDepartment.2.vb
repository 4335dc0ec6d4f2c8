Partial Friend NotInheritable Class clsDbxDepartment

	''' <summary>
	''' Update a record in table xDepartment
	''' </summary>
	''' <param name="scConnection"><see cref="SqlConnection"/> object to update in</param>
	''' <param name="stTransaction"><see cref="SqlTransaction"/> object to use for updates</param>
	''' <param name="lngDepartmentID">Record field DepartmentID</param>
	''' <param name="strDepartmentCode">Record field DepartmentCode</param>
	''' <param name="strDepartmentName">Record field DepartmentName</param>
	''' <remarks>Updates a record in table "xDepartment".</remarks>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngDepartmentID As Long, _
      ByVal strDepartmentCode As String, _
      ByVal strDepartmentName As String)

		' The caller owns the connection and the transaction. The connection must already be open
		' and stTransaction must belong to it, since nothing here opens, commits or rolls back.
		' The affected-row count is ignored, so an ID that matches no row passes silently.
		Try
			'Build the SQL statement to use in updating the record
			'prefix all field names with '@' - ADO.Net uses named parameters
			Dim strSQL As String = "UPDATE [xDepartment] SET [DepartmentCode] = @DepartmentCode, [DepartmentName] = @DepartmentName WHERE [DepartmentID] = @DepartmentID"
			'Create ADO.Net objects needed for updating the record
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				' Timeout is in seconds.
				cmdToExecute.CommandTimeout = 30
				'Declare variables and parameters
				cmdToExecute.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
				' VarChar parameters with no size set take their length from the value passed.
				cmdToExecute.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = strDepartmentCode
				cmdToExecute.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = strDepartmentName
				'Execute query to update the record in the database
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			' Rethrown unchanged so a thread abort is not wrapped as ApplicationException by the
			' handler below.
			Throw
		Catch exError As Exception
			' Every other failure, SQL errors included, reaches the caller as ApplicationException
			' with the original as InnerException.
			Throw New ApplicationException("clsDbxDepartment.Update: Error updating record in table ""xDepartment"": " & exError.Message, exError)
		End Try

	End Sub
	''' <summary>
	''' Update a record in table xDepartment
	''' </summary>
	''' <param name="scConnection"><see cref="SqlConnection"/> object to update in</param>
	''' <param name="stTransaction"><see cref="SqlTransaction"/> object to use for updates</param>
	''' <param name="drRow"><see cref="clsDrxDepartment"/> object to read fields from</param>
	''' <remarks>Updates a record in table "xDepartment".</remarks>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrxDepartment)

		' Values are read from drRow by column name, so drRow's own DepartmentID decides which
		' record changes. A DBNull value is sent as NULL.
		Try
			'Build the SQL statement to use in updating the record
			'prefix all field names with '@' - ADO.Net uses named parameters
			Dim strSQL As String = "UPDATE [xDepartment] SET [DepartmentCode] = @DepartmentCode, [DepartmentName] = @DepartmentName WHERE [DepartmentID] = @DepartmentID"
			'Create ADO.Net objects needed for updating the record
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				'Declare variables and parameters
				cmdToExecute.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = drRow.Item(clsDbxDepartment.FieldNameDepartmentID)
				cmdToExecute.Parameters.Add("@DepartmentCode", SqlDbType.VarChar).Value = drRow.Item(clsDbxDepartment.FieldNameDepartmentCode)
				cmdToExecute.Parameters.Add("@DepartmentName", SqlDbType.VarChar).Value = drRow.Item(clsDbxDepartment.FieldNameDepartmentName)
				'Execute query to update the record in the database
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxDepartment.Update: Error updating record in table ""xDepartment"": " & exError.Message, exError)
		End Try

	End Sub
	''' <summary>
	''' Update a record in table xDepartment
	''' </summary>
	''' <param name="scConnection"><see cref="SqlConnection"/> object to update in</param>
	''' <param name="stTransaction"><see cref="SqlTransaction"/> object to use for updates</param>
	''' <param name="lngDepartmentID">Record field(s) DepartmentID</param>
	''' <param name="aspParams">Sql parameter array for additonal parameters
	''' beyond primary key(s)</param>
	''' <remarks>Updates a record in table "xDepartment".</remarks>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngDepartmentID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		' The SET list is built from each parameter's name, so every name minus its '@' must be an
		' xDepartment column. Example: "@DepartmentCode" and "@DepartmentName" give "SET
		' [DepartmentCode] = @DepartmentCode, [DepartmentName] = @DepartmentName WHERE
		' [DepartmentID] = @DepartmentID".
		Dim lstParts As New List(Of String)

		' With no parameters the SET list is empty, the statement is not valid SQL, and the call
		' fails with ApplicationException. A parameter named "@DepartmentID" clashes with the key
		' parameter added below.
		Try
			For Each spThis As SqlClient.SqlParameter In aspParams
				' The name itself is used as the placeholder, so without the leading '@' it would
				' not be a SQL variable.
				If Not spThis.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
				End If
				lstParts.Add("[" & spThis.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spThis.ParameterName)
			Next
			Dim strSQL As String = "UPDATE [xDepartment] SET " & String.Join(", ", lstParts.ToArray) & " WHERE [DepartmentID] = @DepartmentID"
			'Create ADO.Net objects needed for updating the record
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				'Declare variables and parameters
				cmdToExecute.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
				' A SqlParameter can belong to only one parameter collection. Callers must pass
				' new parameter objects on each call, not ones already given to another command.
				cmdToExecute.Parameters.AddRange(aspParams)
				'Execute query to update the record in the database
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxDepartment.Update: Error updating record in table ""xDepartment"": " & exError.Message, exError)
		End Try

	End Sub

	''' <summary>
	''' Retrieve a single record from table xDepartment as a data row
	''' </summary>
	''' <returns>A populated <see cref="clsDrxDepartment"/> object 
	''' (<see langword="Nothing"/> if row does not exist)</returns>
	''' <remarks>Retrieves a record from table "xDepartment".</remarks>
	Friend Shared Function GetDataRow() As clsDrxDepartment
		' Stays Nothing when no row is read.
		GetDataRow = Nothing
		Try
			' With no WHERE and no ORDER BY, this returns whichever row SQL Server yields first.
			Dim strSQL As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
						Using dtData As New clsDtxDepartment()
							daAdapter.Fill(dtData)
							If dtData.Rows.Count > 0 Then
								' The cast works only if clsDtxDepartment creates its rows as
								' clsDrxDepartment. Otherwise the InvalidCastException is wrapped
								' below.
								GetDataRow = DirectCast(dtData.Rows(0), clsDrxDepartment)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxDepartment.GetDataRow: Error retrieving data from table ""xDepartment"": " & exError.Message, exError)
		End Try
	End Function
	''' <summary>
	''' Retrieve a single record from table xDepartment as a data row
	'''  using where clause (with AND boolean logic)
	''' </summary>
	''' <param name="aspParams">SqlParameter array for use in where clause assembled 
	''' using AND boolean logic</param>
	''' <returns>A populated <see cref="clsDrxDepartment"/> object 
	''' (<see langword="Nothing"/> if row does not exist)</returns>
	''' <remarks>Retrieves a record from table "xDepartment".</remarks>
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxDepartment
		GetDataRow = Nothing
		Try
			Dim spThis As SqlClient.SqlParameter
			' Parameters are joined with AND. Two of them give "WHERE [DepartmentCode] =
			' @DepartmentCode AND [DepartmentName] = @DepartmentName". With none, no WHERE is
			' added and the first row of the whole table comes back.
			Dim lstParts As New List(Of String)
			Dim strSQL As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
			For Each spThis In aspParams
				If Not spThis.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
				End If
				' Trim removes '@' from both ends to form the column name. The unchanged name
				' stays the placeholder.
				lstParts.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThis.ParameterName)
			Next
			If lstParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstParts.ToArray, " AND ")
			End If
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
						Using dtData As New clsDtxDepartment()
							daAdapter.Fill(dtData)
							' When several rows match, only the first is returned. Without ORDER
							' BY, which row that is is not guaranteed.
							If dtData.Rows.Count > 0 Then
								GetDataRow = DirectCast(dtData.Rows(0), clsDrxDepartment)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxDepartment.GetDataRow: Error retrieving data from table ""xDepartment"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Retrieve a single record from table xDepartment as a data row
	'''  using where like clause (with AND boolean logic)
	''' </summary>
	''' <param name="aspParams">SqlParameter array for use in where clause assembled 
	''' using AND boolean logic</param>
	''' <returns>A populated <see cref="clsDrxDepartment"/> object 
	''' (<see langword="Nothing"/> if row does not exist)</returns>
	''' <remarks>If the value of the SqlParameter is a string then a LIKE clause
	''' is generated. Otherwise, an equality is generated in the where clause. 
	''' Retrieves a record from table "xDepartment".</remarks>
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxDepartment
		GetDataRowLike = Nothing
		Try
			Dim spThis As SqlClient.SqlParameter
			Dim lstParts As New List(Of String)
			Dim strSQL As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
			For Each spThis In aspParams
				If Not spThis.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
				End If
				' A string value produces a LIKE test, so '%' and '_' in it act as wildcards.
				' Nothing, DBNull and non-string values produce an equality test.
				If TypeOf (spThis.Value) Is String Then
					lstParts.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThis.ParameterName)
				Else
					lstParts.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThis.ParameterName)
				End If
			Next
			If lstParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstParts.ToArray, " AND ")
			End If
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
						Using dtData As New clsDtxDepartment()
							daAdapter.Fill(dtData)
							If dtData.Rows.Count > 0 Then
								GetDataRowLike = DirectCast(dtData.Rows(0), clsDrxDepartment)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxDepartment.GetDataRow: Error retrieving data from table ""xDepartment"": " & exError.Message, exError)
		End Try
	End Function
	''' <summary>
	''' Retrieve a single record from table xDepartment as a data row
	''' using one parameter for each primary key column
	''' </summary>
	''' <param name="lngDepartmentID">Record field DepartmentID</param>
	''' <returns>A populated <see cref="clsDrxDepartment"/> object 
	''' (<see langword="Nothing"/> if row does not exist)</returns>
	''' <remarks>Retrieves a record from table "xDepartment".</remarks>
	Friend Shared Function GetDataRow(ByVal lngDepartmentID As Long) As clsDrxDepartment
		GetDataRow = Nothing
		Try
			Dim strSQL As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment] WHERE [DepartmentID] = @DepartmentID"
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					' AddWithValue infers BigInt from the Long, the same type Update sets
					' explicitly.
					cmdToExecute.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
						Using dtData As New clsDtxDepartment()
							daAdapter.Fill(dtData)
							If dtData.Rows.Count > 0 Then
								GetDataRow = DirectCast(dtData.Rows(0), clsDrxDepartment)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxDepartment.GetDataRow: Error retrieving data from table ""xDepartment"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Retrieve all records from table xDepartment as a data table
	''' </summary>
	''' <returns>A DataTable containing the results of the query 
	''' (will have zero rows if none found)</returns>
	''' <remarks>Retrieves data from table "xDepartment".</remarks>
	Friend Shared Function GetDataTable() As clsDtxDepartment
		Try
			Dim strSQL As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
						' Created inside the Using blocks but not disposed by them. The caller
						' owns the returned table.
						GetDataTable = New clsDtxDepartment()
						daAdapter.Fill(GetDataTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " & exError.Message, exError)
		End Try
	End Function
	''' <summary>
	''' Retrieve all records from table xDepartment as a data table
	''' </summary>
	''' <param name="strOrderBy">The value to use in the order by clause</param>
	''' <returns>A DataTable containing the results of the query
	''' (will have zero rows if none found)</returns>
	''' <remarks>Retrieves data from table "xDepartment".</remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtxDepartment
		Try
			' strOrderBy is pasted into the SQL text, so it goes through BuildOrderBy first. Its
			' ArgumentException reaches the caller wrapped as ApplicationException.
			Dim strSQL As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment] ORDER BY " & BuildOrderBy(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
						GetDataTableSort = New clsDtxDepartment()
						daAdapter.Fill(GetDataTableSort)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " & exError.Message, exError)
		End Try
	End Function
	''' <summary>
	''' Retrieve selected records from table xDepartment as a data table
	''' </summary>
	''' <param name="aspParams">SqlParameterCollection containing the 
	''' WHERE clause parameters (must start with '@')</param>
	''' <returns>A DataTable containing the results of the query
	''' (will have zero rows if none found)</returns>
	''' <remarks>Retrieves data from table "xDepartment".</remarks>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxDepartment
		Try
			Dim spThis As SqlClient.SqlParameter
			Dim lstParts As New List(Of String)
			Dim strSQL As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
			For Each spThis In aspParams
				If Not spThis.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
				End If
				' Equality-only WHERE builder, the same as in GetDataRow. With no parameters every
				' row is returned.
				lstParts.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThis.ParameterName)
			Next
			If lstParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstParts.ToArray, " AND ")
			End If
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
						GetDataTable = New clsDtxDepartment()
						daAdapter.Fill(GetDataTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " & exError.Message, exError)
		End Try
	End Function
	''' <summary>
	''' Retrieve selected records from table xDepartment as a data table
	''' </summary>
	''' <param name="strOrderBy">The value to use in the order by clause</param>
	''' <param name="aspParams">SqlParameterCollection containing the 
	''' WHERE clause parameters (must start with '@')</param>
	''' <returns>A DataTable containing the results of the query
	''' (will have zero rows if none found)</returns>
	''' <remarks>Retrieves data from table "xDepartment".</remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxDepartment
		Try
			Dim spThis As SqlClient.SqlParameter
			Dim lstParts As New List(Of String)
			Dim strSQL As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
			For Each spThis In aspParams
				If Not spThis.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
				End If
				lstParts.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThis.ParameterName)
			Next
			If lstParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstParts.ToArray, " AND ")
			End If
			' ORDER BY must follow the WHERE clause, so it is appended last.
			strSQL = strSQL & " ORDER BY " & BuildOrderBy(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
						GetDataTableSort = New clsDtxDepartment()
						daAdapter.Fill(GetDataTableSort)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Retrieve selected records from table xDepartment as a data table
	'''  with where like clause (with AND boolean logic)
	''' </summary>
	''' <param name="aspParams">SqlParameterCollection containing the 
	''' WHERE clause parameters (must start with '@')</param>
	''' <returns>A DataTable containing the results of the query
	''' (will have zero rows if none found)</returns>
	''' <remarks>If the value of the SqlParameter is a string then a LIKE clause
	''' is generated. Otherwise, an equality is generated in the where clause. 
	''' Retrieves data from table "xDepartment".</remarks>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxDepartment
		Try
			Dim spThis As SqlClient.SqlParameter
			Dim lstParts As New List(Of String)
			Dim strSQL As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
			For Each spThis In aspParams
				If Not spThis.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
				End If
				' Example: "@DepartmentCode" with value "A%" gives "[DepartmentCode] LIKE
				' @DepartmentCode" and matches every code that starts with A.
				If TypeOf (spThis.Value) Is String Then
					lstParts.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThis.ParameterName)
				Else
					lstParts.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThis.ParameterName)
				End If
			Next
			If lstParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstParts.ToArray, " AND ")
			End If
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
						GetDataTableLike = New clsDtxDepartment()
						daAdapter.Fill(GetDataTableLike)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " & exError.Message, exError)
		End Try
	End Function
	''' <summary>
	''' Retrieve selected records from table xDepartment as a data table
	'''  with where like clause (with AND boolean logic)
	''' </summary>
	''' <param name="strOrderBy">The value to use in the order by clause</param>
	''' <param name="aspParams">SqlParameterCollection containing the 
	''' WHERE clause parameters (must start with '@')</param>
	''' <returns>A DataTable containing the results of the query
	''' (will have zero rows if none found)</returns>
	''' <remarks>If the value of the SqlParameter is a string then a LIKE clause
	''' is generated. Otherwise, an equality is generated in the where clause. 
	''' Retrieves data from table "xDepartment".</remarks>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxDepartment
		Try
			Dim spThis As SqlClient.SqlParameter
			Dim lstParts As New List(Of String)
			Dim strSQL As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
			For Each spThis In aspParams
				If Not spThis.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
				End If
				If TypeOf (spThis.Value) Is String Then
					lstParts.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThis.ParameterName)
				Else
					lstParts.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThis.ParameterName)
				End If
			Next
			If lstParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstParts.ToArray, " AND ")
			End If
			strSQL = strSQL & " ORDER BY " & BuildOrderBy(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
						GetDataTableLikeSort = New clsDtxDepartment()
						daAdapter.Fill(GetDataTableLikeSort)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Retrieve selected records from table xDepartment as a data table
	'''  using one parameter for each primary key column
	''' </summary>
	''' <param name="lngDepartmentID">Record field DepartmentID</param>
	''' <returns>A DataTable containing the results of the query
	''' (will have zero rows if none found)</returns>
	''' <remarks>Retrieves data from table "xDepartment".</remarks>
	Friend Shared Function GetDataTable(ByVal lngDepartmentID As Long) As clsDtxDepartment
		Try
			Dim strSQL As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment] WHERE [DepartmentID] = @DepartmentID"
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
						GetDataTable = New clsDtxDepartment()
						daAdapter.Fill(GetDataTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " & exError.Message, exError)
		End Try
	End Function
	''' <summary>
	''' Retrieve selected records from table xDepartment as a data table
	''' using one parameter for each primary key column
	''' </summary>
	''' <param name="strOrderBy">The value to use in the order by clause</param>
	''' <param name="lngDepartmentID">Record field DepartmentID</param>
	''' <returns>A DataTable containing the results of the query
	''' (will have zero rows if none found)</returns>
	''' <remarks>Retrieves data from table "xDepartment".</remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngDepartmentID As Long) As clsDtxDepartment
		Try
			Dim strSQL As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment] WHERE [DepartmentID] = @DepartmentID ORDER BY " & BuildOrderBy(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
						GetDataTableSort = New clsDtxDepartment()
						daAdapter.Fill(GetDataTableSort)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Retrieve all records from table xDepartment as a data set
	''' </summary>
	''' <returns>A DataSet containing the results of the query
	''' (will have zero rows if none found)</returns>
	''' <remarks>Retrieves data from table "xDepartment".</remarks>
	Friend Shared Function GetDataSet() As clsDsxDepartment
		Try
			Dim strSQL As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
						GetDataSet = New clsDsxDepartment()
						' Rows go into the data set table named "xDepartment". Fill adds a new
						' untyped table if the data set has none by that name.
						daAdapter.Fill(GetDataSet, "xDepartment")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & exError.Message, exError)
		End Try
	End Function
	''' <summary>
	''' Retrieve all records from table xDepartment as a data set
	''' </summary>
	''' <param name="strOrderBy">The value to use in the order by clause</param>
	''' <returns>A DataSet containing the results of the query
	''' (will have zero rows if none found)</returns>
	''' <remarks>Retrieves data from table "xDepartment".</remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsxDepartment
		Try
			Dim strSQL As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment] ORDER BY " & BuildOrderBy(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30
					Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
						GetDataSetSort = New clsDsxDepartment()
						daAdapter.Fill(GetDataSetSort, "xDepartment")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Turns the caller's sort text into an ORDER BY list built only from the three known columns,
	''' their positions 1 to 3, and ASC or DESC. Anything else throws ArgumentException, so no
	''' caller text reaches the SQL as given.
	''' </summary>
	Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
		Dim astrColumns() As String = {FieldNameDepartmentID, FieldNameDepartmentCode, FieldNameDepartmentName}
		Dim lstParts As New List(Of String)
		' Each comma-separated item is one sort term. An empty item, from an empty string or a
		' trailing comma, has no words and is rejected. A Nothing strOrderBy fails here with
		' NullReferenceException.
		For Each strItem As String In strOrderBy.Split(","c)
			' Spaces, tabs and line breaks all separate the column from its direction, and runs of
			' them count as one. A term with more than two words is rejected.
			Dim astrWords() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			If astrWords.Length = 0 OrElse astrWords.Length > 2 Then
				Throw New ArgumentException("Invalid order by clause: " & strOrderBy)
			End If
			Dim strColumn As String = astrWords(0)
			' A bracketed name is unwrapped, so "[DepartmentCode]" is treated like
			' "DepartmentCode". "[]" becomes empty and is rejected below.
			If strColumn.Length > 1 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
				strColumn = strColumn.Substring(1, strColumn.Length - 2)
			End If
			Dim strTerm As String = Nothing
			Dim intPosition As Integer
			' A number is taken as a position in the SELECT list, so only 1 to 3 are allowed. The
			' parsed value is written back, so "+2" is emitted as "2". An out-of-range number
			' falls through to the name check and fails there.
			If Integer.TryParse(strColumn, intPosition) AndAlso intPosition >= 1 AndAlso intPosition <= astrColumns.Length Then
				strTerm = intPosition.ToString()
			Else
				For Each strName As String In astrColumns
					If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then
						' The spelling from astrColumns is emitted, never the caller's text, so
						' "departmentname" becomes "[DepartmentName]".
						strTerm = "[" & strName & "]"
					End If
				Next
			End If
			If strTerm Is Nothing Then
				Throw New ArgumentException("Invalid order by column: " & astrWords(0))
			End If
			If astrWords.Length = 2 Then
				If String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
					' Only ASC and DESC pass, and they are upper-cased, so "desc" becomes "DESC".
					strTerm = strTerm & " " & astrWords(1).ToUpperInvariant()
				Else
					Throw New ArgumentException("Invalid order by direction: " & astrWords(1))
				End If
			End If
			lstParts.Add(strTerm)
		Next
		' Example: " departmentname desc , 1" gives "[DepartmentName] DESC, 1".
		Return String.Join(", ", lstParts.ToArray)
	End Function

End Class
