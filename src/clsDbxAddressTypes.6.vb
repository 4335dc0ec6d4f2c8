' Runs SELECT queries over the xAddressTypes table and loads its three columns either into a new
' clsDsxAddressTypes or into a DataSet the caller supplies, always under the table name
' "xAddressTypes". The filtered variants turn each SqlParameter's name into a WHERE condition and
' join them with AND. The Like variants use LIKE for string values and = otherwise, while the Sort
' variants append an ORDER BY that FormatOrderBy rebuilds from known column names. Methods given a
' connection use the caller's connection, and the Fill overloads without one open their own from
' g_strConnectionString and close it afterward. Any failure other than a thread abort is rethrown
' as an ApplicationException that carries a method label and the original message, with the
' original as the inner exception.
#Region "Imported Namespaces"

Imports System.Data.SqlClient

#End Region

Partial Friend NotInheritable Class clsDbxAddressTypes

#Region "Data Retrieval Routines"

#Region "GetDataSet"

	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddressTypes

		Try
			Dim strSQL As String
			Dim lstList As New Generic.List(Of String)

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

			For Each spParam As SqlParameter In aspParams
				' The name check runs before any SQL is sent, so one bad name stops the whole
				' call. The ApplicationException thrown here is caught below and wrapped a second
				' time.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Trim strips '@' from both ends to get the column, so "@AddressTypeName"
					' becomes [AddressTypeName]. The column comes straight from the parameter
					' name, so it must name a column of xAddressTypes or the server rejects the
					' query.
					lstList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstList.Count > 0 Then
				' Conditions are combined with AND, so a row must satisfy every parameter to be
				' returned.
				strSQL &= " WHERE " & Join(lstList.ToArray(), " AND ")
			End If

			' FormatOrderBy lets through only the three known column names and ASC or DESC. Any
			' other sort text throws ArgumentException before the command is built.
			strSQL &= " ORDER BY " & FormatOrderBy(strOrderBy)

			' Passing stTransaction lets the read run inside the caller's open transaction.
			' Nothing is passed when no transaction is in use.
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				' The same SqlParameter objects the caller passed are attached to this command,
				' and their names must match the placeholders built above.
				cmdCommand.Parameters.AddRange(aspParams)

				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Assigning to the function name sets the return value. When no rows match,
					' the result still holds an empty "xAddressTypes" table rather than Nothing.
					GetDataSetSort = New clsDsxAddressTypes
					adpAdapter.Fill(GetDataSetSort, "xAddressTypes")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so the wrapping below never disguises it as an
			' ordinary data error.
			Throw
		Catch ex As Exception
			' All the GetDataSet variants report under the label "GetDataSet", so to tell the
			' overloads apart, read the inner exception and its stack trace.
			Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Function

	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddressTypes

		Try
			Dim strSQL As String
			Dim lstList As New Generic.List(Of String)

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf TypeOf spParam.Value Is String Then
					lstList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstList.ToArray(), " AND ")
			End If

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					GetDataSetLike = New clsDsxAddressTypes
					adpAdapter.Fill(GetDataSetLike, "xAddressTypes")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Combines the LIKE filtering of GetDataSetLike with the validated sort of GetDataSetSort, and
	''' returns a new clsDsxAddressTypes.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddressTypes

		Try
			Dim strSQL As String
			Dim lstList As New Generic.List(Of String)

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf TypeOf spParam.Value Is String Then
					lstList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstList.ToArray(), " AND ")
			End If

			' ORDER BY is appended after the optional WHERE clause because SQL requires it last.
			strSQL &= " ORDER BY " & FormatOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					GetDataSetLikeSort = New clsDsxAddressTypes
					adpAdapter.Fill(GetDataSetLikeSort, "xAddressTypes")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Fetches the row whose AddressTypeID equals the given value. An ID with no row gives an empty
	''' table, not an error.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngAddressTypeID As Long) As clsDsxAddressTypes

		Try
			Dim strSQL As String

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes] WHERE [AddressTypeID] = @AddressTypeID"

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				' AddWithValue infers the parameter type from the Long argument, which maps to
				' bigint.
				cmdCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					GetDataSet = New clsDsxAddressTypes
					adpAdapter.Fill(GetDataSet, "xAddressTypes")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#Region "GetRecord"

	''' <summary>
	''' Runs the same query as GetDataSet by ID and returns the same shape of result. Only the label
	''' in the error message differs.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngAddressTypeID As Long) As clsDsxAddressTypes

		Try
			Dim strSQL As String

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes] WHERE [AddressTypeID] = @AddressTypeID"

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					GetRecord = New clsDsxAddressTypes
					adpAdapter.Fill(GetRecord, "xAddressTypes")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddressTypes.GetRecord: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Uses the exact-match filter of GetDataSetSort without sorting. Nothing limits the result to
	''' one row, so a filter that matches several rows returns all of them.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddressTypes

		Try
			Dim strSQL As String
			Dim lstList As New Generic.List(Of String)

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					lstList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstList.ToArray(), " AND ")
			End If

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					GetRecord = New clsDsxAddressTypes
					adpAdapter.Fill(GetRecord, "xAddressTypes")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddressTypes.GetRecord: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' LIKE-matching counterpart of GetRecord. String parameters match by pattern, and other values
	''' match by equality.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddressTypes

		Try
			Dim strSQL As String
			Dim lstList As New Generic.List(Of String)

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf TypeOf spParam.Value Is String Then
					lstList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstList.ToArray(), " AND ")
			End If

			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					GetRecordLike = New clsDsxAddressTypes
					adpAdapter.Fill(GetRecordLike, "xAddressTypes")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddressTypes.GetRecord: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#Region "Fill"

	''' <summary>
	''' Loads every row into dsDataSet using a connection of its own, so it runs outside any
	''' transaction the caller holds. Fill adds the "xAddressTypes" table if it is missing. If the
	''' table already has rows, they are kept: new rows are appended, or refreshed where a primary
	''' key matches.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

		Try
			Dim strSQL As String

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

			Using cnConnection As New SqlConnection(g_strConnectionString)
				' The connection is opened here explicitly. Because it sits inside a Using block,
				' it is still disposed if the query throws.
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, cnConnection)
					cmdCommand.CommandTimeout = 30

					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						adpAdapter.Fill(dsDataSet, "xAddressTypes")
					End Using
				End Using

				' On success the connection is closed here. On failure, leaving the Using block
				' closes it instead.
				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Same as Fill(dsDataSet) but sorted by strOrderBy.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

		Try
			Dim strSQL As String

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"
			' The sort text is validated before a connection is opened, so a bad sort order fails
			' without contacting the server.
			strSQL &= " ORDER BY " & FormatOrderBy(strOrderBy)

			Using cnConnection As New SqlConnection(g_strConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, cnConnection)
					cmdCommand.CommandTimeout = 30

					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						adpAdapter.Fill(dsDataSet, "xAddressTypes")
					End Using
				End Using

				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Exact-match filtered load into the caller's DataSet on a private connection. Passing no
	''' parameters loads the whole table.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim lstList As New Generic.List(Of String)

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					lstList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstList.ToArray(), " AND ")
			End If

			' Parameter names have already been validated by this point, so a misnamed parameter
			' throws before any connection is made.
			Using cnConnection As New SqlConnection(g_strConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, cnConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)

					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						adpAdapter.Fill(dsDataSet, "xAddressTypes")
					End Using
				End Using

				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Exact-match filter plus validated sort, loaded into dsDataSet on a private connection.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim lstList As New Generic.List(Of String)

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					lstList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstList.ToArray(), " AND ")
			End If

			strSQL &= " ORDER BY " & FormatOrderBy(strOrderBy)

			Using cnConnection As New SqlConnection(g_strConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, cnConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)

					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						adpAdapter.Fill(dsDataSet, "xAddressTypes")
					End Using
				End Using

				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' LIKE-style filtered load into dsDataSet on a private connection. String values match as
	''' patterns, and other values match by equality.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim lstList As New Generic.List(Of String)

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf TypeOf spParam.Value Is String Then
					lstList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstList.ToArray(), " AND ")
			End If

			Using cnConnection As New SqlConnection(g_strConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, cnConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)

					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						adpAdapter.Fill(dsDataSet, "xAddressTypes")
					End Using
				End Using

				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' LIKE-style filter plus validated sort, loaded into dsDataSet on a private connection.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strSQL As String
			Dim lstList As New Generic.List(Of String)

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf TypeOf spParam.Value Is String Then
					lstList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstList.ToArray(), " AND ")
			End If

			strSQL &= " ORDER BY " & FormatOrderBy(strOrderBy)

			Using cnConnection As New SqlConnection(g_strConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, cnConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)

					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						adpAdapter.Fill(dsDataSet, "xAddressTypes")
					End Using
				End Using

				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Loads the row with the given AddressTypeID into dsDataSet. If no row has that ID, the table
	''' is left as it was, apart from being created if absent.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngAddressTypeID As Long)

		Try
			Dim strSQL As String

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes] WHERE [AddressTypeID] = @AddressTypeID"

			Using cnConnection As New SqlConnection(g_strConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, cnConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						adpAdapter.Fill(dsDataSet, "xAddressTypes")
					End Using
				End Using

				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' The sort text is still validated even though the filter is on a single ID, so an invalid
	''' strOrderBy throws here too.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngAddressTypeID As Long)

		Try
			Dim strSQL As String

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes] WHERE [AddressTypeID] = @AddressTypeID ORDER BY " & FormatOrderBy(strOrderBy)

			Using cnConnection As New SqlConnection(g_strConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSQL, cnConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						adpAdapter.Fill(dsDataSet, "xAddressTypes")
					End Using
				End Using

				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Uses the caller's connection with no transaction. A closed connection is opened by Fill and
	''' closed again afterward, while an open one is left open.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

		Try
			Dim strSQL As String

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

			Using cmdCommand As New SqlCommand(strSQL, scConnection)

				cmdCommand.CommandTimeout = 30

				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					adpAdapter.Fill(dsDataSet, "xAddressTypes")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Sorted version of Fill(dsDataSet, scConnection), with the same connection handling.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

		Try
			Dim strSQL As String

			strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"
			strSQL &= " ORDER BY " & FormatOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				cmdCommand.CommandTimeout = 30

				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					adpAdapter.Fill(dsDataSet, "xAddressTypes")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#End Region

	''' <summary>
	''' Rebuilds a comma-separated sort list so that only whitelisted columns and directions reach
	''' the SQL. For example, " addresstypename desc, [AddressTypeID]" splits into two terms. The
	''' first becomes "[AddressTypeName] DESC". The second has its brackets stripped, matches
	''' AddressTypeID, and becomes "[AddressTypeID]". The result is "[AddressTypeName] DESC,
	''' [AddressTypeID]".
	''' </summary>
	Private Shared Function FormatOrderBy(ByVal strOrderBy As String) As String

		Dim astrColumns() As String = {"AddressTypeID", "AddressTypeName", "AddressTypeShow"}
		Dim lstTerms As New Generic.List(Of String)

		' An empty string or a trailing comma yields a term with no tokens, which throws below, so
		' at least one column is always required. A strOrderBy of Nothing raises
		' NullReferenceException, which the calling method wraps.
		For Each strTerm As String In strOrderBy.Split(","c)
			Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			' Each term allows a column and at most one direction word, so "AddressTypeName DESC
			' X" is rejected.
			If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
				Throw New ArgumentException("Invalid sort order: " & strOrderBy)
			End If

			Dim strColumn As String = astrParts(0)
			' The length test keeps "[]" from being stripped to an empty name. "[]" and unbalanced
			' text such as "[AddressTypeID" then fail the lookup.
			If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
				strColumn = strColumn.Substring(1, strColumn.Length - 2)
			End If

			' The match ignores case, and the canonical spelling is taken from astrColumns, so the
			' caller's own text never appears in the ORDER BY. Duplicate columns are not removed
			' here, and SQL Server rejects a column listed twice in an ORDER BY.
			Dim strMatch As String = Array.Find(astrColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
			If strMatch Is Nothing Then
				Throw New ArgumentException("Invalid sort order: " & strOrderBy)
			End If

			Dim strItem As String = "[" & strMatch & "]"
			If astrParts.Length = 2 Then
				If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
					' A valid direction is upper-cased. A term without one falls back to the
					' server's default ascending order.
					strItem &= " " & astrParts(1).ToUpperInvariant()
				Else
					Throw New ArgumentException("Invalid sort order: " & strOrderBy)
				End If
			End If

			lstTerms.Add(strItem)
		Next

		' Terms are joined with ", " in the order the caller gave them, and that order sets the
		' sort precedence.
		Return Join(lstTerms.ToArray(), ", ")

	End Function

End Class
