' Reads rows of the qCompanyTradingName source, with its three columns CompanyTradingNameID,
' CompanyID and TradingNameID, into typed data set, data table or single-row objects. Every method
' builds the same SELECT. It can narrow the SELECT by ID or by caller-supplied SqlParameters whose
' names, without the '@', double as column names joined with AND. The Like variants compare string
' values with LIKE, and the Sort variants add an ORDER BY only after IsSafeOrderBy5 accepts the
' text. Each query runs through a SqlDataAdapter on the caller's connection, and on the caller's
' transaction except in GetRecord and GetRecordLike. Any failure other than a thread abort is
' rethrown as an ApplicationException naming the method and table.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars

Partial Friend NotInheritable Class clsDbqCompanyTradingName

#Region "    Public Methods"

    ''' <summary>
    ''' Loads the rows whose CompanyTradingNameID equals the given ID into a new typed data set. No
    ''' transaction is attached, so the connection must not have an open transaction pending. If no
    ''' row matches, the returned data set's table is simply empty rather than Nothing.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngCompanyTradingNameID As Long) As clsDsqCompanyTradingName

        Try

            Dim strSql As String = _
                "SELECT" & _
                    " [CompanyTradingNameID]" & _
                    ", [CompanyID]" & _
                    ", [TradingNameID]" & _
                " FROM [qCompanyTradingName]" & _
                " WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

            ' SqlDataAdapter.Fill opens the connection itself when it is closed and closes it
            ' again afterwards, so the caller may pass either an open or a closed connection.
            Using scCmd As New SqlCommand(strSql, scConnection)

                ' Timeout is in seconds; a query still running after 30 seconds raises a
                ' SqlException, which the Catch below wraps.
                scCmd.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET type, so the Long is sent as a
                ' bigint parameter.
                scCmd.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)

                Using sdaDa As New SqlDataAdapter(scCmd)

                    GetRecord = New clsDsqCompanyTradingName
                    ' The table name tells Fill which table of the typed data set receives the
                    ' rows; a name the data set lacks would make Fill create a new untyped table
                    ' instead.
                    sdaDa.Fill(GetRecord, "qCompanyTradingName")

                End Using

            End Using

        Catch ex As ThreadAbortException

            ' A thread abort is caught separately so that it propagates as itself instead of being
            ' buried inside the ApplicationException below.
            Throw

        Catch ex As Exception

            ' The original exception is kept as InnerException, and its message is appended so
            ' that the cause shows even when only Message is logged.
            Throw New ApplicationException("clsDbqCompanyTradingName.GetRecord: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqCompanyTradingName

        Try

            Dim colWhereParts As New List(Of String)
            Dim strSql As String = _
                "SELECT" & _
                    " [CompanyTradingNameID]" & _
                    ", [CompanyID]" & _
                    ", [TradingNameID]" & _
                " FROM [qCompanyTradingName]"

            For Each spParam As SqlParameter In aspParams

                ' The '@' prefix is required because the same name is written into the SQL as the
                ' placeholder; without it the placeholder would read as a column name.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips every leading and trailing '@', so "@TradingNameID" becomes the
                ' column [TradingNameID].
                colWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next
            ' Conditions are joined with AND, so a row must match every parameter. Two parameters
            ' give "WHERE [CompanyID] = @CompanyID AND [TradingNameID] = @TradingNameID".
            If colWhereParts.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", colWhereParts.ToArray)

            Using scCmd As New SqlCommand(strSql, scConnection)

                scCmd.CommandTimeout = 30
                ' The caller's SqlParameter objects themselves join this command's collection.
                ' ADO.NET throws ArgumentException if a parameter already belongs to another
                ' command's collection, so the same instances should not be passed to a second
                ' command while still held.
                scCmd.Parameters.AddRange(aspParams)

                Using sdaDa As New SqlDataAdapter(scCmd)

                    GetRecord = New clsDsqCompanyTradingName
                    sdaDa.Fill(GetRecord, "qCompanyTradingName")

                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqCompanyTradingName.GetRecord: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Same filtering as the parameter overload of GetRecord, but string values are matched with
    ''' LIKE. The code adds no wildcards, so the caller puts '%' or '_' in the value; "Acme%"
    ''' matches names starting with Acme, while "Acme" alone matches like an equality.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqCompanyTradingName

        Try

            Dim colWhereParts As New List(Of String)
            Dim strSql As String = _
                "SELECT" & _
                    " [CompanyTradingNameID]" & _
                    ", [CompanyID]" & _
                    ", [TradingNameID]" & _
                " FROM [qCompanyTradingName]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice rests on the runtime type of Value: a String gives LIKE, while an
                ' Integer, a Long, DBNull or Nothing gives '='.
                If TypeOf spParam.Value Is String Then

                    colWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else

                    colWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If

            Next
            If colWhereParts.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", colWhereParts.ToArray)

            Using scCmd As New SqlCommand(strSql, scConnection)

                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)

                Using sdaDa As New SqlDataAdapter(scCmd)

                    GetRecordLike = New clsDsqCompanyTradingName
                    sdaDa.Fill(GetRecordLike, "qCompanyTradingName")

                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            ' The message names GetRecord although the failure came from GetRecordLike.
            Throw New ApplicationException("clsDbqCompanyTradingName.GetRecord: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the first row of an unfiltered SELECT, or Nothing when the source is empty. With no
    ''' ORDER BY, which row comes first is up to the server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrqCompanyTradingName

        GetDataRow = Nothing

        Try

            Dim strSql As String = _
                "SELECT" & _
                    " [CompanyTradingNameID]" & _
                    ", [CompanyID]" & _
                    ", [TradingNameID]" & _
                " FROM [qCompanyTradingName]"

            ' The transaction may be Nothing. When one is given, it must belong to the same
            ' connection.
            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                scCmd.CommandTimeout = 30

                Using sdaDa As New SqlDataAdapter(scCmd)

                    ' The row is read out of a typed table created only for this call; the cast to
                    ' the typed row class depends on that table producing rows of that class.
                    Using dtData As New clsDtqCompanyTradingName

                        sdaDa.Fill(dtData)

                        ' Rows.Count is checked first because indexing Rows(0) on an empty table
                        ' would throw.
                        If dtData.Rows.Count > 0 Then GetDataRow = DirectCast(dtData.Rows(0), clsDrqCompanyTradingName)

                    End Using

                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataRow: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the first row matching all parameters, using '=' for each, or Nothing when none
    ''' match. If the filter matches more than one row, the rest are discarded.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrqCompanyTradingName

        GetDataRow = Nothing

        Try

            Dim colWhereParts As New List(Of String)
            Dim strSql As String = _
                "SELECT" & _
                    " [CompanyTradingNameID]" & _
                    ", [CompanyID]" & _
                    ", [TradingNameID]" & _
                " FROM [qCompanyTradingName]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For example, "@CompanyTradingNameID" with value 12 becomes
                ' "[CompanyTradingNameID] = @CompanyTradingNameID".
                colWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next
            If colWhereParts.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", colWhereParts.ToArray)

            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                scCmd.CommandTimeout = 30
                ' Parameters are attached only after the SQL text is complete; their names must
                ' match the placeholders written into the WHERE clause.
                scCmd.Parameters.AddRange(aspParams)

                Using sdaDa As New SqlDataAdapter(scCmd)

                    Using dtData As New clsDtqCompanyTradingName

                        sdaDa.Fill(dtData)

                        If dtData.Rows.Count > 0 Then GetDataRow = DirectCast(dtData.Rows(0), clsDrqCompanyTradingName)

                    End Using

                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataRow: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Row-returning counterpart of GetRecordLike: string values use LIKE, other values use '=',
    ''' and only the first match is returned, or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrqCompanyTradingName

        GetDataRowLike = Nothing

        Try

            Dim colWhereParts As New List(Of String)
            Dim strSql As String = _
                "SELECT" & _
                    " [CompanyTradingNameID]" & _
                    ", [CompanyID]" & _
                    ", [TradingNameID]" & _
                " FROM [qCompanyTradingName]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then

                    colWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else

                    colWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If

            Next
            If colWhereParts.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", colWhereParts.ToArray)

            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)

                Using sdaDa As New SqlDataAdapter(scCmd)

                    Using dtData As New clsDtqCompanyTradingName

                        sdaDa.Fill(dtData)

                        If dtData.Rows.Count > 0 Then GetDataRowLike = DirectCast(dtData.Rows(0), clsDrqCompanyTradingName)

                    End Using

                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            ' The message names GetDataRow, so failures from this method log under that name.
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataRow: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Looks up one row by its ID. A missing ID returns Nothing rather than throwing.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngCompanyTradingNameID As Long) As clsDrqCompanyTradingName

        GetDataRow = Nothing

        Try

            Dim strSql As String = _
                "SELECT" & _
                    " [CompanyTradingNameID]" & _
                    ", [CompanyID]" & _
                    ", [TradingNameID]" & _
                " FROM [qCompanyTradingName]" & _
                " WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)

                Using sdaDa As New SqlDataAdapter(scCmd)

                    Using dtData As New clsDtqCompanyTradingName

                        sdaDa.Fill(dtData)

                        ' Only Rows(0) is kept, so if the ID were not unique in the source, any
                        ' further rows would be ignored.
                        If dtData.Rows.Count > 0 Then GetDataRow = DirectCast(dtData.Rows(0), clsDrqCompanyTradingName)

                    End Using

                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataRow: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns every row of the source in a new typed table; an empty source yields an empty table,
    ''' not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtqCompanyTradingName

        Try

            Dim strSql As String = _
                "SELECT" & _
                    " [CompanyTradingNameID]" & _
                    ", [CompanyID]" & _
                    ", [TradingNameID]" & _
                " FROM [qCompanyTradingName]"

            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                scCmd.CommandTimeout = 30

                Using sdaDa As New SqlDataAdapter(scCmd)

                    GetDataTable = New clsDtqCompanyTradingName
                    sdaDa.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Same as the unfiltered GetDataTable, but with an optional caller-supplied ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtqCompanyTradingName

        Try

            ' The check runs before any SQL is built, so rejected text never reaches the server
            ' and surfaces as an ApplicationException wrapped once more by the Catch below.
            If Not IsSafeOrderBy5(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' A Nothing, empty or whitespace-only order text adds no ORDER BY. "CompanyID DESC"
            ' gives "... FROM [qCompanyTradingName] ORDER BY CompanyID DESC".
            Dim strSql As String = _
                "SELECT" & _
                    " [CompanyTradingNameID]" & _
                    ", [CompanyID]" & _
                    ", [TradingNameID]" & _
                " FROM [qCompanyTradingName]" & If(strOrderBy Is Nothing OrElse strOrderBy.Trim() = "", "", " ORDER BY " & strOrderBy)

            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                scCmd.CommandTimeout = 30

                Using sdaDa As New SqlDataAdapter(scCmd)

                    GetDataTableSort = New clsDtqCompanyTradingName
                    sdaDa.Fill(GetDataTableSort)

                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns all rows matching every parameter by equality; with no parameters it behaves like
    ''' the unfiltered GetDataTable.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqCompanyTradingName

        Try

            Dim colWhereParts As New List(Of String)
            Dim strSql As String = _
                "SELECT" & _
                    " [CompanyTradingNameID]" & _
                    ", [CompanyID]" & _
                    ", [TradingNameID]" & _
                " FROM [qCompanyTradingName]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                colWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next
            ' The WHERE text is added only when at least one condition exists, since an empty
            ' "WHERE" would be invalid SQL.
            If colWhereParts.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", colWhereParts.ToArray)

            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)

                Using sdaDa As New SqlDataAdapter(scCmd)

                    GetDataTable = New clsDtqCompanyTradingName
                    sdaDa.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqCompanyTradingName

        Try

            Dim colWhereParts As New List(Of String)
            Dim strSql As String = _
                "SELECT" & _
                    " [CompanyTradingNameID]" & _
                    ", [CompanyID]" & _
                    ", [TradingNameID]" & _
                " FROM [qCompanyTradingName]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                colWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next
            If colWhereParts.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", colWhereParts.ToArray)
            ' Unlike the overloads without parameters, validation comes after the WHERE text is
            ' built. It still precedes execution, so rejected text is never sent.
            If Not IsSafeOrderBy5(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' ORDER BY must be appended after WHERE, because SQL requires that clause order.
            ' Nothing or whitespace-only text skips the sort.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)

                Using sdaDa As New SqlDataAdapter(scCmd)

                    GetDataTableSort = New clsDtqCompanyTradingName
                    sdaDa.Fill(GetDataTableSort)

                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Table-returning form of the LIKE filter: each string value is matched with LIKE and each
    ''' other value with '=', all joined by AND.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqCompanyTradingName

        Try

            Dim colWhereParts As New List(Of String)
            Dim strSql As String = _
                "SELECT" & _
                    " [CompanyTradingNameID]" & _
                    ", [CompanyID]" & _
                    ", [TradingNameID]" & _
                " FROM [qCompanyTradingName]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A numeric ID passed as a string, such as "5", also takes the LIKE branch; the
                ' server then converts the types for the comparison.
                If TypeOf spParam.Value Is String Then

                    colWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else

                    colWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If

            Next
            If colWhereParts.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", colWhereParts.ToArray)

            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)

                Using sdaDa As New SqlDataAdapter(scCmd)

                    GetDataTableLike = New clsDtqCompanyTradingName
                    sdaDa.Fill(GetDataTableLike)

                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqCompanyTradingName

        Try

            Dim colWhereParts As New List(Of String)
            Dim strSql As String = _
                "SELECT" & _
                    " [CompanyTradingNameID]" & _
                    ", [CompanyID]" & _
                    ", [TradingNameID]" & _
                " FROM [qCompanyTradingName]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then

                    colWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else

                    colWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If

            Next
            If colWhereParts.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", colWhereParts.ToArray)
            ' The order text is checked only after the filter loop, so a badly named parameter is
            ' reported before a bad sort text.
            If Not IsSafeOrderBy5(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)

                Using sdaDa As New SqlDataAdapter(scCmd)

                    GetDataTableLikeSort = New clsDtqCompanyTradingName
                    sdaDa.Fill(GetDataTableLikeSort)

                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the rows with the given ID as a table, which is empty when the ID is absent. Callers
    ''' who need a row object use the GetDataRow overload with an ID instead.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngCompanyTradingNameID As Long) As clsDtqCompanyTradingName

        Try

            Dim strSql As String = _
                "SELECT" & _
                    " [CompanyTradingNameID]" & _
                    ", [CompanyID]" & _
                    ", [TradingNameID]" & _
                " FROM [qCompanyTradingName]" & _
                " WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                scCmd.CommandTimeout = 30
                ' The ID parameter is bigint here as well, so it matches the key column's type
                ' without relying on string conversion.
                scCmd.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)

                Using sdaDa As New SqlDataAdapter(scCmd)

                    GetDataTable = New clsDtqCompanyTradingName
                    sdaDa.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' ID lookup with an optional sort. The order text is validated before the SQL is built, and it
    ''' is appended after the WHERE clause only when it is neither Nothing nor whitespace.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngCompanyTradingNameID As Long) As clsDtqCompanyTradingName

        Try

            If Not IsSafeOrderBy5(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            Dim strSql As String = _
                "SELECT" & _
                    " [CompanyTradingNameID]" & _
                    ", [CompanyID]" & _
                    ", [TradingNameID]" & _
                " FROM [qCompanyTradingName]" & _
                " WHERE [CompanyTradingNameID] = @CompanyTradingNameID" & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)

                Using sdaDa As New SqlDataAdapter(scCmd)

                    GetDataTableSort = New clsDtqCompanyTradingName
                    ' Fill adds the fetched rows to the new table in the order the server returns
                    ' them, so the ORDER BY decides the row order seen by the caller.
                    sdaDa.Fill(GetDataTableSort)

                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Unfiltered load into a new typed data set. This suits callers that bind or merge data sets,
    ''' where GetDataTable returns a bare table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsqCompanyTradingName

        Try

            Dim strSql As String = _
                "SELECT" & _
                    " [CompanyTradingNameID]" & _
                    ", [CompanyID]" & _
                    ", [TradingNameID]" & _
                " FROM [qCompanyTradingName]"

            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)

                scCmd.CommandTimeout = 30

                Using sdaDa As New SqlDataAdapter(scCmd)

                    GetDataSet = New clsDsqCompanyTradingName
                    ' As in GetRecord, the name targets the data set's own qCompanyTradingName
                    ' table, so the rows land in the typed table rather than a default "Table".
                    sdaDa.Fill(GetDataSet, "qCompanyTradingName")

                End Using

            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            ' Wrapping keeps a single exception type for callers. The inner exception still
            ' carries the SqlException details.
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns True only when the text is a comma-separated list of column names, plain or in
    ''' square brackets and optionally dotted, each optionally followed by ASC or DESC; \w also
    ''' accepts non-English letters and digits. Nothing is treated as
    ''' an empty string, and the pattern accepts an empty string. Example: "[CompanyID] DESC,
    ''' TradingNameID" passes, while any text with a quote, semicolon, parenthesis or hyphen fails.
    ''' </summary>
    Private Shared Function IsSafeOrderBy5(ByVal strOrderBy As String) As Boolean

        ' Comma-separated column names, each optionally followed by ASC or DESC
        Return SQLHelper.IsColumnList(If(strOrderBy, ""))

    End Function

#End Region

End Class
