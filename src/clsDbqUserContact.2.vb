' Reads and updates rows of the SQL Server table qUserContact, whose columns are UserContactID,
' ContactID and UserID. Each Get method opens its own connection from g_strConnectionString and
' builds a SELECT over those columns. It can add a WHERE clause built from the names of
' SqlParameter objects the caller passes, and an ORDER BY clause checked by BuildOrderBy, then
' fills a clsDtqUserContact table or a clsDsqUserContact data set. The Update methods run on a
' connection and transaction that the caller supplies. Every Get and Update method rethrows a
' thread abort unchanged and wraps any other failure in an ApplicationException that keeps the
' original.
Partial Friend NotInheritable Class clsDbqUserContact

	' Build an ORDER BY list from column names of this table, each optionally followed by ASC or DESC
	Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
		' Only these three column names are accepted. The name written into the SQL is taken from
		' this array, so the caller's text is never copied into the ORDER BY clause.
		Dim strColumns() As String = {FieldNameUserContactID, FieldNameContactID, FieldNameUserID}
		Dim strTerms As New List(Of String)
		' Each comma-separated term is checked on its own. For example, "qUserContact.UserID desc,
		' ContactID" yields the bracketed UserID column with " DESC", then ", " and the bracketed
		' ContactID column.
		For Each strTerm As String In strOrderBy.Split(","c)
			' Splitting on space, tab, CR and LF and dropping empty entries lets a term carry any
			' amount of whitespace. An empty term has no parts and fails the next check; it comes
			' from an empty strOrderBy or a stray comma, as in "UserID,".
			Dim strParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			' A term must be a name alone or a name followed by one direction word, so "UserID
			' DESC X" is rejected.
			If strParts.Length < 1 OrElse strParts.Length > 2 Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			Dim strName As String = strParts(0)
			' At most one table qualifier is removed, ignoring case. The bracketed form is tried
			' first and Exit For stops at the first match, so "[qUserContact].[UserID]" becomes
			' "[UserID]" and then loses its brackets below.
			For Each strPrefix As String In New String() {"[qUserContact].", "qUserContact."}
				If strName.StartsWith(strPrefix, StringComparison.OrdinalIgnoreCase) Then
					strName = strName.Substring(strPrefix.Length)
					Exit For
				End If
			Next
			' One pair of surrounding brackets is stripped. The length test leaves a bare "[]"
			' unchanged, so it matches no column and throws.
			If strName.Length > 2 AndAlso strName.StartsWith("[") AndAlso strName.EndsWith("]") Then
				strName = strName.Substring(1, strName.Length - 2)
			End If
			' Array.Find returns Nothing when no entry matches ignoring case. On a match, the
			' spelling from strColumns is used rather than the caller's.
			Dim strColumn As String = Array.Find(strColumns, Function(s As String) String.Equals(s, strName, StringComparison.OrdinalIgnoreCase))
			If strColumn Is Nothing Then
				' The message shows the name as the caller wrote it, including any qualifier or
				' brackets.
				Throw New ApplicationException("Invalid ORDER BY column: " & strParts(0))
			End If
			' A term with no direction word gets no suffix, and SQL Server then sorts it
			' ascending.
			Dim strDirection As String = ""
			If strParts.Length = 2 Then
				If String.Equals(strParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
					strDirection = " ASC"
				ElseIf String.Equals(strParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
					strDirection = " DESC"
				Else
					Throw New ApplicationException("Invalid ORDER BY direction: " & strParts(1))
				End If
			End If
			' Every column in the output is bracketed, whatever form the caller used.
			strTerms.Add("[" & strColumn & "]" & strDirection)
		Next
		' The list cannot be empty here, because an input with no usable term has already thrown
		' above.
		Return String.Join(", ", strTerms.ToArray)
	End Function

#Region "Update Methods"
	' Update by Data Row
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrqUserContact)
		' Sets ContactID and UserID on the row whose UserContactID equals drRow's key; the key
		' column itself is not changed. The command runs on the caller's open connection and
		' transaction, so commit or rollback is up to the caller. The affected-row count is
		' discarded, so a key that matches no row raises no error.
		Try
			Dim strUpdate As String = "UPDATE [qUserContact] SET [ContactID] = @ContactID, [UserID] = @UserID WHERE [UserContactID] = @UserContactID"
			Using scCommand As New SqlClient.SqlCommand(strUpdate, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' Values are read from drRow through the column-name constants and sent as BigInt,
				' the same type as the key.
				scCommand.Parameters.Add("@UserContactID", SqlDbType.BigInt).Value = drRow(clsDbqUserContact.FieldNameUserContactID)
				scCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = drRow(clsDbqUserContact.FieldNameContactID)
				scCommand.Parameters.Add("@UserID", SqlDbType.BigInt).Value = drRow(clsDbqUserContact.FieldNameUserID)
				scCommand.ExecuteNonQuery()
			End Using
		Catch e As Threading.ThreadAbortException
			' A thread abort is rethrown as is, so callers see the abort itself rather than an
			' ApplicationException around it.
			Throw
		Catch e As Exception
			' Other failures are wrapped with the original as InnerException, so details such as a
			' SqlException's number stay available.
			Throw New ApplicationException("clsDbqUserContact.Update: Error updating record in table ""qUserContact"": " & e.Message, e)
		End Try
	End Sub

	' Update by UserContactID and column value pairs
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngUserContactID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Builds the SET list from the caller's parameters, treating each parameter name without
		' its leading '@' characters as a column name. For example, "@UserID" with value 7
		' produces "[UserID] = @UserID", and the row with key lngUserContactID gets UserID 7. It
		' runs on the caller's connection and transaction, like the data-row overload.
		Try
			Dim strSet As New List(Of String)
			For Each spParam As SqlClient.SqlParameter In aspParams
				' The '@' check runs before any command is built, so a bad name stops the update
				' before the database is touched; the catch below then wraps this exception again.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strSet.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next
			Dim strUpdate As String = "UPDATE [qUserContact] SET " & String.Join(", ", strSet.ToArray) & " WHERE [UserContactID] = @UserContactID"
			Using scCommand As New SqlClient.SqlCommand(strUpdate, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' The key parameter is added first and the caller's parameters after it, so the
				' SQL text and the parameter collection refer to the same names.
				scCommand.Parameters.Add("@UserContactID", SqlDbType.BigInt).Value = lngUserContactID
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			' The message names the method and table in every case, whether the failure came from
			' the name check or from SQL Server.
			Throw New ApplicationException("clsDbqUserContact.Update: Error updating record in table ""qUserContact"": " & e.Message, e)
		End Try
	End Sub

#End Region

#Region "Get DataRow(s) Methods"
	' Return a single row by no key
	Friend Shared Function GetDataRow() As clsDrqUserContact
		Dim drRow As clsDrqUserContact = Nothing
		' Reads the whole table and keeps only the first row, or returns Nothing when the table is
		' empty. With no ORDER BY, SQL Server decides which row comes first.
		Try
			Const s_strSelectSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(s_strSelectSQL, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						Using dtTable As New clsDtqUserContact
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								' The cast relies on a filled clsDtqUserContact holding
								' clsDrqUserContact rows.
								drRow = DirectCast(dtTable.Rows(0), clsDrqUserContact)
							End If
						End Using
					End Using
				End Using
				' Close is called explicitly, although disposing the connection at End Using would
				' also close it.
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbqUserContact.GetDataRow: Error retrieving data from table ""qUserContact"": " & e.Message, e)
		End Try
		' drRow stays Nothing when nothing is found, so callers must test for Nothing.
		Return drRow
	End Function

	' Return a single row given WHERE column/value pairs
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrqUserContact
		Dim drRow As clsDrqUserContact = Nothing
		' Each parameter becomes an equality test on the column named by its name without '@', and
		' the tests are joined with AND. For example, "@ContactID" and "@UserID" give "WHERE
		' [ContactID] = @ContactID AND [UserID] = @UserID". With no parameters there is no WHERE
		' clause, and the first row of the whole table is returned.
		Try
			Dim strWhere As New List(Of String)
			Dim strSelectSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim removes '@' from both ends of the name, whereas Update uses TrimStart.
				strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If strWhere.Count > 0 Then
				strSelectSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelectSQL, scConnection)
					scCommand.CommandTimeout = 30
					' The same SqlParameter objects whose names built the WHERE text are bound
					' here, so each placeholder finds its value by name.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						Using dtTable As New clsDtqUserContact
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drRow = DirectCast(dtTable.Rows(0), clsDrqUserContact)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbqUserContact.GetDataRow: Error retrieving data from table ""qUserContact"": " & e.Message, e)
		End Try
		Return drRow
	End Function

	' Return a single row given WHERE column/value pairs
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrqUserContact
		Dim drRow As clsDrqUserContact = Nothing
		' Works like the equality overload, except that a parameter whose Value is a String is
		' compared with LIKE. The caller supplies any '%' or '_' wildcards in that string; a Long
		' value still uses '='.
		Try
			Dim strWhere As New List(Of String)
			Dim strSelectSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The test looks at the runtime type of Value, not at the parameter's declared
				' type. A Nothing or DBNull value is not a String and so uses '='.
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then
				strSelectSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelectSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						Using dtTable As New clsDtqUserContact
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drRow = DirectCast(dtTable.Rows(0), clsDrqUserContact)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbqUserContact.GetDataRow: Error retrieving data from table ""qUserContact"": " & e.Message, e)
		End Try
		Return drRow
	End Function

	' Return a single row by key
	Friend Shared Function GetDataRow(ByVal lngUserContactID As Long) As clsDrqUserContact
		Dim drRow As clsDrqUserContact = Nothing
		' Looks up the row by key and returns Nothing if no row has this UserContactID.
		Try
			Const s_strSelectSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] WHERE [UserContactID] = @UserContactID"
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(s_strSelectSQL, scConnection)
					scCommand.CommandTimeout = 30
					' AddWithValue infers BigInt from the Long argument, the same type the Update
					' methods use for the key.
					scCommand.Parameters.AddWithValue("@UserContactID", lngUserContactID)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						Using dtTable As New clsDtqUserContact
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drRow = DirectCast(dtTable.Rows(0), clsDrqUserContact)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbqUserContact.GetDataRow: Error retrieving data from table ""qUserContact"": " & e.Message, e)
		End Try
		Return drRow
	End Function

#End Region

#Region "Get DataTable Methods"
	' Return a DataTable filled with all rows
	Friend Shared Function GetDataTable() As clsDtqUserContact
		Dim dtTable As clsDtqUserContact
		' Returns every row in a new clsDtqUserContact. On success the result is never Nothing,
		' though it may be empty. The table is not disposed here, so the caller owns it.
		Try
			Const s_strSelectSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(s_strSelectSQL, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dtTable = New clsDtqUserContact
						sdaAdapter.Fill(dtTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": " & e.Message, e)
		End Try
		Return dtTable
	End Function

	' Return a DataTable filled with all rows
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtqUserContact
		Dim dtTable As clsDtqUserContact
		Try
			' BuildOrderBy runs inside the Try before any connection opens, so an invalid sort
			' string fails without a database round trip. The catch below then wraps its
			' ApplicationException again.
			Dim strSelectSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] ORDER BY " & BuildOrderBy(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelectSQL, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dtTable = New clsDtqUserContact
						sdaAdapter.Fill(dtTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": " & e.Message, e)
		End Try
		Return dtTable
	End Function

	' Return a DataTable filled with columns matching WHERE column/value pairs
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqUserContact
		Dim dtTable As clsDtqUserContact
		' Uses the same WHERE construction as the parameter overload of GetDataRow but returns
		' every matching row, not just the first. With no parameters it returns the whole table.
		Try
			Dim strWhere As New List(Of String)
			Dim strSelectSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If strWhere.Count > 0 Then
				strSelectSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelectSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dtTable = New clsDtqUserContact
						sdaAdapter.Fill(dtTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": " & e.Message, e)
		End Try
		Return dtTable
	End Function

	' Return a DataTable filled with columns matching WHERE column/value pairs
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqUserContact
		Dim dtTable As clsDtqUserContact
		Try
			Dim strWhere As New List(Of String)
			Dim strSelectSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If strWhere.Count > 0 Then
				strSelectSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If
			' ORDER BY is appended after the WHERE clause, as SQL requires. For example, "@UserID"
			' with "ContactID DESC" filters on UserID and sorts by the bracketed ContactID column,
			' descending.
			strSelectSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelectSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dtTable = New clsDtqUserContact
						sdaAdapter.Fill(dtTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": " & e.Message, e)
		End Try
		Return dtTable
	End Function

	' Return a DataTable filled with columns matching WHERE column/value pairs
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqUserContact
		Dim dtTable As clsDtqUserContact
		' Returns every row that matches the mixed LIKE and equality tests described for
		' GetDataRowLike.
		Try
			Dim strWhere As New List(Of String)
			Dim strSelectSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then
				strSelectSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelectSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dtTable = New clsDtqUserContact
						sdaAdapter.Fill(dtTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": " & e.Message, e)
		End Try
		Return dtTable
	End Function

	' Return a DataTable filled with columns matching WHERE column/value pairs
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqUserContact
		Dim dtTable As clsDtqUserContact
		' Combines the LIKE/equality WHERE clause of GetDataTableLike with a sort checked by
		' BuildOrderBy.
		Try
			Dim strWhere As New List(Of String)
			Dim strSelectSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then
				strSelectSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If
			strSelectSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelectSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dtTable = New clsDtqUserContact
						sdaAdapter.Fill(dtTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": " & e.Message, e)
		End Try
		Return dtTable
	End Function

	' Return a DataTable filled with a single row by key
	Friend Shared Function GetDataTable(ByVal lngUserContactID As Long) As clsDtqUserContact
		Dim dtTable As clsDtqUserContact
		' Returns the rows whose UserContactID equals the key in a new table, which is empty when
		' none match.
		Try
			Const s_strSelectSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] WHERE [UserContactID] = @UserContactID"
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(s_strSelectSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@UserContactID", lngUserContactID)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dtTable = New clsDtqUserContact
						sdaAdapter.Fill(dtTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": " & e.Message, e)
		End Try
		Return dtTable
	End Function

	' Return a DataTable filled with a single row by key
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngUserContactID As Long) As clsDtqUserContact
		Dim dtTable As clsDtqUserContact
		Try
			' The sort is applied on top of the key filter, and strOrderBy is checked before the
			' connection opens.
			Dim s_strSelectSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] WHERE [UserContactID] = @UserContactID" & " ORDER BY " & BuildOrderBy(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(s_strSelectSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@UserContactID", lngUserContactID)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dtTable = New clsDtqUserContact
						sdaAdapter.Fill(dtTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": " & e.Message, e)
		End Try
		Return dtTable
	End Function

#End Region

#Region "Get DataSet Methods"
	' Return a DataSet filled with all rows
	Friend Shared Function GetDataSet() As clsDsqUserContact
		Dim dsDataSet As clsDsqUserContact
		' Fills a new clsDsqUserContact with every row.
		Try
			Const s_strSelectSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(s_strSelectSQL, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dsDataSet = New clsDsqUserContact
						' The name passed to Fill decides which DataTable of the data set receives
						' the rows, here the one named "qUserContact".
						sdaAdapter.Fill(dsDataSet, "qUserContact")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbqUserContact.GetDataSet: Error retrieving data from table ""qUserContact"": " & e.Message, e)
		End Try
		Return dsDataSet
	End Function

	' Return a DataSet filled with all rows
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsqUserContact
		Dim dsDataSet As clsDsqUserContact
		Try
			' The sort string is checked by BuildOrderBy before any connection opens.
			Dim strSelectSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] ORDER BY " & BuildOrderBy(strOrderBy)
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelectSQL, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dsDataSet = New clsDsqUserContact
						sdaAdapter.Fill(dsDataSet, "qUserContact")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbqUserContact.GetDataSet: Error retrieving data from table ""qUserContact"": " & e.Message, e)
		End Try
		Return dsDataSet
	End Function

	' Return a DataSet filled with columns matching WHERE column/value pairs
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqUserContact
		Dim dsDataSet As clsDsqUserContact
		' Builds the same AND-joined equality WHERE clause as the other parameter overloads and
		' fills the "qUserContact" table of a new data set with the matching rows.
		Try
			Dim strWhere As New List(Of String)
			Dim strSelectSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If strWhere.Count > 0 Then
				strSelectSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelectSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dsDataSet = New clsDsqUserContact
						sdaAdapter.Fill(dsDataSet, "qUserContact")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbqUserContact.GetDataSet: Error retrieving data from table ""qUserContact"": " & e.Message, e)
		End Try
		Return dsDataSet
	End Function

#End Region

End Class
