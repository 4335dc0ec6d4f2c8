Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxAttachment

#Region " Select Record "

#Region " Sort Order "

	' Columns of table "xAttachment" that may be used for sorting.
	Private Shared ReadOnly mastrSortColumns() As String = {"AttachmentID", "ForeignID", "AttachmentFileName", "AttachmentTypeID"}

	''' <summary>
	''' Returns the sort order unchanged if it only names columns of table "xAttachment", each optionally followed by ASC or DESC.
	''' </summary>
	''' <param name="strOrderBy">Sort order to check.</param>
	''' <returns>String</returns>
	''' <exception cref="ApplicationException">Thrown for an invalid sort order</exception>
	Private Shared Function CheckedOrderBy(strOrderBy As String) As String
		' Each comma-separated part is checked on its own, so "ForeignID DESC,
		' [AttachmentFileName]" passes, while "ForeignID DESC NULLS" (three words) or an unknown
		' column throws. An empty or all-blank string gives one part with no words, so it throws
		' too.
		For Each strPart In Split(strOrderBy, ",")
			Dim astrWords() As String = strPart.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
			' Only spaces separate the words, so a tab between column and direction leaves one
			' word that matches no column. Brackets are stripped and case is ignored before the
			' column lookup, so "[foreignid] desc" passes.
			If astrWords.Length < 1 OrElse astrWords.Length > 2 _
			 OrElse Not mastrSortColumns.Contains(astrWords(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase) _
			 OrElse (astrWords.Length = 2 AndAlso Not {"ASC", "DESC"}.Contains(astrWords(1).ToUpperInvariant)) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If
		Next
		' The caller's text is returned exactly as given, brackets and spacing included, and the
		' callers append it to the SQL as is. Only strings that pass the checks above reach a
		' query.
		Return strOrderBy
	End Function

#End Region

#Region " GetRecord "

	''' <summary>
	''' Returns a DataSet instance containing the requested records from the database.
	''' </summary>
	''' <param name="scConnection">SqlClient.SqlConnection</param>
	''' <param name="aspParams">ParamArray of SqlClient.SqlParameter</param>
	''' <returns>clsDsxAttachment</returns>
	''' <exception cref="ApplicationException">Thrown for all exceptions</exception>
	Friend Shared Function GetRecord(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsxAttachment
		' This overload takes no transaction, so it cannot run on a connection that has a pending
		' local transaction; SqlClient rejects the command in that case. With no parameters every
		' row is read, and several parameters are joined with AND.
		Try

			' Declare our variables.
			Dim lstrWhere As New List(Of String), lstrSQL As String
			' Build query.
			lstrSQL = "SELECT" _
			 & " [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID]" _
			 & " FROM [xAttachment]"
			' Add WHERE clause if we have parameters. Exceptions are passed on...
			For Each p In aspParams
				' Names must be "@Column". The text after "@" becomes the bracketed column name,
				' so "@ForeignID" gives "[ForeignID] = @ForeignID". This exception is thrown
				' inside the Try, so it reaches the caller wrapped in a second
				' ApplicationException.
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				lstrWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
			Next
			If lstrWhere.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			Using scmdSelect As New SqlCommand(lstrSQL, scConnection)
				' Timeout is 30 seconds. A slower query ends in a SqlException, which is wrapped
				' below.
				scmdSelect.CommandTimeout = 30
				' A SqlParameter can belong to only one collection, and nothing here removes these
				' again. Passing instances that were already added to an earlier command throws,
				' so each call needs new ones.
				scmdSelect.Parameters.AddRange(aspParams)
				' Fill opens a closed connection and closes it again, but leaves an open
				' connection open. The rows go into the table named "xAttachment"; if
				' clsDsxAttachment has no table of that name, Fill adds a new one.
				Using sdaSelect As New SqlDataAdapter(scmdSelect)
					' Declare our DataSet instance.
					GetRecord = New clsDsxAttachment
					' Execute the main query.
					sdaSelect.Fill(GetRecord, "xAttachment")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			' This clause must stay before the general one. Otherwise the general one would catch
			' the abort and wrap it in an ApplicationException.
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxAttachment.GetRecord: Error retrieving data from table ""xAttachment"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Same as GetRecord, but string-valued parameters are matched with LIKE. The caller supplies
	''' wildcards such as "%"; without them the match is exact.
	''' </summary>
	Friend Shared Function GetRecordLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsxAttachment
		Try

			' Declare our variables.
			Dim lstrWhere As New List(Of String), lstrSQL As String
			' Build query.
			lstrSQL = "SELECT" _
			 & " [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID]" _
			 & " FROM [xAttachment]"
			' Add WHERE clause if we have parameters. Exceptions are passed on...
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				' Only the runtime type of Value decides. Numbers, Nothing and DBNull are all
				' compared with "=".
				If TypeOf (p.Value) Is String Then
					lstrWhere.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
				Else
					lstrWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
				End If
			Next
			If lstrWhere.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			Using scmdSelect As New SqlCommand(lstrSQL, scConnection)
				scmdSelect.CommandTimeout = 30
				scmdSelect.Parameters.AddRange(aspParams)
				Using sdaSelect As New SqlDataAdapter(scmdSelect)
					' Declare our DataSet instance.
					GetRecordLike = New clsDsxAttachment
					' Execute the main query.
					sdaSelect.Fill(GetRecordLike, "xAttachment")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxAttachment.GetRecord: Error retrieving data from table ""xAttachment"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " GetDataRow "

	''' <summary>
	''' Returns a DataRow instance containing the requested records from the database.
	''' </summary>
	''' <param name="scConnection">SqlClient.SqlConnection</param>
	''' <param name="stTransaction">SqlClient.SqlTransaction</param>
	''' <returns>clsDbxAttachment.clsDrxAttachment</returns>
	''' <exception cref="ApplicationException">Thrown for all exceptions</exception>
	Friend Shared Function GetDataRow(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDrxAttachment
		' Reads the whole table but returns only the first row, or Nothing when the table is
		' empty. There is no ORDER BY, so the server decides which row comes first.
		Try

			' Declare our variable.
			Dim lstrSQL As String
			' Build Query.
			lstrSQL = "SELECT" _
			 & " [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID]" _
			 & " FROM [xAttachment]"
			' Create our SqlCommand instance.
			Using scmdSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
				scmdSelect.CommandTimeout = 30
				' Create our SqlDataAdapter instance.
				Using sdaSelect As New SqlDataAdapter(scmdSelect)
					Using dtxRecords As New clsDtxAttachment
						' Execute the main query.
						sdaSelect.Fill(dtxRecords)
						' The cast requires clsDtxAttachment to create clsDrxAttachment rows.
						' GetDataRow stays Nothing when no row came back.
						If dtxRecords.Rows.Count > 0 Then GetDataRow = DirectCast(dtxRecords.Rows(0), clsDrxAttachment)
					End Using
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataRow: Error retrieving data from table ""xAttachment"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Returns a DataRow instance containing the first record from the database table "xAttachment"
	''' </summary>
	''' <param name="scConnection">SqlClient.SqlConnection</param>
	''' <param name="stTransaction">SqlClient.SqlTransaction</param>
	''' <returns>clsDbxAttachment.clsDrxAttachment</returns>
	''' <exception cref="ApplicationException">Thrown for all exceptions</exception>
	Friend Shared Function GetDataRow(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDrxAttachment
		' Several rows may match the parameters, but only the first one read is returned. Without
		' ORDER BY, which row that is is not fixed. Returns Nothing when none match.
		Try

			' Declare our variables.
			Dim lstrWhere As New List(Of String), lstrSQL As String
			' Build query.
			lstrSQL = "SELECT" _
			 & " [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID]" _
			 & " FROM [xAttachment]"
			' Add WHERE clause if we have parameters. Exceptions are passed on...
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				lstrWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
			Next
			If lstrWhere.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			Using scmdSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
				scmdSelect.CommandTimeout = 30
				scmdSelect.Parameters.AddRange(aspParams)
				Using sdaSelect As New SqlDataAdapter(scmdSelect)
					Using dtxRecords As New clsDtxAttachment
						' Execute the main query.
						sdaSelect.Fill(dtxRecords)
						If dtxRecords.Rows.Count > 0 Then GetDataRow = DirectCast(dtxRecords.Rows(0), clsDrxAttachment)
					End Using
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataRow: Error retrieving data from table ""xAttachment"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' LIKE patterns often match several rows; only the first one read is returned, or Nothing when
	''' none match.
	''' </summary>
	Friend Shared Function GetDataRowLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDrxAttachment
		Try

			' Declare our variables.
			Dim lstrWhere As New List(Of String), lstrSQL As String
			' Build query.
			lstrSQL = "SELECT" _
			 & " [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID]" _
			 & " FROM [xAttachment]"
			' Add WHERE clause if we have parameters. Exceptions are passed on...
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				If TypeOf (p.Value) Is String Then
					lstrWhere.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
				Else
					lstrWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
				End If
			Next
			If lstrWhere.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			Using scmdSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
				scmdSelect.CommandTimeout = 30
				scmdSelect.Parameters.AddRange(aspParams)
				Using sdaSelect As New SqlDataAdapter(scmdSelect)
					Using dtxRecords As New clsDtxAttachment
						' Execute the main query.
						sdaSelect.Fill(dtxRecords)
						If dtxRecords.Rows.Count > 0 Then GetDataRowLike = DirectCast(dtxRecords.Rows(0), clsDrxAttachment)
					End Using
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataRow: Error retrieving data from table ""xAttachment"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Returns a DataRow instance containing the requested record from the database table "xAttachment".
	''' </summary>
	''' <param name="scConnection">SqlClient.SqlConnection</param>
	''' <param name="stTransaction">SqlClient.SqlTransaction</param>
	''' <param name="lngAttachmentID">Value for table column [AttachmentID], primary key, bigint.</param>
	''' <returns>clsDbxAttachment.clsDrxAttachment</returns>
	''' <exception cref="ApplicationException">Thrown for all exceptions</exception>
	Friend Shared Function GetDataRow(scConnection As SqlConnection, stTransaction As SqlTransaction, _
	 lngAttachmentID As Int64) As clsDrxAttachment
		' Returns Nothing when no row has this key. An Int64 value makes AddWithValue send a
		' bigint parameter.
		Try

			' Declare our variables.
			Dim lstrSQL As String
			' Build query.
			lstrSQL = "SELECT" _
			 & " [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID]" _
			 & " FROM [xAttachment]" _
			 & " WHERE [AttachmentID] = @AttachmentID"
			' Create our SqlCommand instance.
			Using scmdSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
				scmdSelect.CommandTimeout = 30
				' Set our parameters. Exceptions are passed on...
				scmdSelect.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)
				' Create our SqlDataAdapter instance.
				Using sdaSelect As New SqlDataAdapter(scmdSelect)
					Using dtxRecords As New clsDtxAttachment
						' Execute the main query.
						sdaSelect.Fill(dtxRecords)
						If dtxRecords.Rows.Count > 0 Then GetDataRow = DirectCast(dtxRecords.Rows(0), clsDrxAttachment)
					End Using
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataRow: Error retrieving data from table ""xAttachment"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " GetDataTable "

	''' <summary>
	''' Returns a DataTable instance containing the requested records from the database.
	''' </summary>
	''' <param name="scConnection">SqlClient.SqlConnection</param>
	''' <param name="stTransaction">SqlClient.SqlTransaction</param>
	''' <returns>clsDbxAttachment.clsDtxAttachment</returns>
	''' <exception cref="ApplicationException">Thrown for all exceptions</exception>
	Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDtxAttachment
		' Returns every row in server order. When the table has no rows, an empty table is
		' returned rather than Nothing.
		Try

			' Declare our variables.
			Dim lstrSQL As String
			' Build query.
			lstrSQL = "SELECT" _
			 & " [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID]" _
			 & " FROM [xAttachment]"
			Using sdmSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
				sdmSelect.CommandTimeout = 30
				Using sdaSelect As New SqlDataAdapter(sdmSelect)
					' Declare our DataTable instance.
					GetDataTable = New clsDtxAttachment
					' Execute the main query.
					sdaSelect.Fill(GetDataTable)
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataTable: Error retrieving data from table ""xAttachment"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' The sort order is checked while the SQL text is built. An invalid order therefore throws
	''' before the database is reached, wrapped in an ApplicationException.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDtxAttachment
		Try

			' Declare our variables.
			Dim lstrSQL As String
			' Build query.
			lstrSQL = "SELECT" _
			 & " [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID]" _
			 & " FROM [xAttachment] ORDER BY " & CheckedOrderBy(strOrderBy)
			Using sdmSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
				sdmSelect.CommandTimeout = 30
				Using sdaSelect As New SqlDataAdapter(sdmSelect)
					' Declare our DataTable instance.
					GetDataTableSort = New clsDtxAttachment
					' Execute the main query.
					sdaSelect.Fill(GetDataTableSort)
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataTable: Error retrieving data from table ""xAttachment"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Filter rules are the same as in GetRecord, but this runs inside the given transaction. An
	''' empty table is returned when nothing matches.
	''' </summary>
	Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtxAttachment
		Try

			' Declare our variables.
			Dim lstrWhere As New List(Of String), lstrSQL As String
			' Build query.
			lstrSQL = "SELECT" _
			 & " [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID]" _
			 & " FROM [xAttachment]"
			' Add WHERE clause if we have parameters. Exceptions are passed on...
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				lstrWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
			Next
			If lstrWhere.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			Using sdmSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
				sdmSelect.CommandTimeout = 30
				sdmSelect.Parameters.AddRange(aspParams)
				Using sdaSelect As New SqlDataAdapter(sdmSelect)
					' Declare our DataTable instance.
					GetDataTable = New clsDtxAttachment
					' Execute the main query.
					sdaSelect.Fill(GetDataTable)
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataTable: Error retrieving data from table ""xAttachment"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Filter rules are the same as in GetDataTable, followed by a checked ORDER BY.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, _
	 ParamArray aspParams() As SqlParameter) As clsDtxAttachment
		Try

			' Declare our variables.
			Dim lstrWhere As New List(Of String), lstrSQL As String
			' Build query.
			lstrSQL = "SELECT" _
			 & " [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID]" _
			 & " FROM [xAttachment]"
			' Add WHERE clause if we have parameters. Exceptions are passed on...
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				lstrWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
			Next
			' WHERE has to come before ORDER BY in the SQL text, so the sort order is appended
			' only after the filter.
			If lstrWhere.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			' Add sort order.
			lstrSQL &= " ORDER BY " & CheckedOrderBy(strOrderBy)
			Using sdmSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
				sdmSelect.CommandTimeout = 30
				sdmSelect.Parameters.AddRange(aspParams)
				Using sdaSelect As New SqlDataAdapter(sdmSelect)
					' Declare our DataTable instance.
					GetDataTableSort = New clsDtxAttachment
					' Execute the main query.
					sdaSelect.Fill(GetDataTableSort)
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataTable: Error retrieving data from table ""xAttachment"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' String-valued parameters use LIKE and all others use "="; the caller supplies any wildcards.
	''' </summary>
	Friend Shared Function GetDataTableLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtxAttachment
		Try

			' Declare our variables.
			Dim lstrWhere As New List(Of String), lstrSQL As String
			' Build query.
			lstrSQL = "SELECT" _
			 & " [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID]" _
			 & " FROM [xAttachment]"
			' Add WHERE clause if we have parameters. Exceptions are passed on...
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				If TypeOf (p.Value) Is String Then
					lstrWhere.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
				Else
					lstrWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
				End If
			Next
			If lstrWhere.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			Using sdmSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
				sdmSelect.CommandTimeout = 30
				sdmSelect.Parameters.AddRange(aspParams)
				Using sdaSelect As New SqlDataAdapter(sdmSelect)
					' Declare our DataTable instance.
					GetDataTableLike = New clsDtxAttachment
					' Execute the main query.
					sdaSelect.Fill(GetDataTableLike)
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataTable: Error retrieving data from table ""xAttachment"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Combines the LIKE filter of GetDataTableLike with the checked sort of GetDataTableSort, in
	''' that order in the SQL text.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtxAttachment
		Try

			' Declare our variables.
			Dim lstrWhere As New List(Of String), lstrSQL As String
			' Build query.
			lstrSQL = "SELECT" _
			 & " [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID]" _
			 & " FROM [xAttachment]"
			' Add WHERE clause if we have parameters. Exceptions are passed on...
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				If TypeOf (p.Value) Is String Then
					lstrWhere.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
				Else
					lstrWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
				End If
			Next
			If lstrWhere.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			' Add sort order.
			lstrSQL &= " ORDER BY " & CheckedOrderBy(strOrderBy)
			Using sdmSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
				sdmSelect.CommandTimeout = 30
				sdmSelect.Parameters.AddRange(aspParams)
				Using sdaSelect As New SqlDataAdapter(sdmSelect)
					' Declare our DataTable instance.
					GetDataTableLikeSort = New clsDtxAttachment
					' Execute the main query.
					sdaSelect.Fill(GetDataTableLikeSort)
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataTable: Error retrieving data from table ""xAttachment"": " & exError.Message, exError)
		End Try

	End Function

	Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction _
	 , lngAttachmentID As Int64) As clsDtxAttachment

		' Returns the rows with this key as a table, or an empty table when the key is not found.
		Try

			' Declare our variables.
			Dim lstrSQL As String
			' Build query.
			lstrSQL = "SELECT" _
			 & " [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID]" _
			 & " FROM [xAttachment]" _
			 & " WHERE [AttachmentID] = @AttachmentID"
			Using sdmSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
				sdmSelect.CommandTimeout = 30
				' Set our parameters. Exceptions are passed on...
				sdmSelect.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)
				Using sdaSelect As New SqlDataAdapter(sdmSelect)
					' Declare our DataTable instance.
					GetDataTable = New clsDtxAttachment
					' Execute the main query.
					sdaSelect.Fill(GetDataTable)
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataTable: Error retrieving data from table ""xAttachment"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' The ORDER BY sorts only the rows that carry this key.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction _
	 , lngAttachmentID As Int64) As clsDtxAttachment

		Try

			' Declare our variables.
			Dim lstrSQL As String
			' Build query.
			lstrSQL = "SELECT" _
			 & " [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID]" _
			 & " FROM [xAttachment]" _
			 & " WHERE [AttachmentID] = @AttachmentID" _
			 & " ORDER BY " & CheckedOrderBy(strOrderBy)
			Using sdmSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
				sdmSelect.CommandTimeout = 30
				' Set our parameters. Exceptions are passed on...
				sdmSelect.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)
				Using sdaSelect As New SqlDataAdapter(sdmSelect)
					' Declare our DataTable instance.
					GetDataTableSort = New clsDtxAttachment
					' Execute the main query.
					sdaSelect.Fill(GetDataTableSort)
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataTable: Error retrieving data from table ""xAttachment"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " GetDataSet "

	''' <summary>
	''' Reads every row into the "xAttachment" table of a new dataset, inside the given transaction.
	''' </summary>
	Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsxAttachment
		Try

			Dim lstrSQL As String
			lstrSQL = "SELECT" _
			 & " [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID]" _
			 & " FROM [xAttachment]"
			Using scdSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
				scdSelect.CommandTimeout = 30
				Using sdaSelect As New SqlDataAdapter(scdSelect)
					' Instantiate our dataset instance.
					GetDataSet = New clsDsxAttachment
					' Execute query on our table.
					sdaSelect.Fill(GetDataSet, "xAttachment")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataSet: Error retrieving data from table ""xAttachment"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' An invalid sort order throws before the query runs, wrapped in an ApplicationException.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsxAttachment
		Try

			Dim lstrSQL As String
			lstrSQL = "SELECT" _
			 & " [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID]" _
			 & " FROM [xAttachment] ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scdSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
				scdSelect.CommandTimeout = 30
				Using sdaSelect As New SqlDataAdapter(scdSelect)
					' Instantiate our dataset instance.
					GetDataSetSort = New clsDsxAttachment
					' Execute query on our table.
					sdaSelect.Fill(GetDataSetSort, "xAttachment")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataSet: Error retrieving data from table ""xAttachment"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#End Region

End Class
