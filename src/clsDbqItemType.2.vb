' Builds and runs parameterized SQL against the qItemType table: one Update that sets
' caller-chosen columns for a given ItemTypeID, and a family of reads that return the first
' matching row, a filled typed table, or a filled typed data set. Filters come either from a
' single ItemTypeID or from SqlParameter arrays whose names, minus the leading @, double as column
' names joined with AND, and the Like variants switch string values to LIKE. Sort variants pass
' the caller's order text through GetOrderByClause, which rebuilds it from a fixed column list
' before it is appended. Every read opens its own connection from g_strConnectionString and closes
' it before returning, while Update runs on the caller's connection and transaction. Each query
' method rethrows a thread abort untouched and wraps any other failure in an ApplicationException
' naming the method, with the original as InnerException.
Option Explicit On
Option Infer Off
Option Strict On

Partial Friend NotInheritable Class clsDbqItemType

#Region "REGION 3.  CUSTOM UPDATE"

    '   -- end standard code

    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection _
                         , stTransaction As SqlClient.SqlTransaction _
                         , lngItemTypeID As Long _
                         , ParamArray aspParams() As SqlClient.SqlParameter)
        ' Each caller parameter becomes one SET term named after itself. For example,
        ' @ItemTypeName = 'Tools' yields "UPDATE [qItemType] SET [ItemTypeName] = @ItemTypeName
        ' WHERE [ItemTypeID] = @ItemTypeID". TrimStart removes only the leading @ when forming the
        ' column name. The connection must already be open and the transaction must belong to it.
        ' This method never opens, commits or rolls back, so the caller decides the outcome of the
        ' transaction.
        Dim strSQL As String
        Dim lstCols As New List(Of String)

        ' At least one parameter is required: with none, the SET clause is empty, the server
        ' rejects the statement, and the error surfaces through the wrapping catch below. No
        ' caller parameter may be named @ItemTypeID, because that name is added for the key.
        Try

            'COLLECT THE COLUMN VALUES FOR THE SET CLAUSE
            For Each spParam As SqlClient.SqlParameter In aspParams

                'CHECK TO MAKE SURE ALL PARAMETER NAMES START WITH "@"
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'DEVELOP THE SET CLAUSE WE'LL EXECUTE IN THE QUERY
                lstCols.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)

            Next

            'DEVELOP THE SQL STATEMENT
            strSQL = "UPDATE [qItemType]" _
                   & " SET " & String.Join(", ", lstCols.ToArray) _
                   & " WHERE [ItemTypeID] = @ItemTypeID"

            'CREATE A COMMAND OBJECT
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' The timeout is in seconds, and each command in this class uses the same 30.
                scmCommand.CommandTimeout = 30

                'ADD ANY PARAMETERS THAT WERE PASSED IN
                scmCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = lngItemTypeID

                ' The caller's parameters carry the values for the SET placeholders. Only their
                ' names shaped the SQL text above. ExecuteNonQuery's row count is discarded, so an
                ' ID that matches no row completes without error.
                scmCommand.Parameters.AddRange(aspParams)

                'EXECUTE THE COMMAND
                scmCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are, so they keep their type. Every other
            ' exception becomes an ApplicationException whose message names this method and the
            ' table and whose InnerException is the original, and callers can catch that one type.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.Update: Error updating record in table ""qItemType"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "REGION 4.  CUSTOM SELECT"

    ''' <summary>
    ''' Reads every row but keeps only the first. With no ORDER BY, which row comes first is up to
    ''' the server. Returns Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrqItemType
        Dim drqItemType As clsDrqItemType = Nothing

        'SET UP A TRY/CATCH TO HANDLE ERRORS
        Try

            'DEVELOP THE SQL
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName]" _
                                 & " FROM [qItemType]"

            ' Each call opens a private connection from g_strConnectionString. The Using block
            ' closes and disposes it even when Open or Fill throws.
            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        ' The cast below relies on this typed table producing clsDrqItemType rows
                        ' when the adapter fills it.
                        Using dtqItemType As New clsDtqItemType
                            sdaAdapter.Fill(dtqItemType)
                            ' With zero rows, drqItemType stays Nothing, so callers must test the
                            ' result before using it.
                            If dtqItemType.Rows.Count > 0 Then
                                drqItemType = CType(dtqItemType.Rows(0), clsDrqItemType)
                            End If
                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataRow: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

        Return drqItemType
    End Function

    ''' <summary>
    ''' Filters by equality on each parameter's column, joined with AND, and returns the first
    ''' matching row or Nothing. With an empty array no WHERE is added, and the result matches the
    ''' parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlClient.SqlParameter) As clsDrqItemType
        Dim drqItemType As clsDrqItemType = Nothing

        'SET UP A TRY/CATCH TO HANDLE ERRORS
        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstCols As New List(Of String)

            'DEVELOP THE BASE SQL
            strSQL = "SELECT [ItemTypeID], [ItemTypeName]" _
                   & " FROM [qItemType]"

            'ADD ALL PARAMETERS PASSED IN
            For Each spParam In aspParams
                ' The leading @ is required because the name is used both as the SQL placeholder
                ' and, once stripped, as the column name.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips @ from both ends of the name, so "@ItemTypeName" gives
                ' "[ItemTypeName] = @ItemTypeName".
                lstCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'INSERT THE WHERE CLAUSE COLUMNS INTO THE SQL
            If lstCols.Count > 0 Then
                ' Join is the Visual Basic runtime's Join. For two filters the result is "WHERE
                ' [ItemTypeID] = @ItemTypeID AND [ItemTypeName] = @ItemTypeName".
                strSQL &= " WHERE " & Join(lstCols.ToArray, " AND ")
            End If

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    ' Values bind by parameter name, so the order of the caller's parameters does
                    ' not affect the query.
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        Using dtqItemType As New clsDtqItemType
                            sdaAdapter.Fill(dtqItemType)
                            If dtqItemType.Rows.Count > 0 Then
                                drqItemType = CType(dtqItemType.Rows(0), clsDrqItemType)
                            End If
                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataRow: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

        Return drqItemType
    End Function

    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDrqItemType
        Dim drqItemType As clsDrqItemType = Nothing

        'SET UP A TRY/CATCH TO HANDLE ERRORS
        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstCols As New List(Of String)

            'DEVELOP THE BASE SQL
            strSQL = "SELECT [ItemTypeID], [ItemTypeName]" _
                   & " FROM [qItemType]"

            'ADD ALL PARAMETERS PASSED IN
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The test is on the runtime type of Value. Nothing and DBNull.Value are not
                ' String, so they fall to the "=" branch, as do numbers.
                If TypeOf spParam.Value Is String Then
                    lstCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'INSERT THE WHERE CLAUSE COLUMNS INTO THE SQL
            If lstCols.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCols.ToArray, " AND ")
            End If

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        Using dtqItemType As New clsDtqItemType
                            sdaAdapter.Fill(dtqItemType)
                            If dtqItemType.Rows.Count > 0 Then
                                drqItemType = CType(dtqItemType.Rows(0), clsDrqItemType)
                            End If
                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataRow: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

        Return drqItemType
    End Function

    ''' <summary>
    ''' Looks up by key. AddWithValue infers BigInt from the Long, matching the explicit type Update
    ''' uses. Returns the first row found, or Nothing when no row has this ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngItemTypeID As Long) As clsDrqItemType
        Dim drqItemType As clsDrqItemType = Nothing

        'SET UP A TRY/CATCH TO HANDLE ERRORS
        Try

            'DEVELOP THE SQL
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName]" _
                                 & " FROM [qItemType]" _
                                 & " WHERE [ItemTypeID] = @ItemTypeID"

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        Using dtqItemType As New clsDtqItemType
                            sdaAdapter.Fill(dtqItemType)
                            If dtqItemType.Rows.Count > 0 Then
                                drqItemType = CType(dtqItemType.Rows(0), clsDrqItemType)
                            End If
                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataRow: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

        Return drqItemType
    End Function

    ''' <summary>
    ''' Returns all rows in a new typed table, which is never Nothing on success but may be empty.
    ''' The variable is only read after Fill succeeds, because any exception leaves through the
    ''' catch blocks.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtqItemType

        Dim dtqItemType As clsDtqItemType

        'SET UP A TRY/CATCH TO HANDLE ERRORS
        Try

            'DEVELOP THE SQL
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName]" _
                                 & " FROM [qItemType]"

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        ' The table is created but not disposed here, because ownership passes to
                        ' the caller.
                        dtqItemType = New clsDtqItemType
                        sdaAdapter.Fill(dtqItemType)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataTable: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

        Return dtqItemType
    End Function

    ''' <summary>
    ''' The caller's sort text goes through GetOrderByClause before it reaches the SQL. Bad text
    ''' throws inside this Try, so it arrives wrapped like any other failure. An empty or Nothing
    ''' strOrderBy also ends up as the wrapped exception.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String) As clsDtqItemType

        Dim dtqItemType As clsDtqItemType

        'SET UP A TRY/CATCH TO HANDLE ERRORS
        Try

            'DEVELOP THE SQL
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName]" _
                                 & " FROM [qItemType]" _
                                 & " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtqItemType = New clsDtqItemType
                        sdaAdapter.Fill(dtqItemType)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataTable: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

        Return dtqItemType
    End Function

    ''' <summary>
    ''' Equality filters joined with AND, as in GetDataRow with parameters, but all matching rows
    ''' are returned. An empty array returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqItemType

        Dim dtqItemType As clsDtqItemType

        'SET UP A TRY/CATCH TO HANDLE ERRORS
        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstCols As New List(Of String)

            'DEVELOP THE BASE SQL
            strSQL = "SELECT [ItemTypeID], [ItemTypeName]" _
                   & " FROM [qItemType]"

            'ADD ALL PARAMETERS PASSED IN
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'INSERT THE WHERE CLAUSE COLUMNS INTO THE SQL
            If lstCols.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCols.ToArray, " AND ")
            End If

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtqItemType = New clsDtqItemType
                        sdaAdapter.Fill(dtqItemType)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataTable: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

        Return dtqItemType
    End Function

    Friend Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqItemType

        Dim dtqItemType As clsDtqItemType

        'SET UP A TRY/CATCH TO HANDLE ERRORS
        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstCols As New List(Of String)

            'DEVELOP THE BASE SQL
            strSQL = "SELECT [ItemTypeID], [ItemTypeName]" _
                   & " FROM [qItemType]"

            'ADD ALL PARAMETERS PASSED IN
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'INSERT THE WHERE CLAUSE COLUMNS INTO THE SQL
            If lstCols.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCols.ToArray, " AND ")
            End If

            'INSERT THE ORDER BY INFORMATION INTO THE SQL
            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtqItemType = New clsDtqItemType
                        sdaAdapter.Fill(dtqItemType)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataTable: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

        Return dtqItemType
    End Function

    ''' <summary>
    ''' Table form of GetDataRowLike: string-valued parameters use LIKE, other values use "=", and
    ''' every matching row is returned.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqItemType

        Dim dtqItemType As clsDtqItemType

        'SET UP A TRY/CATCH TO HANDLE ERRORS
        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstCols As New List(Of String)

            'DEVELOP THE BASE SQL
            strSQL = "SELECT [ItemTypeID], [ItemTypeName]" _
                     & " FROM [qItemType]"

            'ADD ALL PARAMETERS PASSED IN
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'INSERT THE WHERE CLAUSE COLUMNS INTO THE SQL
            If lstCols.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCols.ToArray, " AND ")
            End If

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtqItemType = New clsDtqItemType
                        sdaAdapter.Fill(dtqItemType)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataTable: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

        Return dtqItemType
    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the validated ORDER BY of
    ''' GetDataTableSort. Filters are appended before the sort clause.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqItemType

        Dim dtqItemType As clsDtqItemType

        'SET UP A TRY/CATCH TO HANDLE ERRORS
        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstCols As New List(Of String)

            'DEVELOP THE BASE SQL
            strSQL = "SELECT [ItemTypeID], [ItemTypeName]" _
                     & " FROM [qItemType]"

            'ADD ALL PARAMETERS PASSED IN
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'INSERT THE WHERE CLAUSE COLUMNS INTO THE SQL
            If lstCols.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCols.ToArray, " AND ")
            End If

            'INSERT THE ORDER BY INFORMATION INTO THE SQL
            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtqItemType = New clsDtqItemType
                        sdaAdapter.Fill(dtqItemType)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataTable: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

        Return dtqItemType
    End Function

    ''' <summary>
    ''' Returns every row whose ItemTypeID equals the argument in a typed table. The table is empty,
    ''' not Nothing, when no row matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngItemTypeID As Long) As clsDtqItemType

        Dim dtqItemType As clsDtqItemType

        'SET UP A TRY/CATCH TO HANDLE ERRORS
        Try

            'DEVELOP THE SQL
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName]" _
                                 & " FROM [qItemType]" _
                                 & " WHERE [ItemTypeID] = @ItemTypeID"

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtqItemType = New clsDtqItemType
                        sdaAdapter.Fill(dtqItemType)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataTable: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

        Return dtqItemType
    End Function

    ''' <summary>
    ''' Key lookup with a validated sort appended after the WHERE clause. Invalid sort text throws
    ''' while the SQL is built, before any connection is opened.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, lngItemTypeID As Long) As clsDtqItemType

        Dim dtqItemType As clsDtqItemType

        'SET UP A TRY/CATCH TO HANDLE ERRORS
        Try

            'DEVELOP THE SQL
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName]" _
                                 & " FROM [qItemType]" _
                                 & " WHERE [ItemTypeID] = @ItemTypeID" _
                                 & " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dtqItemType = New clsDtqItemType
                        sdaAdapter.Fill(dtqItemType)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataTable: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

        Return dtqItemType
    End Function

    ''' <summary>
    ''' Same query as the parameterless GetDataTable, but the rows are delivered inside a typed data
    ''' set. The caller owns the returned set.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsqItemType

        Dim dsqItemType As clsDsqItemType

        'SET UP A TRY/CATCH TO HANDLE ERRORS
        Try

            'DEVELOP THE SQL
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName]" _
                                 & " FROM [qItemType]"

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dsqItemType = New clsDsqItemType
                        ' The table name argument sends the rows to the set's table called
                        ' qItemType, which Fill creates if the set has none.
                        sdaAdapter.Fill(dsqItemType, "qItemType")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataSet: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

        Return dsqItemType
    End Function

    ''' <summary>
    ''' The data set counterpart of GetDataTableSort. The sort text is checked by GetOrderByClause
    ''' before any connection is opened.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsqItemType

        Dim dsqItemType As clsDsqItemType

        'SET UP A TRY/CATCH TO HANDLE ERRORS
        Try

            'DEVELOP THE SQL
            Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName]" _
                                 & " FROM [qItemType]" _
                                 & " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dsqItemType = New clsDsqItemType
                        sdaAdapter.Fill(dsqItemType, "qItemType")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataSet: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

        Return dsqItemType
    End Function

    ''' <summary>
    ''' Equality filters joined with AND, and the results land in the data set's qItemType table.
    ''' With an empty array every row is loaded.
    ''' </summary>
    Friend Shared Function GetDataSet(ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqItemType

        Dim dsqItemType As clsDsqItemType

        'SET UP A TRY/CATCH TO HANDLE ERRORS
        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstCols As New List(Of String)

            'DEVELOP THE BASE SQL
            strSQL = "SELECT [ItemTypeID], [ItemTypeName]" _
                     & " FROM [qItemType]"

            'ADD ALL PARAMETERS PASSED IN
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstCols.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'INSERT THE WHERE CLAUSE COLUMNS INTO THE SQL
            If lstCols.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCols.ToArray, " AND ")
            End If

            Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    ' These parameters carry the values for the placeholders written into the
                    ' WHERE clause above.
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dsqItemType = New clsDsqItemType
                        sdaAdapter.Fill(dsqItemType, "qItemType")
                    End Using
                End Using
                scnConnection.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataSet: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try

        Return dsqItemType
    End Function

    ''' <summary>
    ''' Turns caller sort text into an ORDER BY list built only from known column names and the
    ''' words ASC or DESC. The caller's text is never copied into the SQL. For example,
    ''' "qItemType.[ItemTypeName] desc, itemtypeid" becomes "[ItemTypeName] DESC, [ItemTypeID]". A
    ''' Nothing argument throws NullReferenceException at the Split, which the calling method then
    ''' wraps.
    ''' </summary>
    Private Shared Function GetOrderByClause(strOrderBy As String) As String
        ' This is the list of columns a sort may name. Output terms take their spelling from this
        ' list, not from the caller's casing.
        Dim astrColumns() As String = {"ItemTypeID", "ItemTypeName"}
        Dim lstTerms As New List(Of String)

        ' Each comma-separated segment is one sort term. An empty string, a trailing comma or ",,"
        ' produces an empty segment, which fails the length check below.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Splitting on spaces, tabs and line breaks, with empty entries removed, tolerates
            ' extra whitespace. "ItemTypeID   DESC" gives two parts, but a third word, as in
            ' "ItemTypeID DESC X", throws.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length = 0 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

            ' Brackets are removed wherever they appear in the token, so "[ItemTypeID]" and
            ' "qItemType.[ItemTypeID]" reduce to the same text before the prefix check.
            Dim strColumn As String = astrParts(0).Replace("[", "").Replace("]", "")
            ' An optional table prefix, matched without regard to case, is dropped so that
            ' qualified and bare names compare alike.
            If strColumn.StartsWith("qItemType.", StringComparison.OrdinalIgnoreCase) Then strColumn = strColumn.Substring("qItemType.".Length)

            Dim strMatch As String = Nothing
            For Each strCandidate As String In astrColumns
                ' The match ignores case, and strMatch takes the list's spelling. "itemtypename"
                ' therefore becomes "ItemTypeName".
                If String.Equals(strCandidate, strColumn, StringComparison.OrdinalIgnoreCase) Then strMatch = strCandidate
            Next
            ' Any name not in the list stops the whole sort, and the full original expression goes
            ' into the message.
            If strMatch Is Nothing Then Throw New ApplicationException("Invalid sort column: " & strOrderBy)

            ' The direction is optional. When it is omitted no keyword is written and the server's
            ' ascending default applies.
            Dim strDirection As String = String.Empty
            If astrParts.Length = 2 Then
                strDirection = astrParts(1).ToUpperInvariant()
                ' The direction is upper-cased first, so "desc" and "Desc" are accepted. Words
                ' other than ASC and DESC throw.
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New ApplicationException("Invalid sort direction: " & strOrderBy)
                strDirection = " " & strDirection
            End If

            ' Each term is rebuilt from the matched name in brackets plus the normalized
            ' direction, for example "[ItemTypeName] DESC".
            lstTerms.Add("[" & strMatch & "]" & strDirection)
        Next

        ' Terms are joined with ", " in the caller's order. "ItemTypeID, ItemTypeName DESC" gives
        ' "[ItemTypeID], [ItemTypeName] DESC".
        Return String.Join(", ", lstTerms.ToArray)
    End Function

#End Region

End Class
