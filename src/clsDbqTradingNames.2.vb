' Reads and updates rows of the qTradingNames table through the typed table clsDtqTradingNames and
' its row type clsDrqTradingNames. The Update overloads run on a connection, and optionally a
' transaction, that the caller supplies and has already opened. Every GetDataRow and GetDataTable
' variant opens and closes its own connection from g_strConnectionString. Several overloads build
' their SET or WHERE clause from the names of caller-supplied SqlParameters, so a parameter named
' "@CompanyID" both names the column and carries its value. Any failure other than a thread abort
' is rethrown as an ApplicationException whose message names the table and includes the original
' message, with the original kept as InnerException.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqTradingNames

#Region "Declarations"


#End Region

    ''' <summary>
    ''' Writes the description, company and code held in drRow to the row whose TradingNameID equals
    ''' drRow's own ID, so the ID itself is never changed. No transaction is attached to the
    ''' command, so scConnection must be open and must have no pending local transaction, or ADO.NET
    ''' refuses to execute the command.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrqTradingNames)

        Try

            Const strSQL As String = "UPDATE [qTradingNames] SET " & _
                        "[TradingNameDescription] = @TradingNameDescription, " & _
                        "[CompanyID] = @CompanyID, " & _
                        "[TradingNameCode] = @TradingNameCode " & _
                        "WHERE [TradingNameID] = @TradingNameID"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                With scCommand

                    .CommandTimeout = 30

                    ' Values come through the row's indexer with the field-name constants, so a
                    ' DBNull in the row is sent to the server as SQL NULL.
                    .Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = drRow(FieldNameTradingNameID)
                    .Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = drRow(FieldNameTradingNameDescription)
                    .Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
                    .Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = drRow(FieldNameTradingNameCode)

                    ' The affected-row count is discarded, so an ID that matches no row changes
                    ' nothing and raises no error.
                    .ExecuteNonQuery()

                End With

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' A thread abort is passed on unwrapped, so callers still see the abort itself rather
            ' than an ApplicationException that hides it.
            Throw

        Catch ex As Exception

            ' Any other failure, such as a closed connection, a timeout or a constraint violation,
            ' is wrapped with the table name, and the original stays available as InnerException.
            Throw New ApplicationException("clsDbqTradingNames.Update: Error updating record in table ""qTradingNames"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates only the columns the caller names, one per parameter, on the row with
    ''' lngTradingNameID, using the caller's open connection with no transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngTradingNameID As Long, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim aListToUpdate As New List(Of String)

        Try

            For Each spParam As SqlParameter In aspParams
                ' The leading '@' is the only check made here. The column name is simply whatever
                ' follows it, so it must match a real column of qTradingNames or the server
                ' rejects the statement.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' All leading '@' characters are removed to form the column name. For example,
                ' "@TradingNameCode" becomes "[TradingNameCode] = @TradingNameCode".
                aListToUpdate.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' With @TradingNameCode and @CompanyID passed, this builds "UPDATE [qTradingNames] SET
            ' [TradingNameCode] = @TradingNameCode, [CompanyID] = @CompanyID WHERE [TradingNameID]
            ' = @TradingNameID". With no parameters the SET list is empty, the server rejects the
            ' text, and the error arrives wrapped below.
            strSQL = "UPDATE [qTradingNames] SET " & String.Join(", ", aListToUpdate.ToArray) & " WHERE [TradingNameID] = @TradingNameID"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                With scCommand

                    .CommandTimeout = 30
                    ' The key parameter is added here in every case. Passing a parameter named
                    ' @TradingNameID in aspParams as well declares that name twice, which the
                    ' server rejects.
                    .Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
                    ' The caller's SqlParameter objects are attached to this command as they are.
                    ' ADO.NET lets a parameter belong to only one parameter collection, so each
                    ' call needs its own parameter objects.
                    .Parameters.AddRange(aspParams)
                    .ExecuteNonQuery()

                End With

            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqTradingNames.Update: Error updating record in table ""qTradingNames"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Sets description, company and code on the row with lngTradingNameID from explicit values,
    ''' inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal lngTradingNameID As Long, _
                             ByVal strTradingNameDescription As String, _
                             ByVal lngCompanyID As Long, _
                             ByVal strTradingNameCode As String)

        Try

            Const strSQL As String = "UPDATE [qTradingNames] SET " & _
                        "[TradingNameDescription] = @TradingNameDescription, " & _
                        "[CompanyID] = @CompanyID, " & _
                        "[TradingNameCode] = @TradingNameCode " & _
                        "WHERE [TradingNameID] = @TradingNameID"

            ' Passing stTransaction enlists the command in it. The change is then committed or
            ' rolled back with the rest of the caller's work, and stTransaction must belong to
            ' scConnection.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                With scCommand

                    .CommandTimeout = 30

                    ' The VarChar parameters have no size given, so their size follows the length
                    ' of each string value. A Nothing string sends no value, and the server
                    ' reports the parameter as missing.
                    .Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
                    .Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = strTradingNameDescription
                    .Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                    .Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = strTradingNameCode

                    .ExecuteNonQuery()

                End With

            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqTradingNames.Update: Error updating record in table ""qTradingNames"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same statement as the row-based overload above, but run inside the caller's transaction so
    ''' that it commits or rolls back with the caller's other work.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrqTradingNames)

        Try

            Const strSQL As String = "UPDATE [qTradingNames] SET " & _
                        "[TradingNameDescription] = @TradingNameDescription, " & _
                        "[CompanyID] = @CompanyID, " & _
                        "[TradingNameCode] = @TradingNameCode " & _
                        "WHERE [TradingNameID] = @TradingNameID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                With scCommand

                    .CommandTimeout = 30

                    .Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = drRow(FieldNameTradingNameID)
                    .Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = drRow(FieldNameTradingNameDescription)
                    .Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
                    .Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = drRow(FieldNameTradingNameCode)

                    .ExecuteNonQuery()

                End With

            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqTradingNames.Update: Error updating record in table ""qTradingNames"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngTradingNameID As Long, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim aListToUpdate As New List(Of String)

        Try

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aListToUpdate.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' For example, passing only @TradingNameDescription yields "UPDATE [qTradingNames] SET
            ' [TradingNameDescription] = @TradingNameDescription WHERE [TradingNameID] =
            ' @TradingNameID".
            strSQL = "UPDATE [qTradingNames] SET " & String.Join(", ", aListToUpdate.ToArray) _
                    & " WHERE [TradingNameID] = @TradingNameID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                With scCommand

                    .CommandTimeout = 30
                    .Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
                    .Parameters.AddRange(aspParams)
                    .ExecuteNonQuery()

                End With

            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqTradingNames.Update: Error updating record in table ""qTradingNames"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Reads the whole table with no filter and keeps only the first row returned. With no ORDER
    ''' BY, the server decides which row that is, and Nothing is returned when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrqTradingNames

        Dim drRow As clsDrqTradingNames = Nothing

        Try

            Const strSQL As String = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            ' Read methods never use a caller's connection or transaction, so rows changed by an
            ' uncommitted caller transaction may be blocked by locks or not yet visible here.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Using dtTable As New clsDtqTradingNames

                            ' Fill opens nothing here because the connection is already open, and
                            ' it leaves that connection open for the explicit Close below.
                            sdaAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                ' The cast relies on clsDtqTradingNames creating
                                ' clsDrqTradingNames rows. If it did not, the InvalidCastException
                                ' would be wrapped by the catch below.
                                drRow = DirectCast(dtTable.Rows(0), clsDrqTradingNames)
                            End If

                        End Using

                    End Using

                End Using

                ' The connection is closed on success here. On an exception, End Using disposes it
                ' instead, so it is released on both paths.
                scConnection.Close()

            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqTradingNames.GetDataRow: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)

        End Try

        ' Stays Nothing when no row was read, so callers must test for Nothing before using the
        ' result.
        Return drRow

    End Function

    ''' <summary>
    ''' Returns the first row whose columns equal every supplied parameter value. Each parameter
    ''' name without its '@' is used as the column name, and the conditions are joined with AND.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrqTradingNames

        Dim drRow As clsDrqTradingNames = Nothing

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aListWhere As New List(Of String)

            strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends of the name, unlike the TrimStart used by
                ' Update. For example, "@CompanyID" with a value of 5 gives "[CompanyID] =
                ' @CompanyID".
                aListWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' With no parameters, no WHERE is added and the query behaves like the parameterless
            ' GetDataRow. With "@CompanyID" and "@TradingNameCode", it ends "WHERE [CompanyID] =
            ' @CompanyID AND [TradingNameCode] = @TradingNameCode".
            If aListWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aListWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    ' The same SqlParameter objects that named the columns now supply their
                    ' values, so the name and the value of each condition always come from one
                    ' object.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Using dtTable As New clsDtqTradingNames

                            sdaAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = DirectCast(dtTable.Rows(0), clsDrqTradingNames)
                            End If

                        End Using

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqTradingNames.GetDataRow: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)

        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Same as the filtered GetDataRow, except that string-valued parameters are matched with LIKE,
    ''' so the caller supplies any wildcards inside the value.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrqTradingNames

        Dim drRow As clsDrqTradingNames = Nothing

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aListWhere As New List(Of String)

            strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value. A String value of "Acme%" gives
                ' "[TradingNameDescription] LIKE @TradingNameDescription", which matches
                ' descriptions starting with Acme. A Long or DBNull value falls to "=", and under
                ' the usual ANSI_NULLS setting "= NULL" matches no row.
                If TypeOf spParam.Value Is String Then
                    aListWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aListWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If aListWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aListWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Using dtTable As New clsDtqTradingNames

                            sdaAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                ' As in the other GetDataRow variants, only the first matching row
                                ' is kept, and without ORDER BY the server decides which row that
                                ' is.
                                drRow = DirectCast(dtTable.Rows(0), clsDrqTradingNames)
                            End If

                        End Using

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqTradingNames.GetDataRow: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)

        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Looks up one row by its key and returns Nothing when no row has that TradingNameID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngTradingNameID As Long) As clsDrqTradingNames

        Dim drRow As clsDrqTradingNames = Nothing

        Try

            Const strSQL As String = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames] WHERE [TradingNameID] = @TradingNameID"

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, which maps to
                    ' BigInt and agrees with the type the Update overloads declare for this key.
                    scCommand.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Using dtTable As New clsDtqTradingNames

                            sdaAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = DirectCast(dtTable.Rows(0), clsDrqTradingNames)
                            End If

                        End Using

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqTradingNames.GetDataRow: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)

        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Returns every row of qTradingNames in a new typed table. The row order is whatever the
    ''' server returns, because no ORDER BY is given.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtqTradingNames

        Dim dtTable As clsDtqTradingNames

        Try

            Const strSQL As String = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' The table is created only once the adapter exists. If anything fails
                        ' before Fill completes, the exception leaves the method and no partly
                        ' filled table is returned.
                        dtTable = New clsDtqTradingNames
                        sdaAdapter.Fill(dtTable)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqTradingNames.GetDataTable: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)

        End Try

        ' The caller receives a table that is no longer tied to any connection and owns it from
        ' here on.
        Return dtTable

    End Function

    ''' <summary>
    ''' Returns every row, ordered by strOrderBy after it passes the sort check.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtqTradingNames

        Dim dtTable As clsDtqTradingNames

        Try

            ' strOrderBy is appended to the SQL text rather than passed as a parameter, so only a
            ' comma-separated list of column names, each optionally followed by ASC or DESC, is
            ' allowed. "[TradingNameCode] DESC, TradingNameID" passes. Anything with other words,
            ' quotes, semicolons, parentheses or dashes is rejected. An empty or blank string also
            ' passes, and ORDER BY is then left out.
            If Not SQLHelper.IsColumnList(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

            Dim strSQL As String = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dtTable = New clsDtqTradingNames
                        sdaAdapter.Fill(dtTable)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqTradingNames.GetDataTable: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)

        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal every supplied parameter value. It builds the WHERE
    ''' clause the same way as the filtered GetDataRow, but keeps every match.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtqTradingNames

        Dim dtTable As clsDtqTradingNames

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aListWhere As New List(Of String)

            strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aListWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' With no parameters, every row is returned, exactly as from GetDataTable().
            If aListWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aListWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dtTable = New clsDtqTradingNames
                        sdaAdapter.Fill(dtTable)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqTradingNames.GetDataTable: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)

        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Combines the equality filter of GetDataTable with the sort-expression handling of the
    ''' single-argument GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtqTradingNames

        Dim dtTable As clsDtqTradingNames

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aListWhere As New List(Of String)

            strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aListWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            If aListWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aListWhere.ToArray, " AND ")
            End If

            ' The same sort check as in the single-argument overload runs only after the WHERE
            ' clause is built. Because ORDER BY is appended afterwards, it always follows WHERE as
            ' SQL requires.
            If Not SQLHelper.IsColumnList(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

            ' For example, "@CompanyID" with a value of 7 and strOrderBy "TradingNameCode DESC"
            ' give "... WHERE [CompanyID] = @CompanyID ORDER BY TradingNameCode DESC".
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dtTable = New clsDtqTradingNames
                        sdaAdapter.Fill(dtTable)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqTradingNames.GetDataTable: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)

        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Returns every row that matches all supplied parameters. Strings are compared with LIKE and
    ''' any other value with "=", the same rule as GetDataRowLike.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtqTradingNames

        Dim dtTable As clsDtqTradingNames

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aListWhere As New List(Of String)

            strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' With "@TradingNameCode" set to "T%" and "@CompanyID" set to 3, the clause
                ' becomes "[TradingNameCode] LIKE @TradingNameCode AND [CompanyID] = @CompanyID",
                ' which returns every code starting with T for company 3.
                If TypeOf spParam.Value Is String Then
                    aListWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aListWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If aListWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aListWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dtTable = New clsDtqTradingNames
                        sdaAdapter.Fill(dtTable)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqTradingNames.GetDataTable: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)

        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' LIKE-based filter followed by a checked sort expression. The WHERE clause is built exactly
    ''' as in GetDataTableLike, and the ORDER BY clause exactly as in the filtered GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtqTradingNames

        Dim dtTable As clsDtqTradingNames

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aListWhere As New List(Of String)

            strSQL = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aListWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aListWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If aListWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aListWhere.ToArray, " AND ")
            End If

            ' The sort check runs after the WHERE clause has been built but before anything is
            ' sent to the server, so an invalid sort expression fails without opening a
            ' connection.
            If Not SQLHelper.IsColumnList(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

            ' A blank strOrderBy adds nothing, so the rows come back in whatever order the server
            ' chooses, as in GetDataTableLike.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    ' As in every other overload here, the caller's parameter objects join this
                    ' command's collection and cannot be reused in another command afterwards.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dtTable = New clsDtqTradingNames
                        sdaAdapter.Fill(dtTable)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqTradingNames.GetDataTable: Error retrieving data from table ""qTradingNames"": " & ex.Message, ex)

        End Try

        Return dtTable

    End Function

End Class
