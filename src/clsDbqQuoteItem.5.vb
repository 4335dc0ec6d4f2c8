' Reads rows of the qQuoteItem table into a typed clsDtqQuoteItem table, a clsDsqQuoteItem set or
' a single clsDrqQuoteItem row, always selecting the same nine columns. Filtered variants turn
' each SqlParameter into a WHERE term whose column is the parameter name without its '@', and join
' the terms with AND. The Like variants use LIKE for string values and = for everything else.
' Sorted variants run the caller's ORDER BY text through ValidateOrderByClause before appending
' it, because that text is concatenated into the SQL rather than passed as a parameter. Each
' method wraps any failure other than a thread abort in an ApplicationException that keeps the
' original as InnerException.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqQuoteItem

    ''' <summary>
    ''' Guards every sorted query in this class by throwing unless the whole ORDER BY text is a
    ''' comma-separated list of optionally qualified column names, each with an optional direction,
    ''' so no other SQL can ride along with it.
    ''' </summary>
    Private Shared Sub ValidateOrderByClause(ByVal strOrderBy As String)
        ' An identifier is either a bracketed name of letters, digits, underscores and spaces,
        ' such as [Quote Item], or a bare name starting with a letter or underscore, such as
        ' QuoteItemPrice.
        Dim strIdent As String = "(?:\[[A-Za-z0-9_ ]+\]|[A-Za-z_][A-Za-z0-9_]*)"
        ' One sort item allows at most one dot qualifier and an optional ASC or DESC after
        ' whitespace, so qQuoteItem.Notes DESC passes but a.b.c does not.
        Dim strItem As String = strIdent & "(?:\." & strIdent & ")?(?:\s+(?:ASC|DESC))?"
        ' Anchored at both ends, so the entire string must match. For example, "QuoteItemPrice
        ' DESC, [Notes]" passes, but "QuoteItemPrice; DELETE" fails at the semicolon and
        ' "QuoteItemPrice --" fails at the dash.
        Dim strPattern As String = "^\s*" & strItem & "(?:\s*,\s*" & strItem & ")*\s*$"

        ' Nothing is rejected before matching. An empty or blank string also fails because the
        ' pattern needs at least one identifier. IgnoreCase lets "desc" and "Asc" match the
        ' direction keywords.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, strPattern, RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub

    ''' <summary>
    ''' Returns the first row whose columns match every supplied parameter, using LIKE for string
    ''' values so the caller can put % or _ wildcards in the value. Returns Nothing when no row
    ''' matches.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrqQuoteItem
        Dim drqReturn As clsDrqQuoteItem = Nothing

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listParams As New List(Of String)

            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

            For Each spParam In aspParams
                ' The name is used both as the placeholder in the SQL and, without its '@', as the
                ' column name, so a missing '@' would leave the placeholder unbound. The resulting
                ' ApplicationException is itself wrapped by the catch below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only values whose runtime type is String get LIKE. Numbers, dates, Nothing and
                ' DBNull fall to the equality branch.
                If TypeOf spParam.Value Is String Then
                    ' Trim strips '@' from both ends of the name, so a parameter
                    ' @QuoteItemDescription with value "%bolt%" yields [QuoteItemDescription] LIKE
                    ' @QuoteItemDescription. The parameter name must therefore equal a real column
                    ' name.
                    listParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    listParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Called with no parameters, the ParamArray is an empty array, no WHERE is added, and
            ' the first row of the whole table is returned.
            If listParams.Count > 0 Then
                ' Example: @QuoteID = 5 (a Long) and @Notes = "%urgent%" produce WHERE [QuoteID] =
                ' @QuoteID AND [Notes] LIKE @Notes.
                strSQL &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                ' The same SqlParameter objects the caller passed are attached here. A parameter
                ' that already belongs to another command's collection is rejected by ADO.NET with
                ' an ArgumentException.
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    Using dtqTemp As New clsDtqQuoteItem
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards. A connection that is already open is left open for the
                        ' caller.
                        sdaSelect.Fill(dtqTemp)

                        If dtqTemp.Rows.Count > 0 Then
                            ' Only the first row is kept. With no ORDER BY, which row comes first
                            ' among several matches is up to the server. The cast relies on the
                            ' typed table producing clsDrqQuoteItem rows.
                            drqReturn = CType(dtqTemp.Rows(0), clsDrqQuoteItem)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown first and unchanged so a thread abort is not turned into an
            ' ApplicationException by the general handler below.
            Throw
        Catch ex As Exception
            ' Every other failure, including the '@' check, connection errors and SQL errors,
            ' surfaces as an ApplicationException with the provider message appended and the
            ' original kept as InnerException.
            Throw New ApplicationException("clsDbqQuoteItem.GetDataRow: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        ' Stays Nothing when the query returned no rows, so callers must test for Nothing before
        ' using the result.
        Return drqReturn
    End Function

    ''' <summary>
    ''' Looks up a single row by its QuoteItemID value and returns Nothing when no row has that
    ''' value.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngQuoteItemID As Long) As clsDrqQuoteItem
        Dim drqReturn As clsDrqQuoteItem = Nothing

        Try
            Dim strSQL As String

            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID"

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, which maps to BigInt.
                scmdSelect.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)

                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    Using dtqTemp As New clsDtqQuoteItem
                        sdaSelect.Fill(dtqTemp)

                        If dtqTemp.Rows.Count > 0 Then
                            ' If the ID is not unique in the table, only the first returned row is
                            ' kept.
                            drqReturn = CType(dtqTemp.Rows(0), clsDrqQuoteItem)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataRow: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return drqReturn
    End Function


    ''' <summary>
    ''' Loads every row of the table, unfiltered and in server order, into a new typed table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtqQuoteItem
        Dim dtqReturn As clsDtqQuoteItem

        Try
            Dim strSQL As String

            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30

                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    dtqReturn = New clsDtqQuoteItem
                    ' The table is created inside the adapter's Using, so a failure during Fill
                    ' leaves nothing to return and the wrapped exception propagates instead.
                    sdaSelect.Fill(dtqReturn)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dtqReturn
    End Function

    ''' <summary>
    ''' Same unfiltered load as GetDataTable but ordered by caller-supplied text, such as
    ''' "QuoteItemPrice DESC".
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtqQuoteItem
        Dim dtqReturn As clsDtqQuoteItem

        Try
            Dim strSQL As String

            ' Validation runs inside the Try, so a rejected clause reaches the caller as a wrapped
            ' ApplicationException, not the bare one.
            ValidateOrderByClause(strOrderBy)
            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] ORDER BY " & strOrderBy

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30

                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    dtqReturn = New clsDtqQuoteItem
                    sdaSelect.Fill(dtqReturn)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dtqReturn
    End Function

    ''' <summary>
    ''' Filters with exact equality on every parameter; strings are never matched with LIKE here.
    ''' Overload resolution picks the Long overload further down when a Long is passed instead of
    ''' SqlParameters.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuoteItem
        Dim dtqReturn As clsDtqQuoteItem

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listParams As New List(Of String)

            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Because strings use = here, a % or _ in the value is compared literally, unlike
                ' the Like variants.
                listParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If listParams.Count > 0 Then
                ' Terms are ANDed, so each added parameter can only narrow the result.
                strSQL &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    dtqReturn = New clsDtqQuoteItem
                    sdaSelect.Fill(dtqReturn)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dtqReturn
    End Function

    ''' <summary>
    ''' Combines the equality filter with a validated ORDER BY. With no parameters it behaves like
    ''' the sorted whole-table load.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuoteItem
        Dim dtqReturn As clsDtqQuoteItem

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listParams As New List(Of String)

            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                listParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If listParams.Count > 0 Then
                strSQL &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If
            ' The ORDER BY is appended after the WHERE clause because SQL requires it to come
            ' last. Validation happens only after every parameter name has passed its '@' check.
            ValidateOrderByClause(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    dtqReturn = New clsDtqQuoteItem
                    sdaSelect.Fill(dtqReturn)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dtqReturn
    End Function

    ''' <summary>
    ''' Returns all matching rows as a table, using LIKE for string values and = for others, the
    ''' same way GetDataRowLike builds its filter.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuoteItem
        Dim dtqReturn As clsDtqQuoteItem

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listParams As New List(Of String)

            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' For example, a String "Q-%" on @QuoteItemDescription matches descriptions
                ' starting with "Q-", while an Integer on @QuoteSectionID must match exactly.
                If TypeOf spParam.Value Is String Then
                    listParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    listParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If listParams.Count > 0 Then
                strSQL &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    dtqReturn = New clsDtqQuoteItem
                    sdaSelect.Fill(dtqReturn)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dtqReturn
    End Function

    ''' <summary>
    ''' Like-filtered load with a validated sort, so a caller can get, for example, all items whose
    ''' description contains "bolt", ordered by QuoteItemPrice DESC.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuoteItem
        Dim dtqReturn As clsDtqQuoteItem

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listParams As New List(Of String)

            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    listParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    listParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If listParams.Count > 0 Then
                strSQL &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If
            ' Same ordering rule as the equality variant: the WHERE clause is built first, then
            ' the checked ORDER BY text is appended.
            ValidateOrderByClause(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    dtqReturn = New clsDtqQuoteItem
                    sdaSelect.Fill(dtqReturn)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dtqReturn
    End Function


    ''' <summary>
    ''' Returns the rows with this QuoteItemID as a table rather than a row, so no match yields an
    ''' empty table instead of Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngQuoteItemID As Long) As clsDtqQuoteItem
        Dim dtqReturn As clsDtqQuoteItem

        Try
            Dim strSQL As String

            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID"

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)

                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    dtqReturn = New clsDtqQuoteItem
                    sdaSelect.Fill(dtqReturn)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dtqReturn
    End Function

    ''' <summary>
    ''' Sorted form of the by-ID table load; the sort only matters if more than one row shares the
    ''' ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngQuoteItemID As Long) As clsDtqQuoteItem
        Dim dtqReturn As clsDtqQuoteItem

        Try
            Dim strSQL As String

            ValidateOrderByClause(strOrderBy)
            ' The ID stays a bound parameter; only the validated ORDER BY text is concatenated.
            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID ORDER BY " & strOrderBy

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)

                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    dtqReturn = New clsDtqQuoteItem
                    sdaSelect.Fill(dtqReturn)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dtqReturn
    End Function


    ''' <summary>
    ''' Loads the whole table into a new typed dataset instead of a standalone table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsqQuoteItem
        Dim dsqReturn As clsDsqQuoteItem
        Try
            Dim strSQL As String

            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30

                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    dsqReturn = New clsDsqQuoteItem
                    ' Fill places the rows in the dataset table named "qQuoteItem", creating that
                    ' table if the dataset does not already contain it, so callers should read it
                    ' by that name.
                    sdaSelect.Fill(dsqReturn, "qQuoteItem")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dsqReturn
    End Function

    ''' <summary>
    ''' Dataset form of the sorted whole-table load; the ORDER BY text passes through
    ''' ValidateOrderByClause before it is appended.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsqQuoteItem
        Dim dsqReturn As clsDsqQuoteItem
        Try
            Dim strSQL As String

            ValidateOrderByClause(strOrderBy)
            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] ORDER BY " & strOrderBy

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30

                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    dsqReturn = New clsDsqQuoteItem
                    sdaSelect.Fill(dsqReturn, "qQuoteItem")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dsqReturn
    End Function

    ''' <summary>
    ''' Dataset form of the equality filter. The WHERE clause is built from parameter names exactly
    ''' as in GetDataTable.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteItem
        Dim dsqReturn As clsDsqQuoteItem

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listParams As New List(Of String)

            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Strings use = here as well, so a wildcard in the value is matched literally.
                listParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If listParams.Count > 0 Then
                strSQL &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    dsqReturn = New clsDsqQuoteItem
                    ' The filtered rows go into the "qQuoteItem" table of the dataset. No match
                    ' still returns a dataset, with that table empty.
                    sdaSelect.Fill(dsqReturn, "qQuoteItem")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dsqReturn
    End Function

    ''' <summary>
    ''' Dataset form of the equality filter with a validated sort appended after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteItem
        Dim dsqReturn As clsDsqQuoteItem

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listParams As New List(Of String)

            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                listParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If listParams.Count > 0 Then
                strSQL &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If
            ' Validation follows the parameter loop, so a bad parameter name is reported before a
            ' bad sort clause.
            ValidateOrderByClause(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    dsqReturn = New clsDsqQuoteItem
                    sdaSelect.Fill(dsqReturn, "qQuoteItem")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        Return dsqReturn
    End Function

    ''' <summary>
    ''' Dataset form of the Like filter: string values get LIKE, all other values get =.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteItem
        Dim dsqReturn As clsDsqQuoteItem

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listParams As New List(Of String)

            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    ' Wildcards come only from the caller's value; the SQL text itself contains
                    ' just the placeholder.
                    listParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    listParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If listParams.Count > 0 Then
                strSQL &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If

            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlDataAdapter(scmdSelect)
                    dsqReturn = New clsDsqQuoteItem
                    ' As with the other dataset loads, rows land in the "qQuoteItem" table of a
                    ' new clsDsqQuoteItem.
                    sdaSelect.Fill(dsqReturn, "qQuoteItem")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)
        End Try

        ' A dataset is returned even when nothing matched; only a wrapped exception prevents a
        ' return.
        Return dsqReturn
    End Function


End Class
