Option Strict On
Option Explicit On
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports System.Math

''' -----------------------------------------------------------------------------
''' Project	 : Cyrofen.Quote.Manager
''' Class	 : clsDbqTradingNames
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' The query base object for table "qTradingNames".
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Partial Friend NotInheritable Class clsDbqTradingNames

#Region "Methods (16) "


#Region "Queries Referencing Single Table (16) "

#Region "SELECT (16) "

#Region "GetRecord (2 Methods) "

	''' <summary>
	''' Returns the view's rows inside a typed dataset, filtered by exact match on each parameter.
	''' There is no transaction argument, so this cannot run on a connection with a pending local
	''' transaction, because SqlCommand rejects that.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsqTradingNames

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			' Initialize the SQL with the default.
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			For Each spParam In aspParams
				' The leading "@" is checked first because the same name is written into the SQL
				' text as the placeholder. Without it, the WHERE clause would not refer to the
				' parameter.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Each parameter name doubles as the column name, so "@CompanyID" becomes
				' "[CompanyID] = @CompanyID". A name that is not a column of qTradingNames fails
				' on the server and surfaces as the ApplicationException below.
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' If any filters exist, add them to the SQL string.
			If lstWhere.Count > 0 Then
				' Filters combine with AND, so every parameter must match. With no parameters the
				' WHERE is left off and every row of the view is returned.
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Execute the query and return the data.
			Using cmdSQL As New SqlCommand(strSQL, scConnection)
				' The timeout is in seconds. A query still running after 30 seconds raises a
				' timeout, which is wrapped below like any other error.
				cmdSQL.CommandTimeout = 30
				' The names attached here must match, one for one, the placeholders written into
				' the SQL text above.
				cmdSQL.Parameters.AddRange(aspParams)
				Using adpData As New SqlDataAdapter(cmdSQL)
					Dim dsTradingNames As New clsDsqTradingNames
					' The table name selects which table of the dataset receives the rows. Fill
					' adds a new table if none of that name exists, which would leave the typed
					' table empty.
					adpData.Fill(dsTradingNames, "qTradingNames")
					GetRecord = dsTradingNames
				End Using
			End Using
		Catch thrAbort As System.Threading.ThreadAbortException
			' The abort is rethrown unwrapped so the handler below does not turn it into an
			' ApplicationException.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, and its message is also copied
			' into the new text.
			Throw New ApplicationException("clsDbqTradingNames.GetRecord: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Works like GetRecord, but string-valued parameters match with LIKE and all other values with
	''' =.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsqTradingNames

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			' Initialize the SQL with the default.
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					' Only String values get LIKE, so the caller supplies any % or _ wildcards.
					' For example, @TradingNameDescription = "North%" with @CompanyID = 12 gives
					' "[TradingNameDescription] LIKE @TradingNameDescription AND [CompanyID] =
					' @CompanyID". A string with no wildcards acts much like an exact match.
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' DBNull.Value and Nothing are not String, so they land here, and "= NULL"
					' matches no row under the default ANSI_NULLS setting.
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' If any filters exist, add them to the SQL string.
			If lstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Execute the query and return the data.
			Using cmdSQL As New SqlCommand(strSQL, scConnection)
				cmdSQL.CommandTimeout = 30
				cmdSQL.Parameters.AddRange(aspParams)
				Using adpData As New SqlDataAdapter(cmdSQL)
					Dim dsTradingNames As New clsDsqTradingNames
					adpData.Fill(dsTradingNames, "qTradingNames")
					GetRecordLike = dsTradingNames
				End Using
			End Using
		Catch thrAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqTradingNames.GetRecord: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try

	End Function

#End Region ' GetRecord (2 Methods)

#Region "GetDataRow (4 Methods) "

	''' <summary>
	''' Returns a qTradingNamesRow object filled with the data retrieved from the table "qTradingNames".
	''' </summary>
	''' <returns></returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrqTradingNames

		' Stays Nothing when no row comes back. With no WHERE or ORDER BY, the row kept is
		' whichever the server returns first from the whole view.
		GetDataRow = Nothing
		Try
			Dim strSQL As String

			' Initialize the SQL with the default.
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			' Execute the query and return the data.
			Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSQL.CommandTimeout = 30
				Using adpData As New SqlDataAdapter(cmdSQL)
					Using tblTradingNames As New clsDtqTradingNames
						' Fill opens the connection if it is closed and closes it again
						' afterwards. A connection that is already open is left open.
						adpData.Fill(tblTradingNames)

						' Set the function return value.
						If tblTradingNames.Rows.Count > 0 Then GetDataRow = CType(tblTradingNames.Rows(0), clsDrqTradingNames)
					End Using
				End Using
			End Using
		Catch thrAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqTradingNames.GetDataRow: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns a qTradingNamesRow object filled with the data retrieved from the table "qTradingNames".
	''' </summary>
	''' <returns></returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDrqTradingNames

		' Stays Nothing when no row matches. When several match, only the first returned is kept,
		' and with no ORDER BY that choice is not fixed.
		GetDataRow = Nothing
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			' Initialize the SQL with the default.
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' If any filters exist, add them to the SQL string.
			If lstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Execute the query and return the data.
			Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSQL.CommandTimeout = 30
				cmdSQL.Parameters.AddRange(aspParams)
				Using adpData As New SqlDataAdapter(cmdSQL)
					Using tblTradingNames As New clsDtqTradingNames
						adpData.Fill(tblTradingNames)

						' Set the function return value.
						If tblTradingNames.Rows.Count > 0 Then GetDataRow = CType(tblTradingNames.Rows(0), clsDrqTradingNames)
					End Using
				End Using
			End Using
		Catch thrAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqTradingNames.GetDataRow: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns a qTradingNamesRow object filled with the data retrieved from the table "qTradingNames".
	''' </summary>
	''' <returns></returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDrqTradingNames

		' Stays Nothing when no row matches. String parameters match with LIKE, so a broad pattern
		' can match many rows, of which only the first returned is kept.
		GetDataRowLike = Nothing
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			' Initialize the SQL with the default.
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' If any filters exist, add them to the SQL string.
			If lstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Execute the query and return the data.
			Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSQL.CommandTimeout = 30
				cmdSQL.Parameters.AddRange(aspParams)
				Using adpData As New SqlDataAdapter(cmdSQL)
					Using tblTradingNames As New clsDtqTradingNames
						adpData.Fill(tblTradingNames)

						' Set the function return value.
						If tblTradingNames.Rows.Count > 0 Then GetDataRowLike = CType(tblTradingNames.Rows(0), clsDrqTradingNames)
					End Using
				End Using
			End Using
		Catch thrAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqTradingNames.GetDataRow: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns a qTradingNamesRow object filled with the data retrieved from the table "qTradingNames".
	''' </summary>
	''' <returns></returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngTradingNameID As Long) As clsDrqTradingNames

		' Stays Nothing when no row has this ID.
		GetDataRow = Nothing
		Try
			Dim strSQL As String

			' Initialize the SQL with the default.
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID"

			' Execute the query and return the data.
			Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSQL.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Long, so the value is sent as bigint.
				cmdSQL.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)
				Using adpData As New SqlDataAdapter(cmdSQL)
					Using tblTradingNames As New clsDtqTradingNames
						adpData.Fill(tblTradingNames)

						' Set the function return value.
						If tblTradingNames.Rows.Count > 0 Then GetDataRow = CType(tblTradingNames.Rows(0), clsDrqTradingNames)
					End Using
				End Using
			End Using
		Catch thrAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqTradingNames.GetDataRow: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try

	End Function

#End Region ' GetDataRow (4 Methods)

#Region "GetDataTable (8 Methods) "

	''' <summary>
	''' Returns a qTradingNamesDataTable object filled with the data retrieved from the table "qTradingNames".
	''' </summary>
	''' <returns></returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtqTradingNames

		' Returns every row of the view, in no set order.
		GetDataTable = Nothing
		Try
			Dim strSQL As String

			' Initialize the SQL with the default.
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			' Execute the query and return the data.
			Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSQL.CommandTimeout = 30
				Using adpData As New SqlDataAdapter(cmdSQL)
					' If Fill fails, the exception reaches the caller, so a part-filled table is
					' never returned.
					GetDataTable = New clsDtqTradingNames
					adpData.Fill(GetDataTable)
				End Using
			End Using
		Catch thrAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqTradingNames.GetDataTable: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns a qTradingNamesDataTable object filled with the data retrieved from the table "qTradingNames".
	''' </summary>
	''' <returns></returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtqTradingNames

		GetDataTableSort = Nothing
		Try
			Dim strSQL As String

			' Initialize the SQL with the default.
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			' Execute the query and return the data.
			Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSQL.CommandTimeout = 30
				Using adpData As New SqlDataAdapter(cmdSQL)
					GetDataTableSort = New clsDtqTradingNames
					adpData.Fill(GetDataTableSort)
				End Using
			End Using
		Catch thrAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqTradingNames.GetDataTable: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns a qTradingNamesDataTable object filled with the data retrieved from the table "qTradingNames".
	''' </summary>
	''' <returns></returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtqTradingNames

		' Parameters give exact-match filters joined with AND. An empty ParamArray returns every
		' row.
		GetDataTable = Nothing
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			' Initialize the SQL with the default.
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' If any filters exist, add them to the SQL string.
			If lstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Execute the query and return the data.
			Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSQL.CommandTimeout = 30
				cmdSQL.Parameters.AddRange(aspParams)
				Using adpData As New SqlDataAdapter(cmdSQL)
					GetDataTable = New clsDtqTradingNames
					adpData.Fill(GetDataTable)
				End Using
			End Using
		Catch thrAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqTradingNames.GetDataTable: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns a qTradingNamesDataTable object filled with the data retrieved from the table "qTradingNames".
	''' </summary>
	''' <returns></returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtqTradingNames

		' Rows are filtered exactly as in GetDataTable with parameters, then sorted by strOrderBy
		' under the same rules as GetDataTableSort.
		GetDataTableSort = Nothing
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			' Initialize the SQL with the default.
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' If any filters exist, add them to the SQL string.
			If lstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Add the sort order to the SQL string.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

			' Execute the query and return the data.
			Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSQL.CommandTimeout = 30
				cmdSQL.Parameters.AddRange(aspParams)
				Using adpData As New SqlDataAdapter(cmdSQL)
					GetDataTableSort = New clsDtqTradingNames
					adpData.Fill(GetDataTableSort)
				End Using
			End Using
		Catch thrAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqTradingNames.GetDataTable: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns a qTradingNamesDataTable object filled with the data retrieved from the table "qTradingNames".
	''' </summary>
	''' <returns></returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtqTradingNames

		' String parameters match with LIKE and others with =, as in GetRecordLike.
		GetDataTableLike = Nothing
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			' Initialize the SQL with the default.
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' If any filters exist, add them to the SQL string.
			If lstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Execute the query and return the data.
			Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSQL.CommandTimeout = 30
				cmdSQL.Parameters.AddRange(aspParams)
				Using adpData As New SqlDataAdapter(cmdSQL)
					GetDataTableLike = New clsDtqTradingNames
					adpData.Fill(GetDataTableLike)
				End Using
			End Using
		Catch thrAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqTradingNames.GetDataTable: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns a qTradingNamesDataTable object filled with the data retrieved from the table "qTradingNames".
	''' </summary>
	''' <returns></returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtqTradingNames

		' Uses LIKE filtering as in GetDataTableLike, then sorts by strOrderBy.
		GetDataTableLikeSort = Nothing
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			' Initialize the SQL with the default.
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' If any filters exist, add them to the SQL string.
			If lstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Add the sort order to the SQL string.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

			' Execute the query and return the data.
			Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSQL.CommandTimeout = 30
				cmdSQL.Parameters.AddRange(aspParams)
				Using adpData As New SqlDataAdapter(cmdSQL)
					GetDataTableLikeSort = New clsDtqTradingNames
					adpData.Fill(GetDataTableLikeSort)
				End Using
			End Using
		Catch thrAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqTradingNames.GetDataTable: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	'''	Returns a qTradingNamesDataTable object filled with the data retrieved from the table "qTradingNames".
	''' </summary>
	''' <returns></returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngTradingNameID As Long) As clsDtqTradingNames

		GetDataTable = Nothing
		Try
			Dim strSQL As String

			' Initialize the SQL with the default.
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID"

			' Execute the query and return the data.
			Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSQL.CommandTimeout = 30
				cmdSQL.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)
				Using adpData As New SqlDataAdapter(cmdSQL)
					GetDataTable = New clsDtqTradingNames
					adpData.Fill(GetDataTable)
				End Using
			End Using
		Catch thrAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqTradingNames.GetDataTable: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	'''	Returns a qTradingNamesDataTable object filled with the data retrieved from the table "qTradingNames".
	''' </summary>
	''' <returns></returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngTradingNameID As Long) As clsDtqTradingNames

		GetDataTableSort = Nothing
		Try
			Dim strSQL As String

			' Initialize the SQL with the default.
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			' Execute the query and return the data.
			Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSQL.CommandTimeout = 30
				cmdSQL.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)
				Using adpData As New SqlDataAdapter(cmdSQL)
					GetDataTableSort = New clsDtqTradingNames
					adpData.Fill(GetDataTableSort)
				End Using
			End Using
		Catch thrAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqTradingNames.GetDataTable: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try

	End Function

#End Region ' GetDataTable (8 Methods)

#Region "GetDataSet (2 Methods) "

	''' <summary>
	''' Returns a qTradingNames dataset filled with the data retrieved from the table "qTradingNames".
	''' </summary>
	''' <returns></returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsqTradingNames

		' Returns every row of the view in the dataset's qTradingNames table.
		Try
			Dim strSQL As String

			' Initialize the SQL with the default.
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

			' Execute the query and return the data.
			Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSQL.CommandTimeout = 30
				Using adpData As New SqlDataAdapter(cmdSQL)
					Dim dsTradingNames As New clsDsqTradingNames
					' The same table name as in GetRecord, so the rows land in the typed table.
					adpData.Fill(dsTradingNames, "qTradingNames")
					GetDataSet = dsTradingNames
				End Using
			End Using
		Catch thrAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqTradingNames.GetDataSet: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns a qTradingNames dataset filled with the data retrieved from the table "qTradingNames".
	''' </summary>
	''' <returns></returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsqTradingNames

		' The sorted form of GetDataSet. strOrderBy follows the same rules as in GetDataTableSort.
		Try
			Dim strSQL As String

			' Initialize the SQL with the default.
			strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			' Execute the query and return the data.
			Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSQL.CommandTimeout = 30
				Using adpData As New SqlDataAdapter(cmdSQL)
					Dim dsTradingNames As New clsDsqTradingNames
					adpData.Fill(dsTradingNames, "qTradingNames")
					GetDataSetSort = dsTradingNames
				End Using
			End Using
		Catch thrAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqTradingNames.GetDataSet: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)
		End Try

	End Function

#End Region ' GetDataSet (2 Methods)

#End Region ' SELECT (16 Methods)

#End Region ' Queries Referencing Single Table (16 Methods)

#End Region ' Methods (16) 

End Class
