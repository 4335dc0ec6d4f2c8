Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxAddresses

	#Region "Public Shared Methods"

		''' <summary>
		''' Get AddressID, AddressLine1, AddressLine2, SuburbID, StateID, AddressTypeID, PostcodeID, CountryID, CompanyID records into a new clsDsxAddresses object.
		''' </summary>
		''' <param name="scConnection">Transactable SqlConnection.</param>
		''' <param name="stTransaction">Existing SqlTransaction.</param>
		Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddresses

			' Every failure inside, including the '@' check, reaches the caller as an
			' ApplicationException with the original as InnerException, except a thread abort.
			Try

				' The parameters are added to this command's collection further down. ADO.NET
				' rejects a SqlParameter already held by another command's collection, so callers
				' build new parameter objects for each call.
				Dim strSql As String
				Dim splParam As SqlParameter
				' One entry per parameter, joined with AND below, so every condition must hold.
				' With no parameters there is no WHERE clause and the whole table comes back. A
				' name without a leading '@' throws before any SQL is sent.
				Dim lstWhere As New List(Of String)

				'Specify the SELECT statement
				strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

				'Work out any restrictions to the WHERE clause
				For Each splParam In aspParams

					'Check for right naming convention
					If Not splParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)

					'Append to the where statement
					If TypeOf (splParam.Value) Is String Then
						' Only a String value gets LIKE, so the caller puts any % or _ wildcards
						' into the value itself, and a string without wildcards acts as an exact
						' match. The column is the parameter name with its '@' trimmed, so
						' "@AddressLine1" becomes "[AddressLine1] LIKE @AddressLine1". The name
						' must therefore match a column of xAddresses.
						lstWhere.Add("[" & splParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & splParam.ParameterName)
					Else
						' Numbers, dates and DBNull.Value take this branch. Under the default
						' ANSI_NULLS setting "= NULL" matches no row, so a DBNull value here
						' returns nothing.
						lstWhere.Add("[" & splParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & splParam.ParameterName)
					End If

				Next

				'Add any WHERE clause restrictions
				If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")

				'Setup the command
				Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)

					' 30 seconds, the same as the SqlCommand default. A slower query times out and
					' is reported through the catch below.
					scmSelect.CommandTimeout = 30

					'Add parameters
					scmSelect.Parameters.AddRange(aspParams)

					'Execute the command
					Using sdaAdapter As New SqlDataAdapter(scmSelect)
						' A new dataset is made on every call, so the caller owns it and no
						' earlier rows are mixed in. If Fill fails, the error is rethrown and no
						' partly filled dataset is returned.
						GetDataSetLike = New clsDsxAddresses
						' Fill leaves an already open connection open, and opens and closes a
						' closed one itself, so the caller keeps control of the connection. When
						' the connection has a pending local transaction, ADO.NET requires that
						' same transaction on the command, or the call fails.
						sdaAdapter.Fill(GetDataSetLike, "xAddresses")
					End Using 'sdaAdapter

				End Using 'scmSelect

			Catch excError As Threading.ThreadAbortException
				' Rethrown as it is, so a thread abort is not wrapped like other failures.
				Throw
			Catch excError As Exception
				' The original error stays as InnerException and its message is appended, so
				' callers can still inspect the SQL Server error.
				Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Function

		''' <summary>
		''' Get AddressID, AddressLine1, AddressLine2, SuburbID, StateID, AddressTypeID, PostcodeID, CountryID, CompanyID records into a new clsDsxAddresses object, sorted by the caller.
		''' </summary>
		''' <param name="strOrderBy">The ordering string (e.g. ContactName ASC, Age DESC).</param>
		''' <param name="scConnection">Transactable SqlConnection.</param>
		''' <param name="stTransaction">Existing SqlTransaction.</param>
		Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddresses

			' Same filtering as GetDataSetLike. The ordering is checked only after the WHERE
			' clause is built, so a bad parameter name is reported before a bad ordering.
			Try

				Dim strSql As String
				Dim splParam As SqlParameter
				' ORDER BY is always added, so strOrderBy has to name at least one column.
				Dim lstWhere As New List(Of String)

				'Specify the SELECT statement
				strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

				'Work out any restrictions to the WHERE clause
				For Each splParam In aspParams

					'Check for right naming convention
					If Not splParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)

					'Append to the where statement
					If TypeOf (splParam.Value) Is String Then
						lstWhere.Add("[" & splParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & splParam.ParameterName)
					Else
						lstWhere.Add("[" & splParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & splParam.ParameterName)
					End If

				Next

				'Add any WHERE clause restrictions
				If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")

				'Add any ORDER BY coumns
				strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

				'Setup the command
				Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)

					scmSelect.CommandTimeout = 30

					'Add parameters
					scmSelect.Parameters.AddRange(aspParams)

					'Execute the command
					Using sdaAdapter As New SqlDataAdapter(scmSelect)
						GetDataSetLikeSort = New clsDsxAddresses
						sdaAdapter.Fill(GetDataSetLikeSort, "xAddresses")
					End Using 'sdaAdapter

				End Using 'scmSelect

			Catch excError As Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Function

		''' <summary>
		''' Get AddressID, AddressLine1, AddressLine2, SuburbID, StateID, AddressTypeID, PostcodeID, CountryID, CompanyID records into a new clsDsxAddresses object.
		''' </summary>
		''' <param name="scConnection">Transactable SqlConnection.</param>
		''' <param name="stTransaction">Existing SqlTransaction.</param>
		Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngAddressID As Long) As clsDsxAddresses

			' AddWithValue infers a BigInt parameter from the Long. An ID of zero, or one with no
			' row, gives an empty xAddresses table rather than an error.
			Try

				'Specify the SELECT statement
				Dim strSql As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses] WHERE [AddressID] = @AddressID"

				'Setup the command
				Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)

					scmSelect.CommandTimeout = 30

					'Define parameters
					scmSelect.Parameters.AddWithValue("@AddressID", lngAddressID)

					'Execute the command
					Using sdaAdapter As New SqlDataAdapter(scmSelect)
						GetDataSet = New clsDsxAddresses
						sdaAdapter.Fill(GetDataSet, "xAddresses")
					End Using 'sdaAdapter

				End Using 'scmSelect

			Catch excError As Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Function

		''' <summary>
		''' Get record into a new clsDsxAddresses object.
		''' </summary>
		''' <param name="scConnection">Transactable SqlConnection.</param>
		''' <param name="stTransaction">Existing SqlTransaction.</param>
		Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngAddressID As Long) As clsDsxAddresses

			' Same query and parameter as GetDataSet. An ID with no row gives an empty table.
			Try

				'Specify the SELECT statement
				Dim strSql As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses] WHERE [AddressID] = @AddressID"

				'Setup the command
				Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)

					scmSelect.CommandTimeout = 30

					'Define parameters
					scmSelect.Parameters.AddWithValue("@AddressID", lngAddressID)

					'Execute the command
					Using sdaAdapter As New SqlDataAdapter(scmSelect)
						GetRecord = New clsDsxAddresses
						sdaAdapter.Fill(GetRecord, "xAddresses")
					End Using 'sdaAdapter

				End Using 'scmSelect

			Catch excError As Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbxAddresses.GetRecord: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Function

		''' <summary>
		''' Get record into a new clsDsxAddresses object.
		''' </summary>
		''' <param name="scConnection">Transactable SqlConnection.</param>
		''' <param name="stTransaction">Existing SqlTransaction.</param>
		Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddresses

			Try

				Dim strSql As String
				Dim splParam As SqlParameter
				' Every parameter uses =, even a String, so text values match exactly and any % or
				' _ in them is taken literally.
				Dim lstWhere As New List(Of String)

				'Specify the SELECT statement
				strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

				'Work out any restrictions to the WHERE clause
				For Each splParam In aspParams

					'Check for right naming convention
					If Not splParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)

					'Append to the where statement
					lstWhere.Add("[" & splParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & splParam.ParameterName)

				Next

				'Add any WHERE clause restrictions
				If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")

				'Setup the command
				Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)

					scmSelect.CommandTimeout = 30

					'Add parameters
					scmSelect.Parameters.AddRange(aspParams)

					'Execute the command
					Using sdaAdapter As New SqlDataAdapter(scmSelect)
						GetRecord = New clsDsxAddresses
						sdaAdapter.Fill(GetRecord, "xAddresses")
					End Using 'sdaAdapter

				End Using 'scmSelect

			Catch excError As Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbxAddresses.GetRecord: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Function

		''' <summary>
		''' Get record into a new clsDsxAddresses object.
		''' </summary>
		''' <param name="scConnection">Transactable SqlConnection.</param>
		''' <param name="stTransaction">Existing SqlTransaction.</param>
		Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddresses

			' Same WHERE building as GetDataSetLike: LIKE for String values, = for everything
			' else.
			Try

				Dim strSql As String
				Dim splParam As SqlParameter
				Dim lstWhere As New List(Of String)

				'Specify the SELECT statement
				strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

				'Work out any restrictions to the WHERE clause
				For Each splParam In aspParams

					'Check for right naming convention
					If Not splParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)

					'Append to the where statement
					If TypeOf (splParam.Value) Is String Then
						lstWhere.Add("[" & splParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & splParam.ParameterName)
					Else
						lstWhere.Add("[" & splParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & splParam.ParameterName)
					End If

				Next

				'Add any WHERE clause restrictions
				If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")

				'Setup the command
				Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)

					scmSelect.CommandTimeout = 30

					'Add parameters
					scmSelect.Parameters.AddRange(aspParams)

					'Execute the command
					Using sdaAdapter As New SqlDataAdapter(scmSelect)
						GetRecordLike = New clsDsxAddresses
						sdaAdapter.Fill(GetRecordLike, "xAddresses")
					End Using 'sdaAdapter

				End Using 'scmSelect

			Catch excError As Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbxAddresses.GetRecord: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Function

		''' <summary>
		''' Fill the supplied dataset with AddressID, AddressLine1, AddressLine2, SuburbID, StateID, AddressTypeID, PostcodeID, CountryID, CompanyID fields from the [xAddresses] table.
		''' </summary>
		''' <param name="dsDataSet">Existing DataSet.</param>
		Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

			' Opens its own connection from g_strConnectionString with no transaction, so it runs
			' outside any transaction the caller holds.
			Try

				'Specify the SELECT statement
				Dim strSql As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

				'Setup the connection
				Using scConnection As New SqlConnection(g_strConnectionString)

					'Open the connection
					scConnection.Open()

					'Setup the command
					Using scmSelect As New SqlCommand(strSql, scConnection)

						scmSelect.CommandTimeout = 30

						'Execute the command
						Using sdaAdapter As New SqlDataAdapter(scmSelect)
							' Rows go into the dataset's xAddresses table, which is created if
							' missing. When that table has a primary key, rows with a matching key
							' are refreshed in place. Without one, filling again appends
							' duplicates.
							sdaAdapter.Fill(dsDataSet, "xAddresses")
						End Using 'sdaAdapter

					End Using 'scmSelect

					' The Using block also closes the connection if Fill throws, so it is released
					' on both paths.
					scConnection.Close()

				End Using 'scConnection

			Catch excError As Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Sub

		''' <summary>
		''' Fill the supplied dataset with AddressID, AddressLine1, AddressLine2, SuburbID, StateID, AddressTypeID, PostcodeID, CountryID, CompanyID fields from the [xAddresses] table.
		''' </summary>
		''' <param name="dsDataSet">Existing DataSet.</param>
		''' <param name="strOrderBy">The ordering string (e.g. ContactName ASC, Age DESC).</param>
		Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

			' The ordering is checked while the SQL string is built, so an invalid ordering throws
			' before any connection is opened.
			Try

				'Specify the SELECT statement
				Dim strSql As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses] ORDER BY " & CheckOrderBy(strOrderBy)

				'Setup the connection
				Using scConnection As New SqlConnection(g_strConnectionString)

					'Open the connection
					scConnection.Open()

					'Setup the command
					Using scmSelect As New SqlCommand(strSql, scConnection)

						scmSelect.CommandTimeout = 30

						'Execute the command
						Using sdaAdapter As New SqlDataAdapter(scmSelect)
							sdaAdapter.Fill(dsDataSet, "xAddresses")
						End Using 'sdaAdapter

					End Using 'scmSelect

					scConnection.Close()

				End Using 'scConnection

			Catch excError As Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Sub

		''' <summary>
		''' Fill the supplied dataset with AddressID, AddressLine1, AddressLine2, SuburbID, StateID, AddressTypeID, PostcodeID, CountryID, CompanyID fields from the [xAddresses] table.
		''' </summary>
		''' <param name="dsDataSet">Existing DataSet.</param>
		Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

			Try

				Dim strSql As String
				Dim splParam As SqlParameter
				' Unlike FillLike, every condition here uses =, so String values match exactly.
				Dim lstWhere As New List(Of String)

				'Specify the SELECT statement
				strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

				'Work out any restrictions to the WHERE clause
				For Each splParam In aspParams

					'Check for right naming convention
					If Not splParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)

					'Append to the where statement
					lstWhere.Add("[" & splParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & splParam.ParameterName)

				Next

				'Add any WHERE clause restrictions
				If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")

				'Setup the connection
				Using scConnection As New SqlConnection(g_strConnectionString)

					'Open the connection
					scConnection.Open()

					'Setup the command
					Using scmSelect As New SqlCommand(strSql, scConnection)

						scmSelect.CommandTimeout = 30

						'Add parameters
						scmSelect.Parameters.AddRange(aspParams)

						'Execute the command
						Using sdaAdapter As New SqlDataAdapter(scmSelect)
							sdaAdapter.Fill(dsDataSet, "xAddresses")
						End Using 'sdaAdapter

					End Using 'scmSelect

					scConnection.Close()

				End Using 'scConnection

			Catch excError As Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Sub

		''' <summary>
		''' Fill the supplied dataset with AddressID, AddressLine1, AddressLine2, SuburbID, StateID, AddressTypeID, PostcodeID, CountryID, CompanyID fields from the [xAddresses] table.
		''' </summary>
		''' <param name="dsDataSet">Existing DataSet.</param>
		''' <param name="strOrderBy">The ordering string (e.g. ContactName ASC, Age DESC).</param>
		Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

			' Equality filters as in the Fill overload above, followed by the checked ordering. A
			' bad parameter name is reported before a bad ordering.
			Try

				Dim strSql As String
				Dim splParam As SqlParameter
				Dim lstWhere As New List(Of String)

				'Specify the SELECT statement
				strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

				'Work out any restrictions to the WHERE clause
				For Each splParam In aspParams

					'Check for right naming convention
					If Not splParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)

					'Append to the where statement
					lstWhere.Add("[" & splParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & splParam.ParameterName)

				Next

				'Add any WHERE clause restrictions
				If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")

				'Add any ORDER BY columns
				strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

				'Setup the connection
				Using scConnection As New SqlConnection(g_strConnectionString)

					'Open the connection
					scConnection.Open()

					'Setup the command
					Using scmSelect As New SqlCommand(strSql, scConnection)

						scmSelect.CommandTimeout = 30

						'Add parameters
						scmSelect.Parameters.AddRange(aspParams)

						'Execute the command
						Using sdaAdapter As New SqlDataAdapter(scmSelect)
							sdaAdapter.Fill(dsDataSet, "xAddresses")
						End Using 'sdaAdapter

					End Using 'scmSelect

					scConnection.Close()

				End Using 'scConnection

			Catch excError As Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Sub

		''' <summary>
		''' Fill the supplied dataset with AddressID, AddressLine1, AddressLine2, SuburbID, StateID, AddressTypeID, PostcodeID, CountryID, CompanyID fields from the [xAddresses] table.
		''' </summary>
		''' <param name="dsDataSet">Existing DataSet.</param>
		Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

			' LIKE for String values and = for everything else, on a connection of its own with no
			' transaction.
			Try

				Dim strSql As String
				Dim splParam As SqlParameter
				Dim lstWhere As New List(Of String)

				'Specify the SELECT statement
				strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

				'Work out any restrictions to the WHERE clause
				For Each splParam In aspParams

					'Check for right naming convention
					If Not splParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)

					'Append to the where statement
					If TypeOf (splParam.Value) Is String Then
						lstWhere.Add("[" & splParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & splParam.ParameterName)
					Else
						lstWhere.Add("[" & splParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & splParam.ParameterName)
					End If

				Next

				'Add any WHERE clause restrictions
				If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")

				'Setup the connection
				Using scConnection As New SqlConnection(g_strConnectionString)

					'Open the connection
					scConnection.Open()

					'Setup the command
					Using scmSelect As New SqlCommand(strSql, scConnection)

						scmSelect.CommandTimeout = 30

						'Add parameters
						scmSelect.Parameters.AddRange(aspParams)

						'Execute the command
						Using sdaAdapter As New SqlDataAdapter(scmSelect)
							sdaAdapter.Fill(dsDataSet, "xAddresses")
						End Using 'sdaAdapter

					End Using 'scmSelect

					scConnection.Close()

				End Using 'scConnection

			Catch excError As Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Sub

		''' <summary>
		''' Fill the supplied dataset with AddressID, AddressLine1, AddressLine2, SuburbID, StateID, AddressTypeID, PostcodeID, CountryID, CompanyID fields from the [xAddresses] table.
		''' </summary>
		''' <param name="dsDataSet">Existing DataSet.</param>
		''' <param name="strOrderBy">The ordering string (e.g. ContactName ASC, Age DESC).</param>
		Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

			' Same filtering as FillLike, then the checked ordering. An empty ordering throws even
			' when no parameters are given.
			Try

				Dim strSql As String
				Dim splParam As SqlParameter
				Dim lstWhere As New List(Of String)

				'Specify the SELECT statement
				strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

				'Work out any restrictions to the WHERE clause
				For Each splParam In aspParams

					'Check for right naming convention
					If Not splParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)

					'Append to the where statement
					If TypeOf (splParam.Value) Is String Then
						lstWhere.Add("[" & splParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & splParam.ParameterName)
					Else
						lstWhere.Add("[" & splParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & splParam.ParameterName)
					End If

				Next

				'Add any WHERE clause restrictions
				If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")

				'Add any ORDER BY columns
				strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

				'Setup the connection
				Using scConnection As New SqlConnection(g_strConnectionString)

					'Open the connection
					scConnection.Open()

					'Setup the command
					Using scmSelect As New SqlCommand(strSql, scConnection)

						scmSelect.CommandTimeout = 30

						'Add parameters
						scmSelect.Parameters.AddRange(aspParams)

						'Execute the command
						Using sdaAdapter As New SqlDataAdapter(scmSelect)
							sdaAdapter.Fill(dsDataSet, "xAddresses")
						End Using 'sdaAdapter

					End Using 'scmSelect

					scConnection.Close()

				End Using 'scConnection

			Catch excError As Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Sub

		''' <summary>
		''' Fill the supplied dataset with AddressID, AddressLine1, AddressLine2, SuburbID, StateID, AddressTypeID, PostcodeID, CountryID, CompanyID fields from the [xAddresses] table.
		''' </summary>
		''' <param name="dsDataSet">Existing DataSet.</param>
		Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngAddressID As Long)

			' AddWithValue gives a BigInt parameter. A missing ID adds no rows, and any rows
			' already in the dataset stay as they were.
			Try

				'Specify the SELECT statement
				Dim strSql As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses] WHERE [AddressID] = @AddressID"

				'Setup the connection
				Using scConnection As New SqlConnection(g_strConnectionString)

					'Open the connection
					scConnection.Open()

					'Setup the command
					Using scmSelect As New SqlCommand(strSql, scConnection)

						scmSelect.CommandTimeout = 30

						'Define parameters
						scmSelect.Parameters.AddWithValue("@AddressID", lngAddressID)

						'Execute the command
						Using sdaAdapter As New SqlDataAdapter(scmSelect)
							sdaAdapter.Fill(dsDataSet, "xAddresses")
						End Using 'sdaAdapter

					End Using 'scmSelect

					scConnection.Close()

				End Using 'scConnection

			Catch excError As Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Sub

		''' <summary>
		''' Fill the supplied dataset with AddressID, AddressLine1, AddressLine2, SuburbID, StateID, AddressTypeID, PostcodeID, CountryID, CompanyID fields from the [xAddresses] table.
		''' </summary>
		''' <param name="dsDataSet">Existing DataSet.</param>
		''' <param name="strOrderBy">The ordering string (e.g. ContactName ASC, Age DESC).</param>
		Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngAddressID As Long)

			' The ordering is checked and applied even though only rows for one ID can come back.
			' An invalid ordering still throws.
			Try

				'Specify the SELECT statement
				Dim strSql As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses] WHERE [AddressID] = @AddressID ORDER BY " & CheckOrderBy(strOrderBy)

				'Setup the connection
				Using scConnection As New SqlConnection(g_strConnectionString)

					'Open the connection
					scConnection.Open()

					'Setup the command
					Using scmSelect As New SqlCommand(strSql, scConnection)

						scmSelect.CommandTimeout = 30

						'Define parameters
						scmSelect.Parameters.AddWithValue("@AddressID", lngAddressID)

						'Execute the command
						Using sdaAdapter As New SqlDataAdapter(scmSelect)
							sdaAdapter.Fill(dsDataSet, "xAddresses")
						End Using 'sdaAdapter

					End Using 'scmSelect

					scConnection.Close()

				End Using 'scConnection

			Catch excError As Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Sub

	#End Region

	#Region "Overloaded Shared Methods"

		''' <summary>
		''' Fill the supplied dataset with AddressID, AddressLine1, AddressLine2, SuburbID, StateID, AddressTypeID, PostcodeID, CountryID, CompanyID fields from the [xAddresses] table.
		''' </summary>
		''' <param name="dsDataSet">Existing DataSet.</param>
		''' <param name="scConnection">Transactable SqlConnection.</param>
		Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

			' Uses the caller's connection without a transaction. If that connection has a pending
			' local transaction, ADO.NET rejects the command, so such callers need an overload
			' that takes the transaction.
			Try

				'Specify the SELECT statement
				Dim strSql As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

				'Setup the command
				Using scmSelect As New SqlCommand(strSql, scConnection)

					scmSelect.CommandTimeout = 30

					'Execute the command
					Using sdaAdapter As New SqlDataAdapter(scmSelect)
						' Fill opens a closed connection for the call and closes it again, and
						' leaves an open one open. This method never disposes the connection.
						sdaAdapter.Fill(dsDataSet, "xAddresses")
					End Using 'sdaAdapter

				End Using 'scmSelect

			Catch excError As Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Sub

		''' <summary>
		''' Fill the supplied dataset with AddressID, AddressLine1, AddressLine2, SuburbID, StateID, AddressTypeID, PostcodeID, CountryID, CompanyID fields from the [xAddresses] table.
		''' </summary>
		''' <param name="dsDataSet">Existing DataSet.</param>
		''' <param name="strOrderBy">The ordering string (e.g. ContactName ASC, Age DESC).</param>
		''' <param name="scConnection">Transactable SqlConnection.</param>
		Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

			' The ordering is checked before the command is built. A failure there throws without
			' touching the caller's connection.
			Try

				'Specify the SELECT statement
				Dim strSql As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses] ORDER BY " & CheckOrderBy(strOrderBy)

				'Setup the command
				Using scmSelect As New SqlCommand(strSql, scConnection)

					scmSelect.CommandTimeout = 30

					'Execute the command
					Using sdaAdapter As New SqlDataAdapter(scmSelect)
						sdaAdapter.Fill(dsDataSet, "xAddresses")
					End Using 'sdaAdapter

				End Using 'scmSelect

			Catch excError As Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Sub

		''' <summary>
		''' Fill the supplied dataset with AddressID, AddressLine1, AddressLine2, SuburbID, StateID, AddressTypeID, PostcodeID, CountryID, CompanyID fields from the [xAddresses] table.
		''' </summary>
		''' <param name="dsDataSet">Existing DataSet.</param>
		''' <param name="scConnection">Transactable SqlConnection.</param>
		Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

			' Equality only, as in the Fill overload with its own connection, but run on the
			' caller's connection without a transaction.
			Try

				Dim strSql As String
				Dim splParam As SqlParameter
				Dim lstWhere As New List(Of String)

				'Specify the SELECT statement
				strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

				'Work out any restrictions to the WHERE clause
				For Each splParam In aspParams

					'Check for right naming convention
					If Not splParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)

					'Append to the where statement
					lstWhere.Add("[" & splParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & splParam.ParameterName)

				Next

				'Add any WHERE clause restrictions
				If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")

				'Setup the command
				Using scmSelect As New SqlCommand(strSql, scConnection)

					scmSelect.CommandTimeout = 30

					'Add parameters
					scmSelect.Parameters.AddRange(aspParams)

					'Execute the command
					Using sdaAdapter As New SqlDataAdapter(scmSelect)
						' The caller's dataset receives the rows. With a primary key on its
						' xAddresses table, matching rows are refreshed; without one, they are
						' appended.
						sdaAdapter.Fill(dsDataSet, "xAddresses")
					End Using 'sdaAdapter

				End Using 'scmSelect

			Catch excError As Threading.ThreadAbortException
				Throw
			Catch excError As Exception
				Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & excError.Message, excError)
			End Try

		End Sub

	#End Region

	#Region "Private Shared Methods"

		''' <summary>
		''' Check that the ordering string only names columns of the [xAddresses] table, each with an optional ASC or DESC.
		''' </summary>
		''' <param name="strOrderBy">The ordering string (e.g. AddressLine1 ASC, AddressID DESC).</param>
		Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

			Dim strItem As String

			' Split uses the comma only, so a comma inside any expression breaks it into pieces
			' that each have to match on their own.
			For Each strItem In Split(strOrderBy, ",")
				' Each comma-separated item must be one of the nine selected columns, optionally
				' in square brackets, optionally followed by ASC or DESC, in any letter case and
				' with spaces around it. For example "AddressLine1, suburbid DESC" passes, while
				' "Left(AddressLine1, 3)" fails because its first piece "Left(AddressLine1" names
				' no column. An empty or blank item, as from "" or a trailing comma, fails too, so
				' every sort overload needs at least one column.
				If Not Regex.IsMatch(strItem, "^\s*\[?(AddressID|AddressLine1|AddressLine2|SuburbID|StateID|AddressTypeID|PostcodeID|CountryID|CompanyID)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			Next

			' The string goes back unchanged, with brackets and case as the caller wrote them, and
			' is placed straight after ORDER BY, so the check above is all that limits this text.
			Return strOrderBy

		End Function

	#End Region

End Class 'clsDbxAddresses
