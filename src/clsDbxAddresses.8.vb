' Reads rows of the xAddresses table into a DataSet table named "xAddresses" and deletes rows from
' it. The shared overloads differ only in how rows are filtered and sorted, which connection they
' use, and whether they join a transaction. Filters are either a single AddressID bound to
' @AddressID, or a SqlParameter array whose names, minus the "@", become column names in a WHERE
' clause joined with AND. Sorted overloads pass the caller's ORDER BY text through
' CheckedAddressOrderBy before appending it. Every failure except a thread abort reaches the
' caller as an ApplicationException that wraps the original.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxAddresses

	''' <summary>
	''' Accepts a comma-separated ORDER BY list only when every term names one of the listed
	''' columns. A term may be prefixed by xAddresses, bracketed, and followed by ASC or DESC. It
	''' returns the input unchanged, so the SQL gets exactly the caller's text. Example:
	''' "xAddresses.[StateID] desc, AddressLine1" splits into two terms whose captured names,
	''' StateID and AddressLine1, are both listed, so it passes; "StateID DESC NULLS" fails the
	''' pattern and throws.
	''' </summary>
	Private Shared Function CheckedAddressOrderBy(ByVal strOrderBy As String) As String

		' Matching against these names ignores case, so "addressid" is accepted; this list needs
		' to change whenever the SELECT lists below gain or lose columns.
		Dim astrColumns As String() = {"AddressID", "AddressLine1", "AddressLine2", "SuburbID", "StateID", "AddressTypeID", "PostcodeID", "CountryID", "CompanyID"}

		' Split would fail on Nothing, so null is rejected first; like the ArgumentException
		' below, it reaches callers wrapped in the calling Fill method's ApplicationException.
		If strOrderBy Is Nothing Then Throw New ArgumentNullException("strOrderBy")
		' Each piece is checked on its own, so an empty string or a trailing comma yields an empty
		' term, which the pattern rejects because it needs at least one word character.
		For Each strTerm As String In strOrderBy.Split(","c)
			' Group 1 captures the bare column name once an optional table prefix and brackets are
			' stripped; the ^ and $ anchors make any extra word or expression in a term fail the
			' match.
			Dim mtTerm As Match = Regex.Match(strTerm, "^\s*(?:\[?xAddresses\]?\.)?\[?(\w+)\]?(?:\s+(?:ASC|DESC))?\s*$", RegexOptions.IgnoreCase)
			' A term fails when it does not fit the pattern or when its captured name is not in
			' astrColumns.
			If Not mtTerm.Success OrElse Not Array.Exists(astrColumns, Function(strColumn) String.Equals(strColumn, mtTerm.Groups(1).Value, StringComparison.OrdinalIgnoreCase)) Then
				' The message quotes the whole sort string, not just the failing term.
				Throw New ArgumentException("Invalid sort order: " & strOrderBy, "strOrderBy")
			End If
		Next strTerm
		Return strOrderBy

	End Function

#Region "Fills"

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

		Try

			Dim strSQL As String
			Dim spParameter As SqlParameter
			Dim strWhereClauses As New List(Of String)

			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " _
				& "[PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"
			For Each spParameter In aspParams
				' The next line derives the column name from the parameter name, which relies on
				' this "@" check; a name without it throws before any SQL is sent.
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' Trim strips "@" from both ends, so "@CompanyID" becomes "[CompanyID]"; each
				' parameter name must therefore spell a column of xAddresses, or the server
				' rejects the query.
				strWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
			Next spParameter
			If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")
			' A rejected sort string throws inside the Try, so the caller sees it as an
			' ApplicationException.
			strSQL &= " ORDER BY " & CheckedAddressOrderBy(strOrderBy)

			Using cmdSelect As New SqlCommand(strSQL, scConnection)

				' Each query here gets 30 seconds before SqlClient raises a timeout, which the
				' catch below wraps.
				cmdSelect.CommandTimeout = 30
				' These are the caller's own SqlParameter objects, whose names the WHERE text
				' already uses; a SqlParameter can belong to only one parameter collection at a
				' time.
				cmdSelect.Parameters.AddRange(aspParams)

				Using daSelect As New SqlDataAdapter(cmdSelect)
					' Fill opens a closed connection and restores its state afterwards; rows go
					' into the DataSet table "xAddresses", which is created if absent and
					' otherwise added to.
					daSelect.Fill(dsDataSet, "xAddresses")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Thread aborts are rethrown as they are, so they are never wrapped by the general
			' catch below.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException; every Fill overload uses this same
			' "clsDbxAddresses.Fill" prefix, so the message does not tell which overload failed.
			Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

		Try

			Dim strSQL As String
			Dim spParameter As SqlParameter
			Dim strWhereClauses As New List(Of String)

			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " _
				& "[PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' The branch depends on the runtime type of Value: only a String gets LIKE, with
				' wildcards supplied by the caller, while numbers, dates and DBNull take the
				' equality branch.
				If TypeOf spParameter.Value Is String Then
					strWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
				Else
					strWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
				End If
			Next spParameter
			If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

			Using cmdSelect As New SqlCommand(strSQL, scConnection)

				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)

				Using daSelect As New SqlDataAdapter(cmdSelect)
					daSelect.Fill(dsDataSet, "xAddresses")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Same LIKE-or-equality filter as FillLike, with the checked ORDER BY appended after the
	''' WHERE.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

		Try

			Dim strSQL As String
			Dim spParameter As SqlParameter
			Dim strWhereClauses As New List(Of String)

			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " _
				& "[PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				If TypeOf spParameter.Value Is String Then
					strWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
				Else
					strWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
				End If
			Next spParameter
			If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")
			strSQL &= " ORDER BY " & CheckedAddressOrderBy(strOrderBy)

			Using cmdSelect As New SqlCommand(strSQL, scConnection)

				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)

				Using daSelect As New SqlDataAdapter(cmdSelect)
					daSelect.Fill(dsDataSet, "xAddresses")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Loads the rows whose AddressID equals lngAddressID, on the caller's connection with no
	''' transaction.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngAddressID As Long)

		Try

			Dim strSQL As String

			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " _
				& "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " _
				& "FROM [xAddresses] WHERE [AddressID] = @AddressID"

			Using cmdSelect As New SqlCommand(strSQL, scConnection)

				cmdSelect.CommandTimeout = 30

				' AddWithValue infers the SQL type from the Long argument, binding it as bigint.
				cmdSelect.Parameters.AddWithValue("@AddressID", lngAddressID)

				Using daSelect As New SqlDataAdapter(cmdSelect)
					daSelect.Fill(dsDataSet, "xAddresses")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Single-AddressID lookup as above, with the checked sort appended.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngAddressID As Long)

		Try

			Dim strSQL As String

			' CheckedAddressOrderBy runs while this string is built, so a bad sort throws before
			' any command is created.
			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2]," _
				& " [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]" _
				& " WHERE [AddressID] = @AddressID ORDER BY " & CheckedAddressOrderBy(strOrderBy)

			Using cmdSelect As New SqlCommand(strSQL, scConnection)

				cmdSelect.CommandTimeout = 30

				cmdSelect.Parameters.AddWithValue("@AddressID", lngAddressID)

				Using daSelect As New SqlDataAdapter(cmdSelect)
					daSelect.Fill(dsDataSet, "xAddresses")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Loads every row of xAddresses, unfiltered and unsorted, inside the caller's transaction.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try

			Dim strSQL As String

			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2]," _
				& " [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

			' SqlClient requires a command on a connection with a pending transaction to carry
			' that same transaction, so the caller's stTransaction is passed here.
			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 30

				Using daSelect As New SqlDataAdapter(cmdSelect)
					daSelect.Fill(dsDataSet, "xAddresses")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Loads every row sorted by the checked order inside the caller's transaction; the check runs
	''' before the command is created.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try

			Dim strSQL As String

			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses] ORDER BY " & CheckedAddressOrderBy(strOrderBy)

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 30

				Using daSelect As New SqlDataAdapter(cmdSelect)
					daSelect.Fill(dsDataSet, "xAddresses")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Equality filter built from the parameters, run inside the caller's transaction; an empty
	''' array returns all rows.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

		Try

			Dim strSQL As String
			Dim spParameter As SqlParameter
			Dim strWhereClauses As New List(Of String)

			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " _
				& "[PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				strWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
			Next spParameter
			If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)

				Using daSelect As New SqlDataAdapter(cmdSelect)
					daSelect.Fill(dsDataSet, "xAddresses")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Equality filter plus checked ORDER BY, inside the caller's transaction.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

		Try

			Dim strSQL As String
			Dim spParameter As SqlParameter
			Dim strWhereClauses As New List(Of String)

			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " _
				& "[PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				strWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
			Next spParameter
			If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")
			strSQL &= " ORDER BY " & CheckedAddressOrderBy(strOrderBy)

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)

				Using daSelect As New SqlDataAdapter(cmdSelect)
					daSelect.Fill(dsDataSet, "xAddresses")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' LIKE-or-equality filter inside the caller's transaction, unsorted.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

		Try

			Dim strSQL As String
			Dim spParameter As SqlParameter
			Dim strWhereClauses As New List(Of String)

			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " _
				& "[PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				If TypeOf spParameter.Value Is String Then
					strWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
				Else
					strWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
				End If
			Next spParameter
			If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)

				Using daSelect As New SqlDataAdapter(cmdSelect)
					daSelect.Fill(dsDataSet, "xAddresses")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' LIKE-or-equality filter plus checked ORDER BY, inside the caller's transaction.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

		Try

			Dim strSQL As String
			Dim spParameter As SqlParameter
			Dim strWhereClauses As New List(Of String)

			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " _
				& "[PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				If TypeOf spParameter.Value Is String Then
					strWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
				Else
					strWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
				End If
			Next spParameter
			If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")
			strSQL &= " ORDER BY " & CheckedAddressOrderBy(strOrderBy)

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)

				Using daSelect As New SqlDataAdapter(cmdSelect)
					daSelect.Fill(dsDataSet, "xAddresses")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Single-AddressID lookup inside the caller's transaction, so it sees that transaction's
	''' uncommitted changes.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngAddressID As Long)

		Try

			Dim strSQL As String

			strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " _
				& "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " _
				& "FROM [xAddresses] WHERE [AddressID] = @AddressID"

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 30

				cmdSelect.Parameters.AddWithValue("@AddressID", lngAddressID)

				Using daSelect As New SqlDataAdapter(cmdSelect)
					daSelect.Fill(dsDataSet, "xAddresses")
				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Fill: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#Region "Deletes"

	''' <summary>
	''' Deletes one AddressID on a connection of its own, built from g_strConnectionString and
	''' disposed here; with no transaction, the delete commits on its own.
	''' </summary>
	Friend Shared Sub Delete(ByVal lngAddressID As Long)

		Try

			Dim strSQL As String

			strSQL = "DELETE FROM [xAddresses] WHERE [AddressID] = @AddressID"

			Using cnConnection As New SqlConnection(g_strConnectionString)
				' ExecuteNonQuery needs an open connection, because unlike a data adapter's Fill
				' it does not open one itself.
				cnConnection.Open()
				Using cmdDelete As New SqlCommand(strSQL, cnConnection)

					cmdDelete.CommandTimeout = 30

					cmdDelete.Parameters.AddWithValue("@AddressID", lngAddressID)

					' The affected-row count is discarded, so deleting an AddressID that does not
					' exist raises no error.
					cmdDelete.ExecuteNonQuery()

				End Using
				' Disposal at End Using would close the connection too; this explicit Close
				' changes nothing when an exception skips it.
				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Delete: Error deleting data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Deletes rows matching every parameter by equality, on a connection of its own. With an empty
	''' array the statement stays "DELETE FROM [xAddresses]" and removes every row.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())

		Try

			Dim strSQL As String
			Dim spParameter As SqlParameter
			Dim strWhereClauses As New List(Of String)

			strSQL = "DELETE FROM [xAddresses]"

			Using cnConnection As New SqlConnection(g_strConnectionString)
				cnConnection.Open()

				' The names are checked after the connection opens; a bad name throws inside the
				' Using, so the connection is still disposed.
				For Each spParameter In aspParams
					If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
					strWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
				Next spParameter
				If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

				Using cmdDelete As New SqlCommand(strSQL, cnConnection)

					cmdDelete.CommandTimeout = 30
					cmdDelete.Parameters.AddRange(aspParams)

					cmdDelete.ExecuteNonQuery()

				End Using
				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Delete: Error deleting data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Deletes one AddressID on the caller's connection, which must already be open and is left
	''' open.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngAddressID As Long)

		Try

			Dim strSQL As String

			strSQL = "DELETE FROM [xAddresses] WHERE [AddressID] = @AddressID"

			Using cmdDelete As New SqlCommand(strSQL, scConnection)

				cmdDelete.CommandTimeout = 30

				cmdDelete.Parameters.AddWithValue("@AddressID", lngAddressID)

				cmdDelete.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Delete: Error deleting data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Equality delete on the caller's open connection; like the other parameter-array deletes, an
	''' empty array removes every row.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

		Try

			Dim strSQL As String
			Dim spParameter As SqlParameter
			Dim strWhereClauses As New List(Of String)

			strSQL = "DELETE FROM [xAddresses]"
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				strWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
			Next spParameter
			If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

			' Parameters are attached after the WHERE text is built, so the names in the text and
			' in the collection match one for one.
			Using cmdDelete As New SqlCommand(strSQL, scConnection)

				cmdDelete.CommandTimeout = 30
				cmdDelete.Parameters.AddRange(aspParams)

				cmdDelete.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Delete: Error deleting data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Deletes one AddressID inside the caller's transaction, so the row returns if that
	''' transaction rolls back.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngAddressID As Long)

		Try

			Dim strSQL As String

			strSQL = "DELETE FROM [xAddresses] WHERE [AddressID] = @AddressID"

			Using cmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdDelete.CommandTimeout = 30

				cmdDelete.Parameters.AddWithValue("@AddressID", lngAddressID)

				cmdDelete.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.Delete: Error deleting data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Equality delete inside the caller's transaction; an empty array removes every row, subject
	''' to that transaction's commit or rollback.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

		Try

			Dim strSQL As String
			Dim spParameter As SqlParameter
			Dim strWhereClauses As New List(Of String)

			strSQL = "DELETE FROM [xAddresses]"
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				strWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
			Next spParameter
			If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

			Using cmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)

				cmdDelete.CommandTimeout = 30
				cmdDelete.Parameters.AddRange(aspParams)

				cmdDelete.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' All delete overloads share this prefix and keep the original error as
			' InnerException.
			Throw New ApplicationException("clsDbxAddresses.Delete: Error deleting data from table ""xAddresses"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

End Class
