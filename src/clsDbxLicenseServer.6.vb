Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxLicenseServer
	
#Region " Public Methods "
	
	#Region " Get Data "
		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Gets a record from the xLicenseServer table.
		''' </summary>
		''' <param name="scConnection">A SqlConnection object that represents the connection to the database.</param>
		''' <param name="stTransaction">A SqlTransaction object that represents the transaction to enlist this command in.</param>
		''' <param name="aspParams">An undetermined amount of SqlParameters to populate the WHERE clause, if any.</param>
		''' <returns>Returns a DataSet with the specified information.</returns>
		''' <remarks>A called to this function must account for all possible values of the record, and ensure the correct WHERE parameters are passed.</remarks>
		Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenseServer
			' Unlike the Fill overloads, each call returns a new dataset, so rows from earlier
			' calls never mix in. stTransaction may be Nothing; when given, it has to belong to
			' scConnection, or SqlClient refuses the command.
			Try
				Dim asWhere As New List(Of String)
				Dim spParam As SqlParameter
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer]"
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					' The parameter name doubles as the column name, so "@LicenseServerValue"
					' becomes "[LicenseServerValue] = @LicenseServerValue". Trim strips every
					' leading and trailing '@'. A name that is not a column of xLicenseServer only
					' fails when SQL Server runs the query, and the catch below wraps that
					' failure.
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next
				' With no parameters there is no WHERE, so every row of xLicenseServer is
				' returned. Several parameters are joined with AND, so a row has to satisfy all of
				' them.
				If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
				Using cmdGet As New SqlCommand(strSQL, scConnection, stTransaction)
					' Every command in this class gets the same 30-second limit.
					cmdGet.CommandTimeout = 30
					' A SqlParameter can sit in only one command's collection at a time, and
					' disposing the command does not release it. Callers therefore have to build
					' fresh parameter objects for each call rather than pass the same ones again.
					cmdGet.Parameters.AddRange(aspParams)
					Using adpGet As New SqlDataAdapter(cmdGet)
						GetRecord = New clsDsxLicenseServer
						adpGet.Fill(GetRecord, "xLicenseServer")
					End Using
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				' ThreadAbortException is rethrown unchanged, so callers still see the abort
				' itself rather than an ApplicationException wrapping it.
				Throw
			Catch Ex As Exception
				' Every other failure comes out as an ApplicationException with the original as
				' InnerException. This includes the missing '@' check above, which is thrown
				' inside the Try.
				Throw New ApplicationException("clsDbxLicenseServer.GetRecord: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Function

		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Gets a record like the information in the xLicenseServer table.
		''' </summary>
		''' <param name="scConnection">A SqlConnection object that represents the connection to the database.</param>
		''' <param name="stTransaction">A SqlTransaction object that represents the transaction to enlist this command in.</param>
		''' <param name="aspParams">An undetermined amount of SqlParameters to populate the WHERE clause, if any.</param>
		''' <returns>Returns a DataSet with the specified information.</returns>
		''' <remarks>A called to this function must account for all possible values of the record, and ensure the correct WHERE parameters are passed.</remarks>
		Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenseServer
			' This works the same as GetRecord, except that String parameters are compared with
			' LIKE, as described below.
			Try
				Dim asWhere As New List(Of String)
				Dim spParam As SqlParameter
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer]"
				' Parameters are checked in order, so the first one without a leading '@' stops
				' the whole call before any SQL is sent.
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					If TypeOf spParam.Value Is String Then
						' Only String values switch to LIKE, and the caller supplies the
						' wildcards. For example, "LIC%" matches every key starting with LIC,
						' while a value without '%' or '_' matches much like equality. Values of
						' any other type, DBNull included, fall back to "=".
						asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
					Else
						' Under the default ANSI_NULLS setting, "=" against a DBNull value is
						' never true. A DBNull parameter therefore returns no rows rather than the
						' rows whose column is NULL.
						asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				Next
				If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
				Using cmdGet As New SqlCommand(strSQL, scConnection, stTransaction)
					cmdGet.CommandTimeout = 30
					cmdGet.Parameters.AddRange(aspParams)
					Using adpGet As New SqlDataAdapter(cmdGet)
						' A new dataset is created for every call, so results never accumulate
						' across calls.
						GetRecordLike = New clsDsxLicenseServer
						adpGet.Fill(GetRecordLike, "xLicenseServer")
					End Using
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsDbxLicenseServer.GetRecord: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Function

	#End Region
	
	#Region " Fill "
		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Fills a DataSet with information from the xLicenseServer table.
		''' </summary>
		''' <param name="dsDataSet">The DataSet to fill.</param>
		Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
			Try
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer]"
				' Each call opens and disposes its own connection from g_strConnectionString. That
				' connection is separate from any connection or transaction the caller holds; the
				' overloads taking scConnection exist for that case.
				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using cmdFill As New SqlCommand(strSQL, scConnection)
						cmdFill.CommandTimeout = 30
						Using adpFill As New SqlDataAdapter(cmdFill)
							' Rows are appended to the "xLicenseServer" table of the given
							' dataset. Filling the same dataset twice duplicates rows, unless that
							' table has a primary key, in which case matching rows are refreshed
							' instead.
							adpFill.Fill(dsDataSet, "xLicenseServer")
						End Using
					End Using
					scConnection.Close()
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Sub
	
		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Fills a DataSet with information from the xLicenseServer table and sorts the information.
		''' </summary>
		''' <param name="dsDataSet">The DataSet to fill.</param>
		''' <param name="strOrderBy">The fields to order by and direction (ASC or DESC).</param>
		Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
			Try
				' The sort text is checked before the connection is opened, so a rejected sort
				' never reaches the database.
				CheckOrderBy6(strOrderBy)
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer] " & _
				                       "ORDER BY " & strOrderBy
				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using cmdFill As New SqlCommand(strSQL, scConnection)
						cmdFill.CommandTimeout = 30
						Using adpFill As New SqlDataAdapter(cmdFill)
							adpFill.Fill(dsDataSet, "xLicenseServer")
						End Using
					End Using
					scConnection.Close()
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Sub
		
		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Fills a DataSet with information from the xLicenseServer table.
		''' </summary>
		''' <param name="dsDataSet">The DataSet to fill.</param>
		''' <param name="aspParams">An undetermined amount of SqlParameters to populate the WHERE clause, if any.</param>
		Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
			Try
				Dim asWhere As New List(Of String)
				Dim spParam As SqlParameter
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer]"
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next
				' The WHERE clause is only added when at least one parameter passed the name
				' check.
				If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using cmdFill As New SqlCommand(strSQL, scConnection)
						cmdFill.CommandTimeout = 30
						cmdFill.Parameters.AddRange(aspParams)
						Using adpFill As New SqlDataAdapter(cmdFill)
							adpFill.Fill(dsDataSet, "xLicenseServer")
						End Using
					End Using
					scConnection.Close()
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Sub
		
		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Fills a DataSet with information from the xLicenseServer table and sorts the information.
		''' </summary>
		''' <param name="dsDataSet">The DataSet to fill.</param>
		''' <param name="strOrderBy">The fields to order by and direction (ASC or DESC).</param>
		''' <param name="aspParams">An undetermined amount of SqlParameters to populate the WHERE clause, if any.</param>
		Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
			Try
				Dim asWhere As New List(Of String)
				Dim spParam As SqlParameter
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer]"
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next
				If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
				' The sort is checked only after the WHERE clause is built, because ORDER BY has
				' to follow WHERE in the statement. It still runs before the connection opens.
				CheckOrderBy6(strOrderBy)
				strSQL &= " ORDER BY " & strOrderBy
				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using cmdFill As New SqlCommand(strSQL, scConnection)
						cmdFill.CommandTimeout = 30
						cmdFill.Parameters.AddRange(aspParams)
						Using adpFill As New SqlDataAdapter(cmdFill)
							adpFill.Fill(dsDataSet, "xLicenseServer")
						End Using
					End Using
					scConnection.Close()
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Sub

		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Fills a DataSet with information from the xLicenseServer table.
		''' </summary>
		''' <param name="dsDataSet">The DataSet to fill.</param>
		''' <param name="aspParams">An undetermined amount of SqlParameters to populate the WHERE clause, if any.</param>
		Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
			' This works like the equality Fill, but String parameters use LIKE and their values
			' must carry their own wildcards.
			Try
				Dim asWhere As New List(Of String)
				Dim spParam As SqlParameter
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer]"
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					If TypeOf spParam.Value Is String Then
						asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
					Else
						asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				Next
				If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using cmdFill As New SqlCommand(strSQL, scConnection)
						cmdFill.CommandTimeout = 30
						cmdFill.Parameters.AddRange(aspParams)
						Using adpFill As New SqlDataAdapter(cmdFill)
							adpFill.Fill(dsDataSet, "xLicenseServer")
						End Using
					End Using
					scConnection.Close()
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Sub
		
		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Fills a DataSet with information from the xLicenseServer table, and sorts the returned information.
		''' </summary>
		''' <param name="dsDataSet">The DataSet to fill.</param>
		''' <param name="strOrderBy">The fields to order by and direction (ASC or DESC).</param>
		''' <param name="aspParams">An undetermined amount of SqlParameters to populate the WHERE clause, if any.</param>
		Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
			' LIKE filtering plus sorting. The WHERE clause is built first, then the sort is
			' checked and appended.
			Try
				Dim asWhere As New List(Of String)
				Dim spParam As SqlParameter
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer]"
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					If TypeOf spParam.Value Is String Then
						asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
					Else
						asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				Next
				If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
				CheckOrderBy6(strOrderBy)
				strSQL &= " ORDER BY " & strOrderBy
				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using cmdFill As New SqlCommand(strSQL, scConnection)
						cmdFill.CommandTimeout = 30
						cmdFill.Parameters.AddRange(aspParams)
						Using adpFill As New SqlDataAdapter(cmdFill)
							adpFill.Fill(dsDataSet, "xLicenseServer")
						End Using
					End Using
					scConnection.Close()
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Sub

		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Fills a DataSet with information from the xLicenseServer table.
		''' </summary>
		''' <param name="dsDataSet">The DataSet to fill.</param>
		''' <param name="strLicenseServerKey">The key of the desired record.</param>
		Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strLicenseServerKey As String)
			' This filters by exact key with a fixed parameter name, so no column name comes from
			' the caller.
			Try
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer] " & _
				                       "WHERE [LicenseServerKey] = @LicenseServerKey"
				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using cmdFill As New SqlCommand(strSQL, scConnection)
						cmdFill.CommandTimeout = 30
						' AddWithValue sends a String as nvarchar. A Nothing key leaves the
						' parameter value null, which SqlClient does not send at all. SQL Server
						' then reports a missing parameter instead of looking for a NULL key, and
						' the catch wraps that error.
						cmdFill.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)
						Using adpFill As New SqlDataAdapter(cmdFill)
							adpFill.Fill(dsDataSet, "xLicenseServer")
						End Using
					End Using
					scConnection.Close()
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Sub
	
		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Fills a DataSet with information from the xLicenseServer table, and sorts the returned information. 
		''' </summary>
		''' <param name="dsDataSet">The DataSet to fill.</param>
		''' <param name="strOrderBy">The fields to order by and direction (ASC or DESC).</param>
		''' <param name="strLicenseServerKey">The key of the desired record.</param>
		Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal strLicenseServerKey As String)
			' The sort is checked before the statement is assembled. The key filter is fixed, so
			' only the ORDER BY text comes from the caller.
			Try
				CheckOrderBy6(strOrderBy)
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer] " & _
				                       "WHERE [LicenseServerKey] = @LicenseServerKey " & _
				                       "ORDER BY " & strOrderBy
				Using scConnection As New SqlConnection(g_strConnectionString)
					scConnection.Open()
					Using cmdFill As New SqlCommand(strSQL, scConnection)
						cmdFill.CommandTimeout = 30
						cmdFill.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)
						Using adpFill As New SqlDataAdapter(cmdFill)
							adpFill.Fill(dsDataSet, "xLicenseServer")
						End Using
					End Using
					scConnection.Close()
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Sub
		
	#End Region

	#Region " Fill (Using existing connection parameter) "
		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Fills a DataSet with information from the xLicenseServer table.
		''' </summary>
		''' <param name="dsDataSet">The DataSet to fill.</param>
		''' <param name="scConnection">A SqlConnection object that represents the connection to the database.</param>
		Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
			' This overload neither opens nor closes scConnection. The adapter opens a closed
			' connection for the fill and closes it again, but leaves an already open one open. If
			' the connection has a pending transaction, SqlClient refuses to run this command
			' because it carries none; GetRecord takes the transaction for that case.
			Try
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer]"
				Using cmdFill As New SqlCommand(strSQL, scConnection)
					cmdFill.CommandTimeout = 30
					Using adpFill As New SqlDataAdapter(cmdFill)
						adpFill.Fill(dsDataSet, "xLicenseServer")
					End Using
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Sub
	
		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Fills a DataSet with information from the xLicenseServer table and sorts the information.
		''' </summary>
		''' <param name="dsDataSet">The DataSet to fill.</param>
		''' <param name="strOrderBy">The fields to order by and direction (ASC or DESC).</param>
		''' <param name="scConnection">A SqlConnection object that represents the connection to the database.</param>
		Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
			Try
				CheckOrderBy6(strOrderBy)
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer] " & _
				                       "ORDER BY " & strOrderBy
				Using cmdFill As New SqlCommand(strSQL, scConnection)
					cmdFill.CommandTimeout = 30
					Using adpFill As New SqlDataAdapter(cmdFill)
						adpFill.Fill(dsDataSet, "xLicenseServer")
					End Using
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Sub
		
		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Fills a DataSet with information from the xLicenseServer table.
		''' </summary>
		''' <param name="dsDataSet">The DataSet to fill.</param>
		''' <param name="scConnection">A SqlConnection object that represents the connection to the database.</param>
		''' <param name="aspParams">An undetermined amount of SqlParameters to populate the WHERE clause, if any.</param>
		Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
			' The rules on parameter names and reuse are the same as in the Fill overload that
			' opens its own connection. Here, though, the caller's connection state is left as it
			' was found.
			Try
				Dim asWhere As New List(Of String)
				Dim spParam As SqlParameter
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer]"
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next
				If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
				Using cmdFill As New SqlCommand(strSQL, scConnection)
					cmdFill.CommandTimeout = 30
					cmdFill.Parameters.AddRange(aspParams)
					Using adpFill As New SqlDataAdapter(cmdFill)
						adpFill.Fill(dsDataSet, "xLicenseServer")
					End Using
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Sub
		
		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Fills a DataSet with information from the xLicenseServer table and sorts the information.
		''' </summary>
		''' <param name="dsDataSet">The DataSet to fill.</param>
		''' <param name="strOrderBy">The fields to order by and direction (ASC or DESC).</param>
		''' <param name="scConnection">A SqlConnection object that represents the connection to the database.</param>
		''' <param name="aspParams">An undetermined amount of SqlParameters to populate the WHERE clause, if any.</param>
		Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
			Try
				Dim asWhere As New List(Of String)
				Dim spParam As SqlParameter
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer]"
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next
				If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
				CheckOrderBy6(strOrderBy)
				strSQL &= " ORDER BY " & strOrderBy
				Using cmdFill As New SqlCommand(strSQL, scConnection)
					cmdFill.CommandTimeout = 30
					cmdFill.Parameters.AddRange(aspParams)
					Using adpFill As New SqlDataAdapter(cmdFill)
						adpFill.Fill(dsDataSet, "xLicenseServer")
					End Using
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Sub

		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Fills a DataSet with information from the xLicenseServer table.
		''' </summary>
		''' <param name="dsDataSet">The DataSet to fill.</param>
		''' <param name="scConnection">A SqlConnection object that represents the connection to the database.</param>
		''' <param name="aspParams">An undetermined amount of SqlParameters to populate the WHERE clause, if any.</param>
		Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
			' String parameters use LIKE with caller-supplied wildcards, and run on the caller's
			' connection without a transaction.
			Try
				Dim asWhere As New List(Of String)
				Dim spParam As SqlParameter
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer]"
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					If TypeOf spParam.Value Is String Then
						asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
					Else
						asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				Next
				If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
				Using cmdFill As New SqlCommand(strSQL, scConnection)
					cmdFill.CommandTimeout = 30
					cmdFill.Parameters.AddRange(aspParams)
					Using adpFill As New SqlDataAdapter(cmdFill)
						adpFill.Fill(dsDataSet, "xLicenseServer")
					End Using
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Sub
		
		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Fills a DataSet with information from the xLicenseServer table, and sorts the returned information.
		''' </summary>
		''' <param name="dsDataSet">The DataSet to fill.</param>
		''' <param name="strOrderBy">The fields to order by and direction (ASC or DESC).</param>
		''' <param name="scConnection">A SqlConnection object that represents the connection to the database.</param>
		''' <param name="aspParams">An undetermined amount of SqlParameters to populate the WHERE clause, if any.</param>
		Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
			Try
				Dim asWhere As New List(Of String)
				Dim spParam As SqlParameter
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer]"
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					If TypeOf spParam.Value Is String Then
						asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
					Else
						asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				Next
				If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
				CheckOrderBy6(strOrderBy)
				strSQL &= " ORDER BY " & strOrderBy
				Using cmdFill As New SqlCommand(strSQL, scConnection)
					cmdFill.CommandTimeout = 30
					cmdFill.Parameters.AddRange(aspParams)
					Using adpFill As New SqlDataAdapter(cmdFill)
						adpFill.Fill(dsDataSet, "xLicenseServer")
					End Using
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Sub

		'------------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Fills a DataSet with information from the xLicenseServer table.
		''' </summary>
		''' <param name="dsDataSet">The DataSet to fill.</param>
		''' <param name="scConnection">A SqlConnection object that represents the connection to the database.</param>
		''' <param name="strLicenseServerKey">The key of the desired record.</param>
		Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal strLicenseServerKey As String)
			' This is the key lookup on the caller's connection. A Nothing key fails the same way
			' as in the overload that opens its own connection.
			Try
				Dim strSQL As String = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] " & _
				                       "FROM [xLicenseServer] " & _
				                       "WHERE [LicenseServerKey] = @LicenseServerKey"
				Using cmdFill As New SqlCommand(strSQL, scConnection)
					cmdFill.CommandTimeout = 30
					cmdFill.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)
					Using adpFill As New SqlDataAdapter(cmdFill)
						adpFill.Fill(dsDataSet, "xLicenseServer")
					End Using
				End Using
			Catch Ex As System.Threading.ThreadAbortException
				Throw
			Catch Ex As Exception
				Throw New ApplicationException("clsDbxLicenseServer.Fill: Error retrieving data from table ""xLicenseServer"": " & Ex.Message, Ex)
			End Try
		End Sub

	#End Region

#End Region

	'------------------------------------------------------------------------------------------------------------
	''' <summary>
	''' Ensures that an ORDER BY list holds only column names with an optional direction.
	''' </summary>
	''' <param name="strOrderBy">The fields to order by and direction (ASC or DESC).</param>
	Private Shared Sub CheckOrderBy6(ByVal strOrderBy As String)
		' This accepts one or more comma-separated column names, each with optional brackets and
		' an optional ASC or DESC in any case, for example "[LicenseServerDate] DESC,
		' LicenseServerKey". Expressions, quotes, semicolons, an empty string and Nothing are
		' rejected. The sort text is pasted into the statement as is, because it cannot be passed
		' as a parameter.
		If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
			Throw New ApplicationException("Invalid sort order: " & strOrderBy)
		End If
	End Sub
	
End Class
