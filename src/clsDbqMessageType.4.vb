' Reads the MessageTypeID and Name columns of qMessageType and hands them back as a typed dataset,
' a typed data table, or the first typed row of a result. Filters come from an integer
' MessageTypeID, or from caller SqlParameters whose names double as column names and are ANDed
' into a WHERE clause, or are absent. Like variants compare String values with LIKE instead of
' '='. Sort variants pass caller ORDER BY text through CheckOrderBy4 before it is concatenated
' after any WHERE. Each query method runs its SQL through a SqlDataAdapter and wraps any failure
' in an ApplicationException naming the method, and no state is shared between calls.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqMessageType
#Region "Retrieve data"
	''' <summary>
	''' The ORDER BY text is concatenated into the SQL, not passed as a parameter, so it is
	''' restricted to a comma-separated list of column names, plain or in square brackets and
	''' optionally dotted, each optionally followed by ASC or DESC. "[Name] DESC, MessageTypeID"
	''' passes, while any other word or any text with a semicolon, quote, parenthesis or hyphen
	''' throws.
	''' </summary>
	Private Shared Function CheckOrderBy4(ByVal strOrderBy As String) As String
		' Nothing or a blank text gives "(SELECT NULL)", which keeps the ORDER BY clause valid
		' without choosing a column.
		If String.IsNullOrWhiteSpace(strOrderBy) Then Return "(SELECT NULL)"
		' \w accepts Unicode letters and digits as well as ASCII ones.
		If Not SQLHelper.IsColumnList(strOrderBy) Then
			' The calling method raises this while it is still building its SQL inside its Try, so
			' callers see it wrapped, for example as "clsDbqMessageType.GetDataTable: Error
			' retrieving data from table "qMessageType": Invalid ORDER BY clause." with this
			' exception as InnerException.
			Throw New ApplicationException("Invalid ORDER BY clause.")
		End If
		' The accepted text is returned exactly as given, so its casing and spacing appear
		' unchanged in the SQL.
		Return strOrderBy
	End Function

	''' <summary>
	''' Returns every matching row, filtered by exact equality on each parameter and sorted by
	''' strOrderBy. The command gets no transaction, so it can only run on a connection without a
	''' pending local transaction. SqlDataAdapter.Fill opens a closed connection for the call and
	''' closes it again.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqMessageType
		Dim dsReturn As clsDsqMessageType
		Dim strSQL As String
		Dim spParam As SqlParameter
		Dim lstrWhere As New List(Of String)()

		Try
			strSQL = "SELECT " & _
				"[MessageTypeID], " & _
				"[Name] " & _
			"FROM [qMessageType]"

			' Each parameter names its own column, so "@Name" yields "[Name] = @Name". Passing
			' "@MessageTypeID" and then "@Name" gives "[MessageTypeID] = @MessageTypeID AND [Name]
			' = @Name", in argument order.
			For Each spParam In aspParams
				' A name without the leading '@' stops the call before the command is created. The
				' throw is inside Try, so it reaches the caller wrapped by the general handler.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim strips '@' from both ends of the name, so only the column part goes inside
				' the brackets while the full name stays as the placeholder.
				lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			' With no parameters the list stays empty and no WHERE is added, so all rows are read.
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			' ORDER BY must follow WHERE, so it is appended only after the filter is complete.
			strSQL &= " ORDER BY " & CheckOrderBy4(strOrderBy)

			' Using disposes the command and adapter once Fill returns. The dataset created inside
			' outlives them and is returned.
			Using scmCommand As New SqlCommand(strSQL, scConnection)
				' Thirty seconds, the same as SqlCommand's default, set here explicitly.
				scmCommand.CommandTimeout = 30
				' The caller's own SqlParameter objects are attached and supply the values for the
				' placeholders written above. A SqlParameter can belong to only one parameter
				' collection at a time.
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					dsReturn = New clsDsqMessageType
					' Rows go to the dataset table named qMessageType, and Fill creates a table of
					' that name if the dataset has none.
					sdaAdapter.Fill(dsReturn, "qMessageType")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			' Rethrown as is, so a thread abort is not wrapped by the general handler below.
			Throw
		Catch ex As Exception
			' Any other failure, including the '@' and ORDER BY checks thrown inside Try, becomes
			' an ApplicationException carrying the original as InnerException. This message names
			' GetDataSet, as do the other dataset methods.
			Throw New ApplicationException("clsDbqMessageType.GetDataSet: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
		End Try

		' Reached only when Fill succeeded, since every failure path above throws, so dsReturn is
		' always assigned here.
		Return dsReturn

	End Function
	''' <summary>
	''' Builds the same query as the parameter overload of GetDataSetSort, but with no ORDER BY, and
	''' String values are matched with LIKE. Rows come back in whatever order the server returns
	''' them.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqMessageType
		Dim dsReturn As clsDsqMessageType
		Dim strSQL As String
		Dim spParam As SqlParameter
		Dim lstrWhere As New List(Of String)()

		Try
			strSQL = "SELECT " & _
				"[MessageTypeID], " & _
				"[Name] " & _
			"FROM [qMessageType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The choice depends on the runtime type of Value. A String such as "Err%"
				' produces "[Name] LIKE @Name", letting % and _ act as wildcards, while an
				' Integer, Nothing or DBNull gets '='.
				If TypeOf (spParam.Value) Is String Then
					lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next
			' Unlike the Sort variants, nothing is appended after the WHERE.
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")


			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					dsReturn = New clsDsqMessageType
					sdaAdapter.Fill(dsReturn, "qMessageType")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqMessageType.GetDataSet: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
		End Try

		Return dsReturn

	End Function
	''' <summary>
	''' Combines GetDataSetLike's LIKE-or-equals filter with a sort checked by CheckOrderBy4.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqMessageType
		Dim dsReturn As clsDsqMessageType
		Dim strSQL As String
		Dim spParam As SqlParameter
		Dim lstrWhere As New List(Of String)()

		Try
			strSQL = "SELECT " & _
				"[MessageTypeID], " & _
				"[Name] " & _
			"FROM [qMessageType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			' Appended after the LIKE conditions. Invalid order text throws here, once every
			' parameter name has passed its check.
			strSQL &= " ORDER BY " & CheckOrderBy4(strOrderBy)

			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					dsReturn = New clsDsqMessageType
					sdaAdapter.Fill(dsReturn, "qMessageType")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqMessageType.GetDataSet: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
		End Try

		Return dsReturn

	End Function
	''' <summary>
	''' Reads the rows whose MessageTypeID equals intMessageTypeID. The integer travels as a
	''' parameter, so no caller text enters the SQL.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intMessageTypeID As Integer) As clsDsqMessageType
		Dim dsReturn As clsDsqMessageType
		Dim strSQL As String

		Try
			strSQL = "SELECT " & _
				"[MessageTypeID], " & _
				"[Name] " & _
			"FROM [qMessageType] " & _
			"WHERE [MessageTypeID] = @MessageTypeID"

			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Integer, so @MessageTypeID is sent as
				' int.
				scmCommand.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					dsReturn = New clsDsqMessageType
					sdaAdapter.Fill(dsReturn, "qMessageType")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqMessageType.GetDataSet: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
		End Try

		Return dsReturn

	End Function
	''' <summary>
	''' Uses the same ID filter as GetDataSet with a sort added. The ORDER BY only matters when more
	''' than one row carries that ID.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intMessageTypeID As Integer) As clsDsqMessageType
		Dim dsReturn As clsDsqMessageType
		Dim strSQL As String

		Try
			' CheckOrderBy4 runs while this string is built, so invalid order text fails before
			' any command is created.
			strSQL = "SELECT " & _
				"[MessageTypeID], " & _
				"[Name] " & _
			"FROM [qMessageType] " & _
			"WHERE [MessageTypeID] = @MessageTypeID " & _
			"ORDER BY " & CheckOrderBy4(strOrderBy)

			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					dsReturn = New clsDsqMessageType
					sdaAdapter.Fill(dsReturn, "qMessageType")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqMessageType.GetDataSet: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
		End Try

		Return dsReturn

	End Function

	''' <summary>
	''' Runs the same query as GetDataSet(scConnection, intMessageTypeID) and likewise returns a
	''' whole dataset rather than one row. Only the method name in the error message differs.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intMessageTypeID As Integer) As clsDsqMessageType
		Dim dsReturn As clsDsqMessageType
		Dim strSQL As String

		Try
			strSQL = "SELECT " & _
				"[MessageTypeID], " & _
				"[Name] " & _
			"FROM [qMessageType] " & _
			"WHERE [MessageTypeID] = @MessageTypeID"

			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					dsReturn = New clsDsqMessageType
					sdaAdapter.Fill(dsReturn, "qMessageType")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqMessageType.GetRecord: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
		End Try

		Return dsReturn

	End Function
	''' <summary>
	''' Applies the equality filter from the parameters, as in the parameter overload of
	''' GetDataSetSort, with no sort. The result can hold any number of rows.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqMessageType
		Dim dsReturn As clsDsqMessageType
		Dim strSQL As String
		Dim spParam As SqlParameter
		Dim lstrWhere As New List(Of String)()

		Try
			strSQL = "SELECT " & _
				"[MessageTypeID], " & _
				"[Name] " & _
			"FROM [qMessageType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					dsReturn = New clsDsqMessageType
					sdaAdapter.Fill(dsReturn, "qMessageType")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqMessageType.GetRecord: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
		End Try

		Return dsReturn

	End Function
	''' <summary>
	''' Uses the LIKE-or-equals filter of GetDataSetLike and reports failures under the name
	''' GetRecord.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqMessageType
		Dim dsReturn As clsDsqMessageType
		Dim strSQL As String
		Dim spParam As SqlParameter
		Dim lstrWhere As New List(Of String)()

		Try
			strSQL = "SELECT " & _
				"[MessageTypeID], " & _
				"[Name] " & _
			"FROM [qMessageType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using scmCommand As New SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					dsReturn = New clsDsqMessageType
					sdaAdapter.Fill(dsReturn, "qMessageType")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqMessageType.GetRecord: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
		End Try

		Return dsReturn

	End Function

	''' <summary>
	''' With no filter, this reads all of qMessageType into a temporary typed table and returns its
	''' first row, or Nothing when it is empty. Without ORDER BY, the server decides which row comes
	''' first.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbqMessageType.clsDrqMessageType
		Dim drReturn As clsDbqMessageType.clsDrqMessageType = Nothing
		Dim strSQL As String

		Try
			strSQL = "SELECT " & _
				"[MessageTypeID], " & _
				"[Name] " & _
			"FROM [qMessageType]"

			' The command is enlisted in stTransaction, which SqlClient requires when the
			' connection has a pending local transaction. Nothing works when there is none.
			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					' The DirectCast below relies on this typed table producing clsDrqMessageType
					' rows.
					Using dtReturn As New clsDbqMessageType.clsDtqMessageType
						sdaAdapter.Fill(dtReturn)
						' An empty result leaves drReturn as Nothing, so callers must test for
						' Nothing.
						If dtReturn.Rows.Count > 0 Then
							drReturn = DirectCast(dtReturn.Rows(0), clsDrqMessageType)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqMessageType.GetDataRow: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
		End Try

		Return drReturn

	End Function
	''' <summary>
	''' Applies the equality filter from the parameters and keeps only the first matching row. With
	''' several matches and no ORDER BY, the server decides which one that is.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbqMessageType.clsDrqMessageType
		Dim drReturn As clsDbqMessageType.clsDrqMessageType = Nothing
		Dim strSQL As String
		Dim spParam As SqlParameter
		Dim lstrWhere As New List(Of String)()

		Try
			strSQL = "SELECT " & _
				"[MessageTypeID], " & _
				"[Name] " & _
			"FROM [qMessageType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Using dtReturn As New clsDbqMessageType.clsDtqMessageType
						sdaAdapter.Fill(dtReturn)
						If dtReturn.Rows.Count > 0 Then
							drReturn = DirectCast(dtReturn.Rows(0), clsDrqMessageType)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqMessageType.GetDataRow: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
		End Try

		Return drReturn

	End Function
	''' <summary>
	''' LIKE-or-equals variant of the row lookup. A String pattern such as "E%" can match many
	''' names, of which only the first returned is kept.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbqMessageType.clsDrqMessageType
		Dim drReturn As clsDbqMessageType.clsDrqMessageType = Nothing
		Dim strSQL As String
		Dim spParam As SqlParameter
		Dim lstrWhere As New List(Of String)()

		Try
			strSQL = "SELECT " & _
				"[MessageTypeID], " & _
				"[Name] " & _
			"FROM [qMessageType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Using dtReturn As New clsDbqMessageType.clsDtqMessageType
						sdaAdapter.Fill(dtReturn)
						If dtReturn.Rows.Count > 0 Then
							drReturn = DirectCast(dtReturn.Rows(0), clsDrqMessageType)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqMessageType.GetDataRow: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Looks a row up by MessageTypeID inside stTransaction and returns Nothing when no row has
	''' that ID.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intMessageTypeID As Integer) As clsDbqMessageType.clsDrqMessageType
		Dim drReturn As clsDbqMessageType.clsDrqMessageType = Nothing
		Dim strSQL As String

		Try
			strSQL = "SELECT " & _
				"[MessageTypeID], " & _
				"[Name] " & _
			"FROM [qMessageType] " & _
			"WHERE [MessageTypeID] = @MessageTypeID"

			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Using dtReturn As New clsDbqMessageType.clsDtqMessageType
						sdaAdapter.Fill(dtReturn)
						If dtReturn.Rows.Count > 0 Then
							drReturn = DirectCast(dtReturn.Rows(0), clsDrqMessageType)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqMessageType.GetDataRow: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Reads all of qMessageType into a new typed table within stTransaction. An empty result
	''' yields an empty table, never Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbqMessageType.clsDtqMessageType
		Dim dtReturn As clsDbqMessageType.clsDtqMessageType
		Dim strSQL As String

		Try
			strSQL = "SELECT " & _
				"[MessageTypeID], " & _
				"[Name] " & _
			"FROM [qMessageType]"

			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					dtReturn = New clsDbqMessageType.clsDtqMessageType
					' Fill without a table name loads straight into this typed table.
					sdaAdapter.Fill(dtReturn)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqMessageType.GetDataTable: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function
	''' <summary>
	''' Returns all rows sorted by the checked strOrderBy. With blank order text the rows still come
	''' back, in no chosen order.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbqMessageType.clsDtqMessageType
		Dim dtReturn As clsDbqMessageType.clsDtqMessageType
		Dim strSQL As String

		Try
			strSQL = "SELECT " & _
				"[MessageTypeID], " & _
				"[Name] " & _
			"FROM [qMessageType] " & _
			"ORDER BY " & CheckOrderBy4(strOrderBy)

			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					dtReturn = New clsDbqMessageType.clsDtqMessageType
					sdaAdapter.Fill(dtReturn)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqMessageType.GetDataTable: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function
	''' <summary>
	''' Returns an equality-filtered table within stTransaction. With no parameters it gives the
	''' same result as GetDataTable(scConnection, stTransaction).
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbqMessageType.clsDtqMessageType
		Dim dtReturn As clsDbqMessageType.clsDtqMessageType
		Dim strSQL As String
		Dim spParam As SqlParameter
		Dim lstrWhere As New List(Of String)()

		Try
			strSQL = "SELECT " & _
				"[MessageTypeID], " & _
				"[Name] " & _
			"FROM [qMessageType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					dtReturn = New clsDbqMessageType.clsDtqMessageType
					sdaAdapter.Fill(dtReturn)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqMessageType.GetDataTable: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbqMessageType.clsDtqMessageType
		Dim dtReturn As clsDbqMessageType.clsDtqMessageType
		Dim strSQL As String
		Dim spParam As SqlParameter
		Dim lstrWhere As New List(Of String)()

		Try
			strSQL = "SELECT " & _
				"[MessageTypeID], " & _
				"[Name] " & _
			"FROM [qMessageType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstrWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			' The sort text goes after the WHERE, which is complete by this point.
			strSQL &= " ORDER BY " & CheckOrderBy4(strOrderBy)

			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					dtReturn = New clsDbqMessageType.clsDtqMessageType
					sdaAdapter.Fill(dtReturn)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqMessageType.GetDataTable: Error retrieving data from table ""qMessageType"": " & ex.Message, ex)
		End Try

		' The table is not disposed here, so the caller owns it once it is returned.
		Return dtReturn

	End Function

#End Region
End Class
