' Reads rows of qQuoteItem into typed ADO.NET containers: a data set (clsDsqQuoteItem), a
' standalone table (clsDtqQuoteItem) or a single row (clsDrqQuoteItem). Every method builds the
' same nine-column SELECT and may add a WHERE clause. That clause comes either from one
' QuoteItemID or from caller SqlParameters whose names double as column names. Some methods also
' add an ORDER BY that CheckOrderBy6 must pass first, and each runs the statement through a
' SqlDataAdapter with a 30-second timeout. The Like variants compare string-valued parameters with
' LIKE and all others with =. Methods taking a SqlTransaction run their command inside it. Any
' failure other than a thread abort reaches the caller as an ApplicationException naming the
' table, with the original kept as InnerException.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbqQuoteItem

#Region " Fill Methods "

  'fills a data set with all records ordered and filtered by user
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                  ByVal scConnection As SqlConnection, _
                  ByVal ParamArray aspParams As SqlParameter()) _
                  As clsDsqQuoteItem

    ' Everything, including the '@' check and CheckOrderBy6, runs inside this Try. Their
    ' ApplicationExceptions are caught by the generic Catch below and wrapped once more, so
    ' callers see the outer message with the first one as InnerException.
    Try
      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim dsQuoteItem As clsDsqQuoteItem
      ' Collects one condition per parameter; they are later joined with AND.
      Dim lstParam As New List(Of String)

      ' The column list is fixed, so the filled table receives exactly these nine columns whatever
      ' filter or sort is applied.
      strSelect = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

      ' Each parameter becomes one condition, and its name without the '@' is used as the column
      ' name. A parameter must therefore be named exactly after a qQuoteItem column, e.g.
      ' "@QuoteID".
      For Each spParam In aspParams
        ' Checked before any SQL is built or sent; a name such as "QuoteID" without the '@' stops
        ' the whole call.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The runtime type of the value picks the operator. A String such as "Valve%" in
        ' @QuoteItemDescription yields "[QuoteItemDescription] LIKE @QuoteItemDescription", so
        ' wildcards must already be in the value. A string with no % or _ acts much like an
        ' equality test.
        If TypeOf (spParam.Value) Is String Then
          ' Trim strips '@' from both ends of the name, so "@QuoteID" gives the column [QuoteID]
          ' while the placeholder keeps the full name.
          lstParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          ' Numbers, dates, Nothing and DBNull.Value all land here. Under default ANSI_NULLS, a
          ' column compared with = to a null matches no rows, so this path cannot select rows
          ' where a column is NULL.
          lstParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' With no parameters no WHERE is added and every row is returned. Example: @QuoteID = 7 and
      ' @Notes = "%rush%" give WHERE [QuoteID] = @QuoteID AND [Notes] LIKE @Notes.
      If lstParam.Count > 0 Then strSelect &= " WHERE " & Join(lstParam.ToArray, " AND ")

      ' Must run before the next line, because strOrderBy goes into the SQL text verbatim rather
      ' than as a parameter. This check is the only thing standing between the caller's string and
      ' the statement.
      CheckOrderBy6(strOrderBy)
      ' The WHERE is already in place, so ORDER BY lands after it as SQL requires. A Nothing or
      ' blank sort leaves the query unsorted, and row order is then up to the server.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & strOrderBy

      ' Fill opens a closed connection and closes it again afterwards, and leaves an already open
      ' one open. This command carries no transaction, so SqlClient rejects it if the connection
      ' has a local transaction pending; the overloads taking a SqlTransaction cover that case.
      Using scmSelect As New SqlCommand(strSelect, scConnection)
        scmSelect.CommandTimeout = 30
        ' The caller's SqlParameter instances themselves go into the collection. ADO.NET lets a
        ' parameter belong to only one command's collection, so the same instances cannot then be
        ' added to another command.
        scmSelect.Parameters.AddRange(aspParams)
        Using sdaQuoteItems As New SqlDataAdapter(scmSelect)
          dsQuoteItem = New clsDsqQuoteItem
          ' Rows go into the data set's table named qQuoteItem, which Fill creates if the data set
          ' has no table by that name.
          sdaQuoteItems.Fill(dsQuoteItem, "qQuoteItem")
        End Using
      End Using
      Return dsQuoteItem
    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not turned into an ApplicationException.
      Throw
    Catch ex As Exception
      ' The original exception stays as InnerException, so SqlException details, for instance a
      ' timeout after 30 seconds, remain reachable there.
      Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
    End Try
  End Function 'GetDataSetLikeSort
  'fills a data set with record
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngQuoteItemID As Long) As clsDsqQuoteItem

    Try
      Dim strSelect As String
      Dim dsQuoteItem As clsDsqQuoteItem

      strSelect = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

      ' The ID is sent as a parameter rather than spliced into the text. An ID with no matching
      ' row gives an empty table, not an error.
      strSelect &= " WHERE [QuoteItemID] = @QuoteItemID"

      Using scmSelect As New SqlCommand(strSelect, scConnection)
        scmSelect.CommandTimeout = 30
        ' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
        scmSelect.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)
        Using sdaQuoteItems As New SqlDataAdapter(scmSelect)
          dsQuoteItem = New clsDsqQuoteItem
          sdaQuoteItems.Fill(dsQuoteItem, "qQuoteItem")
        End Using
      End Using
      Return dsQuoteItem
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
    End Try
  End Function 'GetDataSet
  'fills a data set with the record, ordered by the given columns
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                  ByVal scConnection As SqlConnection, _
                  ByVal lngQuoteItemID As Long) As clsDsqQuoteItem

    Try
      Dim strSelect As String
      Dim dsQuoteItem As clsDsqQuoteItem

      strSelect = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

      ' The single-ID filter comes before the sort, so the ORDER BY only arranges rows carrying
      ' that QuoteItemID.
      strSelect &= " WHERE [QuoteItemID] = @QuoteItemID"

      ' An invalid sort throws here, before any round trip to the server, and is wrapped by the
      ' Catch below.
      CheckOrderBy6(strOrderBy)
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & strOrderBy

      Using scmSelect As New SqlCommand(strSelect, scConnection)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)
        Using sdaQuoteItems As New SqlDataAdapter(scmSelect)
          dsQuoteItem = New clsDsqQuoteItem
          sdaQuoteItems.Fill(dsQuoteItem, "qQuoteItem")
        End Using
      End Using
      Return dsQuoteItem
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
    End Try
  End Function 'GetDataSetSort

#End Region

#Region " Table Methods "

  'used 2.025.17
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngQuoteItemID As Long) As clsDsqQuoteItem

    Try
      Dim strSelect As String
      Dim dsQuoteItem As clsDsqQuoteItem

      ' Same statement and parameter as GetDataSet; only the prefix of the error message differs.
      strSelect = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

      strSelect &= " WHERE [QuoteItemID] = @QuoteItemID"

      Using scmSelect As New SqlCommand(strSelect, scConnection)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)
        Using sdaQuoteItem As New SqlDataAdapter(scmSelect)
          dsQuoteItem = New clsDsqQuoteItem
          sdaQuoteItem.Fill(dsQuoteItem, "qQuoteItem")
        End Using
      End Using
      ' The data set is new on each call, so callers never share one between calls.
      Return dsQuoteItem
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteItem.GetRecord: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
    End Try
  End Function 'GetRecord
  'used 2.025.17
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsqQuoteItem

    Try
      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim dsQuoteItem As clsDsqQuoteItem
      Dim lstParam As New List(Of String)

      strSelect = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

      ' Every condition is an equality test whatever the value type, so a string is matched
      ' exactly rather than as a pattern, and a '%' in it is literal.
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' No parameters means no WHERE, and the whole table is returned.
      If lstParam.Count > 0 Then strSelect &= " WHERE " & Join(lstParam.ToArray, " AND ")

      Using scmSelect As New SqlCommand(strSelect, scConnection)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddRange(aspParams)
        Using sdaQuoteItem As New SqlDataAdapter(scmSelect)
          dsQuoteItem = New clsDsqQuoteItem
          sdaQuoteItem.Fill(dsQuoteItem, "qQuoteItem")
        End Using
      End Using
      Return dsQuoteItem
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteItem.GetRecord: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
    End Try
  End Function 'GetRecord
  'used 2.025.17
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsqQuoteItem

    Try
      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim dsQuoteItem As clsDsqQuoteItem
      Dim lstParam As New List(Of String)

      strSelect = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Same String-versus-other split as GetDataSetLikeSort, but with no sort option, so the
        ' order of the returned rows is unspecified.
        If TypeOf (spParam.Value) Is String Then
          lstParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstParam.Count > 0 Then strSelect &= " WHERE " & Join(lstParam.ToArray, " AND ")

      Using scmSelect As New SqlCommand(strSelect, scConnection)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddRange(aspParams)
        Using sdaQuoteItem As New SqlDataAdapter(scmSelect)
          dsQuoteItem = New clsDsqQuoteItem
          sdaQuoteItem.Fill(dsQuoteItem, "qQuoteItem")
        End Using
      End Using
      Return dsQuoteItem
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteItem.GetRecord: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
    End Try
  End Function 'GetRecordLike
  'used in 2.025.17
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrqQuoteItem

    ' Starts as Nothing, so an empty result returns Nothing, while errors throw instead.
    Dim drQuoteItem As clsDrqQuoteItem = Nothing

    Try
      Dim strSelect As String

      ' No WHERE and no ORDER BY: every row is read into memory and only the first is kept. SQL
      ' does not define which row comes first.
      strSelect = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

      ' Passing the transaction lets the read see rows written earlier in that same transaction.
      ' stTransaction may be Nothing when the connection has none pending.
      Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        Using sdaQuoteItem As New SqlDataAdapter(scmSelect)
          Using dtQuoteItem As New clsDtqQuoteItem
            sdaQuoteItem.Fill(dtQuoteItem)
            ' Rows(0) is the first row Fill added. The CType succeeds only if the table's rows are
            ' clsDrqQuoteItem instances; otherwise the InvalidCastException is wrapped by the
            ' Catch.
            If dtQuoteItem.Rows.Count > 0 Then
              drQuoteItem = CType(dtQuoteItem.Rows(0), clsDrqQuoteItem)
            End If
          End Using
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteItem.GetDataRow: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
    End Try
    ' Returned after the Try so the Nothing default covers the empty case.
    Return drQuoteItem
  End Function 'GetDataRow
  'used 2.025.17
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams As SqlParameter()) As clsDrqQuoteItem

    Dim drQuoteItem As clsDrqQuoteItem = Nothing

    Try
      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim lstParam As New List(Of String)

      strSelect = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

      ' Equality only, as in GetRecord. When several rows match, only the first one the server
      ' sends back is kept.
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' With no parameters, this behaves like the parameterless GetDataRow.
      If lstParam.Count > 0 Then strSelect &= " WHERE " & Join(lstParam.ToArray, " AND ")

      Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddRange(aspParams)
        Using sdaQuoteItem As New SqlDataAdapter(scmSelect)
          Using dtQuoteItem As New clsDtqQuoteItem
            sdaQuoteItem.Fill(dtQuoteItem)
            If dtQuoteItem.Rows.Count > 0 Then
              drQuoteItem = CType(dtQuoteItem.Rows(0), clsDrqQuoteItem)
            End If
          End Using
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteItem.GetDataRow: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
    End Try
    Return drQuoteItem
  End Function 'GetDataRow
  'used 2.025.17
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams As SqlParameter()) As clsDrqQuoteItem

    Dim drQuoteItem As clsDrqQuoteItem = Nothing

    Try
      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim lstParam As New List(Of String)

      strSelect = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' A pattern such as "%bolt%" can match many rows. Only the first is returned, and without
        ' ORDER BY which one that is is not fixed.
        If TypeOf (spParam.Value) Is String Then
          lstParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstParam.Count > 0 Then strSelect &= " WHERE " & Join(lstParam.ToArray, " AND ")

      Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddRange(aspParams)
        Using sdaQuoteItem As New SqlDataAdapter(scmSelect)
          Using dtQuoteItem As New clsDtqQuoteItem
            sdaQuoteItem.Fill(dtQuoteItem)
            If dtQuoteItem.Rows.Count > 0 Then
              drQuoteItem = CType(dtQuoteItem.Rows(0), clsDrqQuoteItem)
            End If
          End Using
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteItem.GetDataRow: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
    End Try
    Return drQuoteItem
  End Function 'GetDataRowLike
  'used 2.025.17
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteItemID As Long) As clsDrqQuoteItem
    Dim drQuoteItem As clsDrqQuoteItem = Nothing

    Try
      Dim strSelect As String

      strSelect = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

      ' Filtering by the single ID means the row returned is the one with that QuoteItemID, or
      ' Nothing if none exists.
      strSelect &= " WHERE [QuoteItemID] = @QuoteItemID"

      Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)
        Using sdaQuoteItem As New SqlDataAdapter(scmSelect)
          Using dtQuoteItem As New clsDtqQuoteItem
            sdaQuoteItem.Fill(dtQuoteItem)
            If dtQuoteItem.Rows.Count > 0 Then
              drQuoteItem = CType(dtQuoteItem.Rows(0), clsDrqQuoteItem)
            End If
          End Using
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteItem.GetDataRow: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
    End Try
    Return drQuoteItem
  End Function 'GetDataRow
  'used 2.025.17
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtqQuoteItem

    Dim dtQuoteItem As clsDtqQuoteItem

    Try
      Dim strSelect As String

      ' No filter: all qQuoteItem rows are loaded into a new standalone table returned to the
      ' caller.
      strSelect = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

      Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        Using sdaQuoteItem As New SqlDataAdapter(scmSelect)
          dtQuoteItem = New clsDtqQuoteItem
          ' Fill succeeds on zero rows, so the returned table can be empty but is not Nothing.
          sdaQuoteItem.Fill(dtQuoteItem)
        End Using
      End Using
      Return dtQuoteItem
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
    End Try
  End Function 'GetDataTable
  'used 2.025.17
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                 ByVal stTransaction As SqlTransaction) As clsDtqQuoteItem
    Dim dtQuoteItem As clsDtqQuoteItem

    Try
      Dim strSelect As String

      strSelect = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

      ' The guard runs before the sort text is appended; an empty or Nothing sort returns rows in
      ' server order.
      CheckOrderBy6(strOrderBy)
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & strOrderBy

      Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        Using sdaQuoteItem As New SqlDataAdapter(scmSelect)
          dtQuoteItem = New clsDtqQuoteItem
          sdaQuoteItem.Fill(dtQuoteItem)
        End Using
      End Using
      Return dtQuoteItem
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
    End Try
  End Function 'GetDataTableSort
  'used 2.025.17
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams As SqlParameter()) As clsDtqQuoteItem

    Dim dtQuoteItem As clsDtqQuoteItem

    Try
      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim lstParam As New List(Of String)

      strSelect = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' String values are compared with = here too, so a pattern in the value does not act as a
        ' wildcard.
        lstParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If lstParam.Count > 0 Then strSelect &= " WHERE " & Join(lstParam.ToArray, " AND ")

      Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddRange(aspParams)
        Using sdaQuoteItem As New SqlDataAdapter(scmSelect)
          dtQuoteItem = New clsDtqQuoteItem
          sdaQuoteItem.Fill(dtQuoteItem)
        End Using
      End Using
      Return dtQuoteItem
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
    End Try
  End Function 'GetDataTable
  'used 2.025.17
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams As SqlParameter()) As clsDtqQuoteItem

    Dim dtQuoteItem As clsDtqQuoteItem

    Try
      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim lstParam As New List(Of String)

      strSelect = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If lstParam.Count > 0 Then strSelect &= " WHERE " & Join(lstParam.ToArray, " AND ")
      ' The filter was appended first because WHERE must precede ORDER BY. For example, @QuoteID =
      ' 7 with "QuoteItemDescription DESC" gives ...WHERE [QuoteID] = @QuoteID ORDER BY
      ' QuoteItemDescription DESC.
      CheckOrderBy6(strOrderBy)
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & strOrderBy

      Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddRange(aspParams)
        Using sdaQuoteItem As New SqlDataAdapter(scmSelect)
          dtQuoteItem = New clsDtqQuoteItem
          sdaQuoteItem.Fill(dtQuoteItem)
        End Using
      End Using
      Return dtQuoteItem
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
    End Try
  End Function 'GetDataTableSort
  'used 2.025.17
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams As SqlParameter()) As clsDtqQuoteItem

    Dim dtQuoteItem As clsDtqQuoteItem

    Try
      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim lstParam As New List(Of String)

      strSelect = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' For example, @QuoteItemDescription = "A%" together with @QuoteID = 7 returns the items
        ' of quote 7 whose description starts with A.
        If TypeOf (spParam.Value) Is String Then
          lstParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstParam.Count > 0 Then strSelect &= " WHERE " & Join(lstParam.ToArray, " AND ")

      Using scmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30
        scmSelect.Parameters.AddRange(aspParams)
        Using sdaQuoteItem As New SqlDataAdapter(scmSelect)
          dtQuoteItem = New clsDtqQuoteItem
          sdaQuoteItem.Fill(dtQuoteItem)
        End Using
      End Using
      Return dtQuoteItem
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
    End Try
  End Function 'GetDataTableLike

  'allows only column names, brackets, commas, dots and ASC/DESC in a sort clause
  Private Shared Sub CheckOrderBy6(ByVal strOrderBy As String)
    ' Only a comma-separated list of column names, plain or in brackets and optionally dotted,
    ' each optionally followed by ASC or DESC, passes, so a sort like
    ' "[QuoteSectionID], QuoteItemDescription DESC" is accepted, while other words, quotes,
    ' semicolons, dashes and parentheses are rejected. Nothing and a blank string also pass, and
    ' the callers then leave out ORDER BY.
    If strOrderBy IsNot Nothing AndAlso Not SQLHelper.IsColumnList(strOrderBy) Then
      ' Thrown inside each caller's Try, so callers receive it wrapped in their own
      ' ApplicationException. Nothing skips the check entirely, while any other string, blank
      ' included, is judged by SQLHelper.IsColumnList alone.
      Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
    End If
  End Sub 'CheckOrderBy

#End Region

End Class 'clsDbqQuoteItem
