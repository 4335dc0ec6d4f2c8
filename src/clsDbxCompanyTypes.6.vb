' Reads rows of the xCompanyTypes table into DataSets through ADO.NET, always selecting the same
' three columns. The GetDataSet and GetRecord families run on a connection and transaction the
' caller supplies and return a new typed clsDsxCompanyTypes. The Fill family opens its own
' connection from g_strConnectionString and loads into a DataSet the caller passes in. Filters
' come from SqlParameter names and sort text from a caller string, and both pass through the
' column list below, so only known column names reach the SQL. Failures come back as
' ApplicationException with the original as InnerException, except ThreadAbortException, which
' passes through unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxCompanyTypes

	#Region "Class Functions"

	''' <summary>
	''' Column list used both to validate caller-supplied names and to give them their stored
	''' casing; any WHERE or ORDER BY identifier built in this class comes from this array.
	''' </summary>
	Private Shared ReadOnly s_astrCompanyTypesColumns() As String = {"CompanyTypeID", "CompanyTypeName", "CompanyTypeShow"}

	''' <summary>
	''' Maps a name to its entry in the column list, ignoring case. For example, "companytypename"
	''' returns "CompanyTypeName", so generated SQL uses the stored spelling whatever the caller
	''' typed.
	''' </summary>
	Private Shared Function GetCompanyTypesColumn(ByVal strName As String) As String
		For Each strColumn As String In s_astrCompanyTypesColumns
			If String.Equals(strColumn, strName, StringComparison.OrdinalIgnoreCase) Then Return strColumn
		Next strColumn
		' Any name not in the list, including an empty one, stops the query here, before any SQL
		' is built.
		Throw New ApplicationException("Unknown column in table ""xCompanyTypes"": " & strName)
	End Function

	''' <summary>
	''' Turns a caller sort string into a checked ORDER BY list. Example:
	''' "[xCompanyTypes].[CompanyTypeName] desc, CompanyTypeID" gives "[CompanyTypeName] DESC,
	''' [CompanyTypeID]". Items keep their input order.
	''' </summary>
	Private Shared Function GetCompanyTypesOrderBy(ByVal strOrderBy As String) As String
		Dim alsItems As New List(Of String)

		' An empty string splits into one empty item and is rejected by the length check below, as
		' is a trailing comma such as "CompanyTypeID,". A Nothing string raises
		' NullReferenceException here, which every caller wraps in its Catch.
		For Each strItem As String In strOrderBy.Split(","c)
			' Whitespace of any kind separates the column from its direction, and
			' RemoveEmptyEntries collapses runs of spaces, so " CompanyTypeID   ASC " yields
			' exactly two parts.
			Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			' Only "column" or "column direction" is accepted; three tokens such as
			' "CompanyTypeName DESC X" throw.
			If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

			Dim strColumn As String = astrParts(0)
			' LastIndexOf splits off everything before the final dot as a qualifier.
			' "[xCompanyTypes].[CompanyTypeName]" gives the prefix "[xCompanyTypes]" and the
			' column "[CompanyTypeName]".
			Dim intDot As Integer = strColumn.LastIndexOf("."c)
			If intDot >= 0 Then
				' Only this table's own name is accepted as a qualifier once brackets are trimmed,
				' so "dbo.xCompanyTypes.CompanyTypeID" throws because its prefix is
				' "dbo.xCompanyTypes".
				If Not String.Equals(strColumn.Substring(0, intDot).Trim("["c, "]"c), "xCompanyTypes", StringComparison.OrdinalIgnoreCase) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
				strColumn = strColumn.Substring(intDot + 1)
			End If

			' Brackets are stripped before the lookup and added back afterwards, so
			' "[companytypeid]" and "CompanyTypeID" both become "[CompanyTypeID]".
			Dim strSortItem As String = "[" & GetCompanyTypesColumn(strColumn.Trim("["c, "]"c)) & "]"
			If astrParts.Length = 2 Then
				' The direction word is matched case-insensitively and written upper-case. Any
				' other word throws instead of being copied into the SQL.
				If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
					strSortItem &= " " & astrParts(1).ToUpperInvariant()
				Else
					Throw New ApplicationException("Invalid sort order: " & strOrderBy)
				End If
			End If
			alsItems.Add(strSortItem)
		Next strItem

		' Comma-separated, ready to follow " ORDER BY ".
		Return Join(alsItems.ToArray, ", ")
	End Function

	''' <summary>
	''' Each parameter name, minus its '@', must be a column, and it becomes an equality test; tests
	''' are joined with AND. With no parameters the whole table is returned. The caller owns the
	''' connection and transaction, and they must belong together for the command to run.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxCompanyTypes
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim alsWhere As New List(Of String)

			strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

			'Build WHERE clause
			For Each spParam In aspParams
				' Names must start with '@' because the same name serves as both the column key
				' and the SQL placeholder. For example, "@companytypeshow" becomes
				' "[CompanyTypeShow] = @companytypeshow".
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				alsWhere.Add("[" & GetCompanyTypesColumn(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
			Next spParam

			'Add WHERE
			If alsWhere.Count > 0 Then strSQL &= " WHERE " & Join(alsWhere.ToArray, " AND ")

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				' Thirty seconds, the same timeout used by every query in this class.
				cmdCommand.CommandTimeout = 30
				' The caller's SqlParameter objects are attached as they are. ADO.NET refuses a
				' parameter still held by another command's collection, so the same objects cannot
				' be added to a second live command.
				cmdCommand.Parameters.AddRange(aspParams)

				Using daData As New SqlDataAdapter(cmdCommand)
					'Fill dataset
					'LOGIC: Create new dataset (in case of error) & DataBind
					GetDataSet = New clsDsxCompanyTypes
					' Rows land in a table named "xCompanyTypes" inside the typed dataset. The
					' adapter opens a closed connection for the fill and leaves it as it found it.
					daData.Fill(GetDataSet, "xCompanyTypes")
				End Using	'daData
			End Using	'cmdCommand

		Catch exError As Threading.ThreadAbortException
			' Rethrown as-is so the abort keeps its own type instead of being wrapped below.
			Throw
		Catch exError As Exception
			' The message is prefixed with method and table text, and the original exception is
			' kept as InnerException for diagnosis.
			Throw New ApplicationException("clsDbxCompanyTypes.GetDataSet: Error retrieving data from table ""xCompanyTypes"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Same filtering as GetDataSet, plus a required sort. An empty or invalid strOrderBy throws
	''' through GetCompanyTypesOrderBy, so there is no unsorted path here.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxCompanyTypes
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim alsWhere As New List(Of String)

			strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				alsWhere.Add("[" & GetCompanyTypesColumn(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
			Next spParam

			'Add WHERE
			If alsWhere.Count > 0 Then strSQL &= " WHERE " & Join(alsWhere.ToArray, " AND ")
			' ORDER BY is appended after any WHERE. For example, one @CompanyTypeShow parameter
			' and "CompanyTypeName" give "... WHERE [CompanyTypeShow] = @CompanyTypeShow ORDER BY
			' [CompanyTypeName]".
			strSQL &= " ORDER BY " & GetCompanyTypesOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using daData As New SqlDataAdapter(cmdCommand)
					'Fill dataset
					'LOGIC: Create new dataset (in case of error) & DataBind
					GetDataSetSort = New clsDsxCompanyTypes
					daData.Fill(GetDataSetSort, "xCompanyTypes")
				End Using	'daData
			End Using	'cmdCommand

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxCompanyTypes.GetDataSet: Error retrieving data from table ""xCompanyTypes"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Same as GetDataSet, except that string-valued parameters are matched with LIKE, so the
	''' caller puts any % or _ wildcards into the value itself.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxCompanyTypes
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim alsWhere As New List(Of String)

			strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The choice depends on the runtime type of Value. "Sup%" on @CompanyTypeName
				' gives LIKE, while a Long, Boolean, DBNull or Nothing value gives "=".
				If TypeOf (spParam.Value) Is String Then
					alsWhere.Add("[" & GetCompanyTypesColumn(spParam.ParameterName.Trim("@"c)) & "] LIKE " & spParam.ParameterName)
				Else
					alsWhere.Add("[" & GetCompanyTypesColumn(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			'Add WHERE
			If alsWhere.Count > 0 Then strSQL &= " WHERE " & Join(alsWhere.ToArray, " AND ")

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using daData As New SqlDataAdapter(cmdCommand)
					'Fill dataset
					'LOGIC: Create new dataset (in case of error) & DataBind
					GetDataSetLike = New clsDsxCompanyTypes
					daData.Fill(GetDataSetLike, "xCompanyTypes")
				End Using	'daData
			End Using	'cmdCommand

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxCompanyTypes.GetDataSet: Error retrieving data from table ""xCompanyTypes"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Combines the LIKE rule of GetDataSetLike with the required sort of GetDataSetSort.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxCompanyTypes
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim alsWhere As New List(Of String)

			strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					alsWhere.Add("[" & GetCompanyTypesColumn(spParam.ParameterName.Trim("@"c)) & "] LIKE " & spParam.ParameterName)
				Else
					alsWhere.Add("[" & GetCompanyTypesColumn(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			'Add WHERE
			If alsWhere.Count > 0 Then strSQL &= " WHERE " & Join(alsWhere.ToArray, " AND ")
			' The sort is validated only after the filter text is built, so a bad column in either
			' place throws before any database call.
			strSQL &= " ORDER BY " & GetCompanyTypesOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using daData As New SqlDataAdapter(cmdCommand)
					'Fill dataset
					'LOGIC: Create new dataset (in case of error) & DataBind
					GetDataSetLikeSort = New clsDsxCompanyTypes
					daData.Fill(GetDataSetLikeSort, "xCompanyTypes")
				End Using	'daData
			End Using	'cmdCommand

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxCompanyTypes.GetDataSet: Error retrieving data from table ""xCompanyTypes"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Fixed query for one key value. It gives the same result as GetRecord with a Long, and a
	''' missing key returns the dataset with an empty table rather than an error.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngCompanyTypeID As Long) As clsDsxCompanyTypes
		Try
			Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID"

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30

				' AddWithValue infers the SQL type from the Long argument, so the parameter is
				' sent as bigint.
				cmdCommand.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)

				Using daData As New SqlDataAdapter(cmdCommand)
					'Fill dataset
					GetDataSet = New clsDsxCompanyTypes
					daData.Fill(GetDataSet, "xCompanyTypes")
				End Using	'daData
			End Using	'cmdCommand

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxCompanyTypes.GetDataSet: Error retrieving data from table ""xCompanyTypes"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Returns a dataset, not a row. Callers must check the row count, which is zero when the ID is
	''' absent.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngCompanyTypeID As Long) As clsDsxCompanyTypes
		Try
			Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID"

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30

				cmdCommand.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)

				Using daData As New SqlDataAdapter(cmdCommand)
					'Fill dataset
					GetRecord = New clsDsxCompanyTypes
					daData.Fill(GetRecord, "xCompanyTypes")
				End Using	'daData
			End Using	'cmdCommand

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxCompanyTypes.GetRecord: Error retrieving data from table ""xCompanyTypes"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Same filtering as the ParamArray GetDataSet. Nothing limits the result to one row, so a
	''' filter that matches several rows returns all of them.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxCompanyTypes
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim alsWhere As New List(Of String)

			strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				alsWhere.Add("[" & GetCompanyTypesColumn(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
			Next spParam

			'Add WHERE
			If alsWhere.Count > 0 Then strSQL &= " WHERE " & Join(alsWhere.ToArray, " AND ")

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using daData As New SqlDataAdapter(cmdCommand)
					'Fill dataset
					'LOGIC: Create new dataset (in case of error) & DataBind
					GetRecord = New clsDsxCompanyTypes
					daData.Fill(GetRecord, "xCompanyTypes")
				End Using	'daData
			End Using	'cmdCommand

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxCompanyTypes.GetRecord: Error retrieving data from table ""xCompanyTypes"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' LIKE form of the ParamArray GetRecord, with the same string-only LIKE rule as
	''' GetDataSetLike.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxCompanyTypes
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim alsWhere As New List(Of String)

			strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					alsWhere.Add("[" & GetCompanyTypesColumn(spParam.ParameterName.Trim("@"c)) & "] LIKE " & spParam.ParameterName)
				Else
					alsWhere.Add("[" & GetCompanyTypesColumn(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			'Add WHERE
			If alsWhere.Count > 0 Then strSQL &= " WHERE " & Join(alsWhere.ToArray, " AND ")

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using daData As New SqlDataAdapter(cmdCommand)
					'Fill dataset
					'LOGIC: Create new dataset (in case of error) & DataBind
					GetRecordLike = New clsDsxCompanyTypes
					daData.Fill(GetRecordLike, "xCompanyTypes")
				End Using	'daData
			End Using	'cmdCommand

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxCompanyTypes.GetRecord: Error retrieving data from table ""xCompanyTypes"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Unfiltered load into a caller's DataSet on a connection opened and disposed here. Calling it
	''' twice on the same DataSet adds the rows again unless that table has a primary key, in which
	''' case the adapter merges matching rows.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		Try
			Dim strSQL As String

			strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

			Using scConnection As New SqlConnection(g_strConnectionString)
				' The connection is opened explicitly because it is created here; the adapter
				' would otherwise open and close it itself.
				scConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30

					Using daDataAdapter As New SqlDataAdapter(cmdCommand)
						daDataAdapter.Fill(dsDataSet, "xCompanyTypes")
					End Using	'daDataAdapter
				End Using	'cmdCommand

				' Closes before the Using disposes the connection; on an exception, the Using
				' alone releases it.
				scConnection.Close()
			End Using	'scConnection

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxCompanyTypes.Fill: Error retrieving data from table ""xCompanyTypes"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' The sort string is checked before the connection is opened, so an invalid order never
	''' touches the database.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		Try
			Dim strSQL As String

			strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes] ORDER BY " & GetCompanyTypesOrderBy(strOrderBy)

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30

					Using daDataAdapter As New SqlDataAdapter(cmdCommand)
						daDataAdapter.Fill(dsDataSet, "xCompanyTypes")
					End Using	'daDataAdapter
				End Using	'cmdCommand

				scConnection.Close()
			End Using	'scConnection

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxCompanyTypes.Fill: Error retrieving data from table ""xCompanyTypes"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Equality filter built from parameter names as in GetDataSet, but run without a transaction
	''' on a private connection.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim alsWhere As New List(Of String)

			strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				alsWhere.Add("[" & GetCompanyTypesColumn(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
			Next spParam

			'Add WHERE
			If alsWhere.Count > 0 Then strSQL &= " WHERE " & Join(alsWhere.ToArray, " AND ")

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30
					' Parameters are added only after the WHERE text has accepted every name, so
					' an unknown column throws before the command exists.
					cmdCommand.Parameters.AddRange(aspParams)

					Using daDataAdapter As New SqlDataAdapter(cmdCommand)
						daDataAdapter.Fill(dsDataSet, "xCompanyTypes")
					End Using	'daDataAdapter
				End Using	'cmdCommand

				scConnection.Close()
			End Using	'scConnection

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxCompanyTypes.Fill: Error retrieving data from table ""xCompanyTypes"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Combines the filtered Fill with a required, validated sort; the parameters go to a command
	''' with no transaction.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim alsWhere As New List(Of String)

			strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				alsWhere.Add("[" & GetCompanyTypesColumn(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
			Next spParam

			'Add WHERE
			If alsWhere.Count > 0 Then strSQL &= " WHERE " & Join(alsWhere.ToArray, " AND ")
			strSQL &= " ORDER BY " & GetCompanyTypesOrderBy(strOrderBy)

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)

					Using daDataAdapter As New SqlDataAdapter(cmdCommand)
						daDataAdapter.Fill(dsDataSet, "xCompanyTypes")
					End Using	'daDataAdapter
				End Using	'cmdCommand

				scConnection.Close()
			End Using	'scConnection

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxCompanyTypes.Fill: Error retrieving data from table ""xCompanyTypes"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' String values use LIKE and all others use "=", as in GetDataSetLike, loaded into the
	''' caller's DataSet.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim alsWhere As New List(Of String)

			strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					alsWhere.Add("[" & GetCompanyTypesColumn(spParam.ParameterName.Trim("@"c)) & "] LIKE " & spParam.ParameterName)
				Else
					alsWhere.Add("[" & GetCompanyTypesColumn(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			'Add WHERE
			If alsWhere.Count > 0 Then strSQL &= " WHERE " & Join(alsWhere.ToArray, " AND ")

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)

					Using daDataAdapter As New SqlDataAdapter(cmdCommand)
						daDataAdapter.Fill(dsDataSet, "xCompanyTypes")
					End Using	'daDataAdapter
				End Using	'cmdCommand

				scConnection.Close()
			End Using	'scConnection

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxCompanyTypes.Fill: Error retrieving data from table ""xCompanyTypes"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' LIKE filtering plus a required sort, appended in that order to the SQL text.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim alsWhere As New List(Of String)

			strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

			'Build WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					alsWhere.Add("[" & GetCompanyTypesColumn(spParam.ParameterName.Trim("@"c)) & "] LIKE " & spParam.ParameterName)
				Else
					alsWhere.Add("[" & GetCompanyTypesColumn(spParam.ParameterName.Trim("@"c)) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			'Add WHERE
			If alsWhere.Count > 0 Then strSQL &= " WHERE " & Join(alsWhere.ToArray, " AND ")
			' For example, @CompanyTypeName = "A%" with "CompanyTypeID DESC" gives "WHERE
			' [CompanyTypeName] LIKE @CompanyTypeName ORDER BY [CompanyTypeID] DESC".
			strSQL &= " ORDER BY " & GetCompanyTypesOrderBy(strOrderBy)

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)

					Using daDataAdapter As New SqlDataAdapter(cmdCommand)
						daDataAdapter.Fill(dsDataSet, "xCompanyTypes")
					End Using	'daDataAdapter
				End Using	'cmdCommand

				scConnection.Close()
			End Using	'scConnection

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxCompanyTypes.Fill: Error retrieving data from table ""xCompanyTypes"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Loads the rows with one key value into the caller's DataSet; an absent key adds nothing and
	''' raises no error.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngCompanyTypeID As Long)
		Try
			Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID"

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)

					Using daDataAdapter As New SqlDataAdapter(cmdCommand)
						daDataAdapter.Fill(dsDataSet, "xCompanyTypes")
					End Using	'daDataAdapter
				End Using	'cmdCommand

				scConnection.Close()
			End Using	'scConnection

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxCompanyTypes.Fill: Error retrieving data from table ""xCompanyTypes"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' The sort string is still required and validated even though the key filter picks rows with
	''' one CompanyTypeID, so an empty strOrderBy throws here.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngCompanyTypeID As Long)
		Try
			' The ORDER BY text is produced while the string is being built, so a bad sort throws
			' before the connection is created.
			Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID ORDER BY " & GetCompanyTypesOrderBy(strOrderBy)

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, scConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)

					Using daDataAdapter As New SqlDataAdapter(cmdCommand)
						daDataAdapter.Fill(dsDataSet, "xCompanyTypes")
					End Using	'daDataAdapter
				End Using	'cmdCommand

				scConnection.Close()
			End Using	'scConnection

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxCompanyTypes.Fill: Error retrieving data from table ""xCompanyTypes"": " & exError.Message, exError)
		End Try
	End Sub

	#End Region

End Class	'clsDbxCompanyTypes
