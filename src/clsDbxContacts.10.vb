' Reads, deletes and filters rows of the xContacts table, either through SQL Server commands or,
' for the lookups, against a contacts DataTable already in memory. The Fill methods append rows to
' the DataSet table named xContacts. The Delete overloads remove rows by ContactID or by a set of
' column filters, opening their own connection from g_strConnectionString when none is given.
' Filters are passed as SqlParameter objects whose names, minus the leading '@', are the column
' names; the Param and LikeParam functions at the end build them with matching types. Each method
' wraps failures in an ApplicationException that keeps the original as inner exception, letting
' ThreadAbortException pass unchanged.
Option Compare Binary
Option Explicit On
Option Strict On

Imports Infragistics.Win
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Infragistics.Win.UltraWinToolbars
Imports System.Data
Imports Microsoft.VisualBasic


Partial Friend NotInheritable Class clsDbxContacts

#Region " Loading Dataset "


	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		' Create a list of parameters
		Dim lstParams As New List(Of String)

		Try
			' The column list is fixed, so the filled table gets the same columns whatever the
			' filters are.
			Dim SQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

			' Every parameter is checked before the command is built, so a name without '@' throws
			' before any SQL is sent.
			For Each spParam As SqlClient.SqlParameter In aspParams

				' Check 
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' Add the filter condition to listParams
				If TypeOf spParam.Value Is String Then
					' The parameter name becomes the column name in the SQL text: Trim removes the
					' '@', and the brackets make it an identifier. Values from ParamContactCode
					' and the other plain string builders are Strings too, so they are also
					' matched with LIKE, where %, _ and [ in them act as pattern characters.
					lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					' Booleans, Int64 IDs, byte arrays and Nothing take this branch, since TypeOf
					' Nothing Is String is False.
					lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			' Add to SQL
			If lstParams.Count > 0 Then SQL &= " WHERE " & Join(lstParams.ToArray, " AND ")

			' The command joins stTransaction, which must belong to scConnection; the 30-second
			' timeout bounds the query.
			Using scmCommand As New SqlClient.SqlCommand(SQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				' The caller's parameter objects are added as they are, so their names match the
				' placeholders built above. An SqlParameter can sit in only one command's
				' collection, so each call needs fresh ones, such as those from the Param
				' functions.
				scmCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					' Fill opens scConnection if it is closed and closes it again afterwards; rows
					' go into the table named xContacts, which is created if the DataSet lacks it.
					sdaAdapter.Fill(dsDataSet, "xContacts")
				End Using
			End Using

		Catch Th As Threading.ThreadAbortException
			' Thread aborts are rethrown unchanged so they are not turned into an
			' ApplicationException.
			Throw
		Catch Ex As Exception
			' Other failures, including the '@' check above, are wrapped with the table name and
			' the original message, keeping the original as InnerException.
			Throw New ApplicationException("clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & Ex.Message, Ex)
		End Try

	End Sub

	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		' Create a list of parameters
		Dim lstParams As New List(Of String)

		Try
			Dim SQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

			For Each spParam As SqlClient.SqlParameter In aspParams

				' Check 
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' Add the filter condition to listParams
				If TypeOf spParam.Value Is String Then
					lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			' Only column names, brackets, commas and sort directions are allowed in the sort order
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

			' Add to SQL
			If lstParams.Count > 0 Then SQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
			' strOrderBy goes into the SQL text, not a parameter, so it must pass the column-list
			' check above first. A value with quotes, semicolons, dashes, parentheses or further
			' words is rejected, and a blank one leaves out ORDER BY.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then SQL &= " ORDER BY " & strOrderBy

			' WHERE was appended before ORDER BY, the clause order SQL requires.
			Using scmCommand As New SqlClient.SqlCommand(SQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					' Rows arrive in the ORDER BY order given above.
					sdaAdapter.Fill(dsDataSet, "xContacts")
				End Using
			End Using

		Catch Th As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & Ex.Message, Ex)
		End Try

	End Sub


	''' <summary>
	''' Reads the contact whose ContactID equals lngContactID into the xContacts table of dsDataSet;
	''' an unknown ID adds no rows and raises no error.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngContactID As Int64)

		Try
			Dim SQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts] WHERE [ContactID] = @ContactID"

			Using scmCommand As New SqlClient.SqlCommand(SQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				' AddWithValue infers BigInt from the Int64 value, the same type ParamContactID
				' sets.
				scmCommand.Parameters.AddWithValue("@ContactID", lngContactID)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					' If the xContacts table has a primary key, a contact already loaded is
					' refreshed in place rather than added twice.
					sdaAdapter.Fill(dsDataSet, "xContacts")
				End Using
			End Using

		Catch Th As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & Ex.Message, Ex)
		End Try

	End Sub

#End Region

#Region " Deleting Records "


	''' <summary>
	''' Deletes one contact through its own connection built from g_strConnectionString, so the
	''' delete commits at once and is not part of any transaction the caller holds. An ID that is
	''' not there affects no rows and raises no error.
	''' </summary>
	Friend Shared Sub Delete(ByVal lngContactID As Int64)

		Try
			Dim SQL As String = "DELETE FROM [xContacts] WHERE [ContactID] = @ContactID"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				' The connection is opened here because ExecuteNonQuery, unlike the adapter's
				' Fill, needs an open connection.
				scConnection.Open()
				Using scmCommand As New SqlClient.SqlCommand(SQL, scConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddWithValue("@ContactID", lngContactID)
					scmCommand.ExecuteNonQuery()
				End Using
				' On the error path Close is skipped, and the Using block's Dispose closes the
				' connection instead.
				scConnection.Close()
			End Using

		Catch Th As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbxContacts.Delete: Error deleting data from table ""xContacts"": " & Ex.Message, Ex)
		End Try

	End Sub

	''' <summary>
	''' Deletes every contact matching all the given column values, each compared with = even for
	''' Strings, so a % added by the LikeParam functions is matched as a literal character. Called
	''' with no parameters it builds DELETE FROM [xContacts] with no WHERE and removes every row.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)


		' Create a list of parameters
		Dim lstParams As New List(Of String)

		Try
			Dim SQL As String = "DELETE FROM [xContacts]"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				' The names are checked after the connection opens; a bad name throws inside the
				' Using, which still closes the connection.
				For Each spParam As SqlClient.SqlParameter In aspParams

					' Check 
					If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

					' Add the filter condition to listParams
					lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next spParam

				' Add to SQL
				If lstParams.Count > 0 Then SQL &= " WHERE " & Join(lstParams.ToArray, " AND ")

				Using scmCommand As New SqlClient.SqlCommand(SQL, scConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddRange(aspParams)
					scmCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using

		Catch Th As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbxContacts.Delete: Error deleting data from table ""xContacts"": " & Ex.Message, Ex)
		End Try
	End Sub


	''' <summary>
	''' Deletes one contact on a connection the caller owns and has already opened, and leaves it
	''' open. Without a transaction on the command, SqlClient refuses to run it while the connection
	''' has a pending local transaction; the overload taking stTransaction covers that case.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal lngContactID As Int64)

		Try
			Dim SQL As String = "DELETE FROM [xContacts] WHERE [ContactID] = @ContactID"

			Using scmCommand As New SqlClient.SqlCommand(SQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@ContactID", lngContactID)
				scmCommand.ExecuteNonQuery()
			End Using

		Catch Th As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbxContacts.Delete: Error deleting data from table ""xContacts"": " & Ex.Message, Ex)
		End Try

	End Sub


	''' <summary>
	''' Column-filter delete on the caller's open connection with no transaction; as with the other
	''' filter delete, an empty parameter list deletes every row.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		' Create a list of parameters
		Dim lstParams As New List(Of String)

		Try
			Dim SQL As String = "DELETE FROM [xContacts]"

			For Each spParam As SqlClient.SqlParameter In aspParams

				' Check 
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' Add the filter condition to listParams
				lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next spParam

			' Add to SQL
			If lstParams.Count > 0 Then SQL &= " WHERE " & Join(lstParams.ToArray, " AND ")

			Using scmCommand As New SqlClient.SqlCommand(SQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				scmCommand.ExecuteNonQuery()
			End Using

		Catch Th As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbxContacts.Delete: Error deleting data from table ""xContacts"": " & Ex.Message, Ex)
		End Try

	End Sub


	''' <summary>
	''' Deletes one contact inside stTransaction, so it is undone if the caller rolls back;
	''' committing and closing are left to the caller.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngContactID As Int64)

		Try
			Dim SQL As String = "DELETE FROM [xContacts] WHERE [ContactID] = @ContactID"

			Using scmCommand As New SqlClient.SqlCommand(SQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@ContactID", lngContactID)
				scmCommand.ExecuteNonQuery()
			End Using

		Catch Th As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbxContacts.Delete: Error deleting data from table ""xContacts"": " & Ex.Message, Ex)
		End Try

	End Sub


	''' <summary>
	''' Transactional form of the column-filter delete: values compared with =, joined with AND, and
	''' an empty parameter list removes the whole table within the transaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		' Create a list of parameters
		Dim lstParams As New List(Of String)

		Try
			Dim SQL As String = "DELETE FROM [xContacts]"

			For Each spParam As SqlClient.SqlParameter In aspParams

				' Check 
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' Add the filter condition to listParams
				lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next spParam

			' Add to SQL
			If lstParams.Count > 0 Then SQL &= " WHERE " & Join(lstParams.ToArray, " AND ")

			Using scmCommand As New SqlClient.SqlCommand(SQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				scmCommand.ExecuteNonQuery()
			End Using

		Catch Th As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbxContacts.Delete: Error deleting data from table ""xContacts"": " & Ex.Message, Ex)
		End Try

	End Sub

#End Region

#Region " Select Record in Table "

	''' <summary>
	''' Finds the first row of dtTable, already in memory, whose columns equal all the given values;
	''' no database is touched. The parameters become a DataTable.Select filter with the values
	''' written as literals, e.g. ParamContactID(42) and ParamContactNote("it's") give ContactID =
	''' 42 AND ContactNote = 'it''s'. It returns Nothing when no row matches. With no parameters the
	''' filter is empty, so the first row of the table is returned, or Nothing if the table is
	''' empty.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtxContacts, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxContacts


		' Create a list of parameters
		Dim lstParams As New List(Of String)

		Try

			For Each spParam As SqlClient.SqlParameter In aspParams

				' Check 
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' Add the filter condition to listParams
				If TypeOf spParam.Value Is String Then
					' Substring(1) drops the '@' and the name is left unbracketed, so it must be a
					' plain column name; doubling apostrophes keeps the value inside its quotes.
					' Strings are caught here first, so a numeric-looking string such as "12" is
					' still compared as text.
					lstParams.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' CStr gives True or False, which the filter syntax reads as Boolean
					' constants.
					lstParams.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is DateTime Then
					' The date is formatted with the invariant culture inside # delimiters, so the
					' text does not depend on the machine's regional settings.
					lstParams.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' IsNumeric covers the Int64 IDs and other numbers; invariant formatting keeps
					' '.' as the decimal separator.
					lstParams.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					lstParams.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					' Byte arrays, DBNull and other types land here. A parameter whose Value is
					' Nothing also reaches this line, and its GetType call fails with
					' NullReferenceException, which the Catch below wraps.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next spParam

			' Select
			Dim adrResultList() As clsDrxContacts = CType(dtTable.Select(String.Join(" AND ", lstParams.ToArray)), clsDrxContacts())

			' Check number of rows returned
			If adrResultList Is Nothing OrElse adrResultList.Length = 0 Then
				Return Nothing
			Else
				' Only the first match is returned even when several rows satisfy the filter, in
				' the order Select gives them.
				Return adrResultList(0)
			End If

		Catch Th As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbxContacts.LookupDataRowFromTable: Error filtering data in table ""xContacts"": " & Ex.Message, Ex)
		End Try

	End Function


	''' <summary>
	''' Uses the same filter as LookupDataRowFromTable, but copies every matching row into a new
	''' clsDtxContacts and returns it, so the result can be changed without touching dtTable. No
	''' match gives an empty table rather than Nothing.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtxContacts, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxContacts
		Dim spParam As SqlClient.SqlParameter
		Dim drResult As clsDrxContacts
		Dim drxResult() As clsDrxContacts
		Dim dtResult As clsDtxContacts

		' Create a list of parameters
		Dim listParams As New List(Of String)

		Try

			' Create an empty table
			dtResult = New clsDtxContacts


			For Each spParam In aspParams

				' Check 
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' Add the filter condition to listParams
				If TypeOf (spParam.Value) Is String Then
					' DirectCast suffices because the TypeOf test proved the value is a String.
					' Each branch builds the same literals as LookupDataRowFromTable, so the two
					' lookups must be changed together.
					listParams.Add(spParam.ParameterName.Substring(1) & " = '" & DirectCast(spParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf (spParam.Value) Is Boolean Then
					listParams.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf (spParam.Value) Is Date Then
					listParams.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					listParams.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf (spParam.Value) Is Guid Then
					listParams.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next spParam

			' Select
			drxResult = CType(dtTable.Select(String.Join(" AND ", listParams.ToArray)), clsDrxContacts())

			' Check number of rows returned
			If Not drxResult Is Nothing Then
				' Select returns an empty array, not Nothing, when no row matches, so the loop
				' simply does not run.
				For Each drResult In drxResult
					' ImportRow copies the values and the row state into dtResult, so Added or
					' Modified rows keep that state in the copy.
					dtResult.ImportRow(drResult)
				Next drResult
			End If

		Catch Th As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbxContacts.LookupDataTableFromTable: Error filtering data in table ""xContacts"": " & Ex.Message, Ex)
		End Try

		' Reached only when no exception occurred; failures leave through the Catch above.
		Return dtResult

	End Function

#End Region

#Region " Sql Parameters "


	''' <summary>
	''' Builds the ContactID filter typed as BigInt; its name without '@' is the column name the
	''' other methods put in their filters.
	''' </summary>
	Friend Shared Function ParamContactID(ByVal lngContactID As Int64) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactID", .SqlDbType = SqlDbType.BigInt, .Value = lngContactID}
	End Function

	''' <summary>
	''' Plain string filter: in FillLike and FillLikeSort it is still compared with LIKE, in the
	''' Delete and lookup methods with =.
	''' </summary>
	Friend Shared Function ParamContactCode(ByVal strContactCode As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactCode", .SqlDbType = SqlDbType.VarChar, .Value = strContactCode}
	End Function
	''' <summary>
	''' Wraps the text in % for a contains match and escapes the LIKE pattern characters by
	''' bracketing them. '[' is replaced first so the brackets added afterwards are not escaped
	''' again. Example: "50%_a" becomes %50[%][_]a%. The pattern only acts in FillLike and
	''' FillLikeSort, and a Nothing argument fails on Replace.
	''' </summary>
	Friend Shared Function LikeParamContactCode(ByVal strContactCode As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strContactCode.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function

	Friend Shared Function ParamContactPosition(ByVal strContactPosition As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactPosition", .SqlDbType = SqlDbType.VarChar, .Value = strContactPosition}
	End Function
	Friend Shared Function LikeParamContactPosition(ByVal strContactPosition As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactPosition", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strContactPosition.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function

	Friend Shared Function ParamContactFirstName(ByVal strContactFirstName As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactFirstName", .SqlDbType = SqlDbType.VarChar, .Value = strContactFirstName}
	End Function
	Friend Shared Function LikeParamContactFirstName(ByVal strContactFirstName As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactFirstName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strContactFirstName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function

	Friend Shared Function ParamContactLastName(ByVal strContactLastName As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactLastName", .SqlDbType = SqlDbType.VarChar, .Value = strContactLastName}
	End Function
	Friend Shared Function LikeParamContactLastName(ByVal strContactLastName As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactLastName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strContactLastName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function

	Friend Shared Function ParamContactInitials(ByVal strContactInitials As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactInitials", .SqlDbType = SqlDbType.VarChar, .Value = strContactInitials}
	End Function
	Friend Shared Function LikeParamContactInitials(ByVal strContactInitials As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactInitials", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strContactInitials.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function

	Friend Shared Function ParamContactPhone1(ByVal strContactPhone1 As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactPhone1", .SqlDbType = SqlDbType.VarChar, .Value = strContactPhone1}
	End Function
	Friend Shared Function LikeParamContactPhone1(ByVal strContactPhone1 As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactPhone1", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strContactPhone1.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function

	Friend Shared Function ParamContactPhone2(ByVal strContactPhone2 As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactPhone2", .SqlDbType = SqlDbType.VarChar, .Value = strContactPhone2}
	End Function
	Friend Shared Function LikeParamContactPhone2(ByVal strContactPhone2 As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactPhone2", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strContactPhone2.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function

	Friend Shared Function ParamContactMobile(ByVal strContactMobile As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactMobile", .SqlDbType = SqlDbType.VarChar, .Value = strContactMobile}
	End Function
	Friend Shared Function LikeParamContactMobile(ByVal strContactMobile As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactMobile", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strContactMobile.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function

	Friend Shared Function ParamContactFax(ByVal strContactFax As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactFax", .SqlDbType = SqlDbType.VarChar, .Value = strContactFax}
	End Function
	Friend Shared Function LikeParamContactFax(ByVal strContactFax As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactFax", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strContactFax.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function

	Friend Shared Function ParamContactEmail(ByVal strContactEmail As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactEmail", .SqlDbType = SqlDbType.VarChar, .Value = strContactEmail}
	End Function
	Friend Shared Function LikeParamContactEmail(ByVal strContactEmail As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactEmail", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strContactEmail.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function

	Friend Shared Function ParamContactNote(ByVal strContactNote As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactNote", .SqlDbType = SqlDbType.VarChar, .Value = strContactNote}
	End Function
	Friend Shared Function LikeParamContactNote(ByVal strContactNote As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactNote", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strContactNote.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function

	''' <summary>
	''' Bit filter; a Boolean value is not a String, so FillLike compares it with = and the lookups
	''' write it as True or False.
	''' </summary>
	Friend Shared Function ParamContactIsActive(ByVal blnContactIsActive As Boolean) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@ContactIsActive", .SqlDbType = SqlDbType.Bit, .Value = blnContactIsActive}
	End Function

	''' <summary>
	''' BigInt filter on SalutationID; CompanyID and DepartmentID below are built the same way.
	''' </summary>
	Friend Shared Function ParamSalutationID(ByVal lngSalutationID As Int64) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@SalutationID", .SqlDbType = SqlDbType.BigInt, .Value = lngSalutationID}
	End Function

	Friend Shared Function ParamCompanyID(ByVal lngCompanyID As Int64) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@CompanyID", .SqlDbType = SqlDbType.BigInt, .Value = lngCompanyID}
	End Function

	Friend Shared Function ParamDepartmentID(ByVal lngDepartmentID As Int64) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter() With _
			  {.ParameterName = "@DepartmentID", .SqlDbType = SqlDbType.BigInt, .Value = lngDepartmentID}
	End Function

	''' <summary>
	''' Image type for the picture bytes; a Nothing array is sent as DBNull.Value so the parameter
	''' still carries a value. Passed to the lookups, either a byte array or DBNull falls into their
	''' unsupported-type branch and throws.
	''' </summary>
	Friend Shared Function ParamContactPicture(ByVal abytContactPicture As Byte()) As SqlClient.SqlParameter
		Dim spParam As New SqlClient.SqlParameter
		spParam.ParameterName = "@ContactPicture"
		spParam.SqlDbType = SqlDbType.Image
		If abytContactPicture Is Nothing Then
			spParam.Value = DBNull.Value
		Else
			spParam.Value = abytContactPicture
		End If
		Return spParam
	End Function

#End Region

End Class
