' Reads and updates rows of the SQL Server table xAttachmentType through shared methods that each
' build a command, run it and return typed results. Every read opens its own connection from
' g_strConnectionString. The two Update overloads run on a connection and transaction that the
' caller supplies, so several writes can commit or roll back together. The ParamArray overloads
' turn each SqlParameter name into a column test and join the tests with AND. The Sort overloads
' pass the caller's ORDER BY text through CheckOrderByAttachmentType before appending it. Any
' failure other than a thread abort is rethrown as an ApplicationException whose message names the
' table, with the original exception kept as the inner exception.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbxAttachmentType

#Region " Fields Constants "

#End Region

#Region " Update "

    ''' <summary>
    ''' Writes the description held in drRow back to the row whose AttachmentTypeID matches drRow's
    ''' ID. It runs inside the caller's connection and transaction, and the connection must already
    ''' be open because the method never opens it. The ID column serves only as the match key and is
    ''' never changed. If no row matches, that is not an error: ExecuteNonQuery simply affects
    ''' nothing.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrxAttachmentType)
        Try
            Dim strSQL As String = "UPDATE [xAttachmentType]" & _
                                   " SET [AttachmentTypeDescription] = @AttachmentTypeDescription" & _
                                   " WHERE [AttachmentTypeID] = @AttachmentTypeID"
            Using cmTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds is also SqlCommand's default. A statement that runs longer fails
                ' with a timeout, which the catch below wraps.
                cmTemp.CommandTimeout = 30
                ' Values are read from the row through the field-name constants. A DBNull
                ' description is sent as SQL NULL.
                cmTemp.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAttachmentTypeID)
                cmTemp.Parameters.Add("@AttachmentTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNameAttachmentTypeDescription)
                cmTemp.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As ThreadAbortException
            ' This is caught separately so that an aborting thread is not wrapped in the
            ' ApplicationException below, and callers still see the abort itself.
            Throw 'Re-throw ThreadAbortException.
        Catch exError As Exception
            ' Wrapping keeps the original as InnerException, so the SqlException and its error
            ' number stay reachable.
            Throw New ApplicationException("clsDbxAttachmentType.Update: Error updating record in table ""xAttachmentType"": " & exError.Message, exError)
        End Try
    End Sub

    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngAttachmentTypeID As Long, ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim aryUpdateFields As New List(Of String)
        Try
            For Each sprTemp As SqlParameter In aspParams
                ' The check runs before any SQL is sent, so a badly named parameter stops the
                ' whole call without touching the table.
                If Not sprTemp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprTemp.ParameterName)
                ' TrimStart removes only leading '@' characters to form the bracketed column. The
                ' right side keeps the full name so that it binds to the same parameter.
                aryUpdateFields.Add("[" & sprTemp.ParameterName.TrimStart("@"c) & "] = " & sprTemp.ParameterName)
            Next sprTemp

            'Build SQL UPDATE statement with the specified parameters.
            strSQL = "UPDATE [xAttachmentType]" & _
                     " SET " & String.Join(", ", aryUpdateFields.ToArray()) & _
                     " WHERE [AttachmentTypeID] = @AttachmentTypeID"
            Using cmTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                cmTemp.CommandTimeout = 30
                ' The method adds the key parameter itself, so callers pass only the columns they
                ' want to change. It is typed BigInt to match the Long argument.
                cmTemp.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID
                ' AddRange attaches the caller's own SqlParameter objects. ADO.NET lets a
                ' parameter belong to only one collection at a time, so fresh instances should be
                ' passed to each call.
                cmTemp.Parameters.AddRange(aspParams)
                cmTemp.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw 'Re-throw ThreadAbortException.
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachmentType.Update: Error updating record in table ""xAttachmentType"": " & exError.Message, exError)
        End Try
    End Sub

#End Region

#Region " GetDataRow "

    ''' <summary>
    ''' Loads every row of the table on a private connection and returns only the first row, or
    ''' Nothing when the table is empty. With no ORDER BY, the server decides which row comes first,
    ''' so the result is predictable only when the table holds a single row.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrxAttachmentType
        Dim drResult As clsDrxAttachmentType = Nothing
        Try
            Dim strSQL As String = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"
            Using scTemp As New SqlConnection(g_strConnectionString)
                ' Each read method owns its connection from open to dispose and takes no part in
                ' any caller's transaction.
                scTemp.Open()
                Using cmTemp As New SqlCommand(strSQL, scTemp)
                    cmTemp.CommandTimeout = 30
                    Using daTemp As New SqlDataAdapter(cmTemp)
                        Using dtTemp As New clsDtxAttachmentType()
                            ' Fill matches the result columns by name to the columns of the typed
                            ' table.
                            daTemp.Fill(dtTemp)
                            If dtTemp.Rows.Count > 0 Then
                                ' DirectCast throws InvalidCastException, wrapped below, if a row
                                ' is not a clsDrxAttachmentType. The returned row keeps its Table
                                ' reference to dtTemp after this block ends.
                                drResult = DirectCast(dtTemp.Rows(0), clsDrxAttachmentType)
                            End If
                        End Using
                    End Using
                End Using
                ' This line is reached only on success. If anything throws, the Using block still
                ' closes the connection when it disposes it.
                scTemp.Close()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw 'Re-throw ThreadAbortException.
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataRow: Error retrieving data from table ""xAttachmentType"": " & exError.Message, exError)
        End Try
        ' Nothing here means no row was found. Errors never produce Nothing; they always throw.
        Return drResult
    End Function

    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsDrxAttachmentType
        Dim drResult As clsDrxAttachmentType = Nothing
        Try
            Dim strSQL As String
            Dim sprTemp As SqlParameter
            Dim aryWhereFields As New List(Of String)
            strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"
            For Each sprTemp In aspParams
                If Not sprTemp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprTemp.ParameterName)
                ' Trim strips '@' from both ends, unlike the TrimStart in Update. Under SQL
                ' Server's default ANSI_NULLS setting, a comparison with a DBNull value never
                ' matches, so NULL columns cannot be found this way.
                aryWhereFields.Add("[" & sprTemp.ParameterName.Trim("@"c) & "] = " & sprTemp.ParameterName)
            Next sprTemp
            If aryWhereFields.Count > 0 Then
                ' Join is the Visual Basic runtime function. It gives the same text as the
                ' String.Join used in Update.
                strSQL = strSQL & " WHERE " & Join(aryWhereFields.ToArray(), " AND ")
            End If
            Using scTemp As New SqlConnection(g_strConnectionString)
                scTemp.Open()
                Using cmTemp As New SqlCommand(strSQL, scTemp)
                    cmTemp.CommandTimeout = 30
                    cmTemp.Parameters.AddRange(aspParams)
                    Using daTemp As New SqlDataAdapter(cmTemp)
                        Using dtTemp As New clsDtxAttachmentType()
                            daTemp.Fill(dtTemp)
                            If dtTemp.Rows.Count > 0 Then
                                drResult = DirectCast(dtTemp.Rows(0), clsDrxAttachmentType)
                            End If
                        End Using
                    End Using
                End Using
                scTemp.Close()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw 'Re-throw ThreadAbortException.
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataRow: Error retrieving data from table ""xAttachmentType"": " & exError.Message, exError)
        End Try
        Return drResult
    End Function

    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsDrxAttachmentType
        Dim drResult As clsDrxAttachmentType = Nothing
        Try
            Dim strSQL As String
            Dim sprTemp As SqlParameter
            Dim aryWhereFields As New List(Of String)
            strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"
            For Each sprTemp In aspParams
                If Not sprTemp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprTemp.ParameterName)
                ' The test looks at the runtime type of Value, not at SqlDbType. A String held in
                ' a parameter typed as a number still uses LIKE, and a DBNull value takes the =
                ' branch.
                If TypeOf sprTemp.Value Is String Then
                    aryWhereFields.Add("[" & sprTemp.ParameterName.Trim("@"c) & "] LIKE " & sprTemp.ParameterName)
                Else
                    aryWhereFields.Add("[" & sprTemp.ParameterName.Trim("@"c) & "] = " & sprTemp.ParameterName)
                End If
            Next sprTemp
            If aryWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryWhereFields.ToArray(), " AND ")
            End If
            Using scTemp As New SqlConnection(g_strConnectionString)
                scTemp.Open()
                Using cmTemp As New SqlCommand(strSQL, scTemp)
                    cmTemp.CommandTimeout = 30
                    cmTemp.Parameters.AddRange(aspParams)
                    Using daTemp As New SqlDataAdapter(cmTemp)
                        Using dtTemp As New clsDtxAttachmentType()
                            daTemp.Fill(dtTemp)
                            If dtTemp.Rows.Count > 0 Then
                                drResult = DirectCast(dtTemp.Rows(0), clsDrxAttachmentType)
                            End If
                        End Using
                    End Using
                End Using
                scTemp.Close()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw 'Re-throw ThreadAbortException.
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataRow: Error retrieving data from table ""xAttachmentType"": " & exError.Message, exError)
        End Try
        Return drResult
    End Function

    Friend Shared Function GetDataRow(lngAttachmentTypeID As Long) As clsDrxAttachmentType
        Dim drResult As clsDrxAttachmentType = Nothing
        Try
            Dim strSQL As String = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType] WHERE [AttachmentTypeID] = @AttachmentTypeID"
            Using scTemp As New SqlConnection(g_strConnectionString)
                scTemp.Open()
                Using cmTemp As New SqlCommand(strSQL, scTemp)
                    cmTemp.CommandTimeout = 30
                    ' AddWithValue infers BigInt from the Long argument, the same type that Update
                    ' sets explicitly.
                    cmTemp.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)
                    Using daTemp As New SqlDataAdapter(cmTemp)
                        Using dtTemp As New clsDtxAttachmentType()
                            daTemp.Fill(dtTemp)
                            If dtTemp.Rows.Count > 0 Then
                                drResult = DirectCast(dtTemp.Rows(0), clsDrxAttachmentType)
                            End If
                        End Using
                    End Using
                End Using
                scTemp.Close()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw 'Re-throw ThreadAbortException.
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataRow: Error retrieving data from table ""xAttachmentType"": " & exError.Message, exError)
        End Try
        Return drResult
    End Function

#End Region

#Region " GetDataTable "

    ''' <summary>
    ''' Returns all rows of the table in a new typed table. When xAttachmentType has no rows, an
    ''' empty table comes back, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtxAttachmentType
        Dim dtResult As clsDtxAttachmentType
        Try
            Dim strSQL As String = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"
            Using scTemp As New SqlConnection(g_strConnectionString)
                scTemp.Open()
                Using cmTemp As New SqlCommand(strSQL, scTemp)
                    cmTemp.CommandTimeout = 30
                    Using daTemp As New SqlDataAdapter(cmTemp)
                        ' The table is not disposed here because the caller receives it and owns
                        ' it from then on.
                        dtResult = New clsDtxAttachmentType()
                        daTemp.Fill(dtResult)
                    End Using
                End Using
                scTemp.Close()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw 'Re-throw ThreadAbortException.
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & exError.Message, exError)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Returns all rows ordered by strOrderBy. CheckOrderByAttachmentType validates the text while
    ''' the SQL string is built, before any connection is opened. Example:
    ''' "AttachmentTypeDescription DESC" gives SELECT ... FROM [xAttachmentType] ORDER BY
    ''' AttachmentTypeDescription DESC.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String) As clsDtxAttachmentType
        Dim dtResult As clsDtxAttachmentType
        Try
            Dim strSQL As String = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType] ORDER BY " & CheckOrderByAttachmentType(strOrderBy)
            Using scTemp As New SqlConnection(g_strConnectionString)
                scTemp.Open()
                Using cmTemp As New SqlCommand(strSQL, scTemp)
                    cmTemp.CommandTimeout = 30
                    Using daTemp As New SqlDataAdapter(cmTemp)
                        dtResult = New clsDtxAttachmentType()
                        daTemp.Fill(dtResult)
                    End Using
                End Using
                scTemp.Close()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw 'Re-throw ThreadAbortException.
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & exError.Message, exError)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Returns every row whose columns equal all the supplied parameter values, using the same
    ''' name-to-column rule as GetDataRow. An empty parameter list returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsDtxAttachmentType
        Dim dtResult As clsDtxAttachmentType
        Try
            Dim strSQL As String
            Dim sprTemp As SqlParameter
            Dim aryWhereFields As New List(Of String)
            strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"
            For Each sprTemp In aspParams
                If Not sprTemp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprTemp.ParameterName)
                aryWhereFields.Add("[" & sprTemp.ParameterName.Trim("@"c) & "] = " & sprTemp.ParameterName)
            Next sprTemp
            If aryWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryWhereFields.ToArray(), " AND ")
            End If
            Using scTemp As New SqlConnection(g_strConnectionString)
                scTemp.Open()
                Using cmTemp As New SqlCommand(strSQL, scTemp)
                    cmTemp.CommandTimeout = 30
                    cmTemp.Parameters.AddRange(aspParams)
                    Using daTemp As New SqlDataAdapter(cmTemp)
                        dtResult = New clsDtxAttachmentType()
                        daTemp.Fill(dtResult)
                    End Using
                End Using
                scTemp.Close()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw 'Re-throw ThreadAbortException.
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & exError.Message, exError)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Applies the same filtering as the ParamArray GetDataTable and appends the validated ORDER BY
    ''' after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDtxAttachmentType
        Dim dtResult As clsDtxAttachmentType
        Try
            Dim strSQL As String
            Dim sprTemp As SqlParameter
            Dim aryWhereFields As New List(Of String)
            strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"
            For Each sprTemp In aspParams
                If Not sprTemp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprTemp.ParameterName)
                aryWhereFields.Add("[" & sprTemp.ParameterName.Trim("@"c) & "] = " & sprTemp.ParameterName)
            Next sprTemp
            If aryWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryWhereFields.ToArray(), " AND ")
            End If
            ' ORDER BY is appended last because SQL requires it after WHERE. A validation failure
            ' throws before the connection opens and is wrapped like any other error.
            strSQL = strSQL & " ORDER BY " & CheckOrderByAttachmentType(strOrderBy)
            Using scTemp As New SqlConnection(g_strConnectionString)
                scTemp.Open()
                Using cmTemp As New SqlCommand(strSQL, scTemp)
                    cmTemp.CommandTimeout = 30
                    cmTemp.Parameters.AddRange(aspParams)
                    Using daTemp As New SqlDataAdapter(cmTemp)
                        dtResult = New clsDtxAttachmentType()
                        daTemp.Fill(dtResult)
                    End Using
                End Using
                scTemp.Close()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw 'Re-throw ThreadAbortException.
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & exError.Message, exError)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Returns all rows that match the parameters, using LIKE for String values and = for the rest,
    ''' as GetDataRowLike does. The value is used as the pattern unchanged, so the caller must
    ''' escape a literal % or _, for example as [%].
    ''' </summary>
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsDtxAttachmentType
        Dim dtResult As clsDtxAttachmentType
        Try
            Dim strSQL As String
            Dim sprTemp As SqlParameter
            Dim aryWhereFields As New List(Of String)
            strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"
            For Each sprTemp In aspParams
                If Not sprTemp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprTemp.ParameterName)
                If TypeOf sprTemp.Value Is String Then
                    aryWhereFields.Add("[" & sprTemp.ParameterName.Trim("@"c) & "] LIKE " & sprTemp.ParameterName)
                Else
                    aryWhereFields.Add("[" & sprTemp.ParameterName.Trim("@"c) & "] = " & sprTemp.ParameterName)
                End If
            Next sprTemp
            If aryWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryWhereFields.ToArray(), " AND ")
            End If
            Using scTemp As New SqlConnection(g_strConnectionString)
                scTemp.Open()
                Using cmTemp As New SqlCommand(strSQL, scTemp)
                    cmTemp.CommandTimeout = 30
                    cmTemp.Parameters.AddRange(aspParams)
                    Using daTemp As New SqlDataAdapter(cmTemp)
                        dtResult = New clsDtxAttachmentType()
                        daTemp.Fill(dtResult)
                    End Using
                End Using
                scTemp.Close()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw 'Re-throw ThreadAbortException.
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & exError.Message, exError)
        End Try
        Return dtResult
    End Function

    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDtxAttachmentType
        Dim dtResult As clsDtxAttachmentType
        Try
            Dim strSQL As String
            Dim sprTemp As SqlParameter
            Dim aryWhereFields As New List(Of String)
            strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"
            For Each sprTemp In aspParams
                If Not sprTemp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprTemp.ParameterName)
                If TypeOf sprTemp.Value Is String Then
                    aryWhereFields.Add("[" & sprTemp.ParameterName.Trim("@"c) & "] LIKE " & sprTemp.ParameterName)
                Else
                    aryWhereFields.Add("[" & sprTemp.ParameterName.Trim("@"c) & "] = " & sprTemp.ParameterName)
                End If
            Next sprTemp
            If aryWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryWhereFields.ToArray(), " AND ")
            End If
            strSQL = strSQL & " ORDER BY " & CheckOrderByAttachmentType(strOrderBy)
            Using scTemp As New SqlConnection(g_strConnectionString)
                scTemp.Open()
                Using cmTemp As New SqlCommand(strSQL, scTemp)
                    cmTemp.CommandTimeout = 30
                    cmTemp.Parameters.AddRange(aspParams)
                    Using daTemp As New SqlDataAdapter(cmTemp)
                        dtResult = New clsDtxAttachmentType()
                        daTemp.Fill(dtResult)
                    End Using
                End Using
                scTemp.Close()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw 'Re-throw ThreadAbortException.
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & exError.Message, exError)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Returns a table holding the row with this ID, or an empty table when there is none.
    ''' GetDataRow(Long) runs the same query but returns the row object itself.
    ''' </summary>
    Friend Shared Function GetDataTable(lngAttachmentTypeID As Long) As clsDtxAttachmentType
        Dim dtResult As clsDtxAttachmentType
        Try
            Dim strSQL As String = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType] WHERE [AttachmentTypeID] = @AttachmentTypeID"
            Using scTemp As New SqlConnection(g_strConnectionString)
                scTemp.Open()
                Using cmTemp As New SqlCommand(strSQL, scTemp)
                    cmTemp.CommandTimeout = 30
                    cmTemp.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)
                    Using daTemp As New SqlDataAdapter(cmTemp)
                        dtResult = New clsDtxAttachmentType()
                        daTemp.Fill(dtResult)
                    End Using
                End Using
                scTemp.Close()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw 'Re-throw ThreadAbortException.
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & exError.Message, exError)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Uses the same ID filter as GetDataTable(Long), with the validated ORDER BY appended.
    ''' strOrderBy comes first, matching the other Sort overloads.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, lngAttachmentTypeID As Long) As clsDtxAttachmentType
        Dim dtResult As clsDtxAttachmentType
        Try
            Dim strSQL As String = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType] WHERE [AttachmentTypeID] = @AttachmentTypeID ORDER BY " & CheckOrderByAttachmentType(strOrderBy)
            Using scTemp As New SqlConnection(g_strConnectionString)
                scTemp.Open()
                Using cmTemp As New SqlCommand(strSQL, scTemp)
                    cmTemp.CommandTimeout = 30
                    cmTemp.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)
                    Using daTemp As New SqlDataAdapter(cmTemp)
                        dtResult = New clsDtxAttachmentType()
                        daTemp.Fill(dtResult)
                    End Using
                End Using
                scTemp.Close()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw 'Re-throw ThreadAbortException.
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: Error retrieving data from table ""xAttachmentType"": " & exError.Message, exError)
        End Try
        Return dtResult
    End Function

#End Region

#Region " GetDataSet "

    ''' <summary>
    ''' Returns every row of the table inside a new typed data set rather than a bare table.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsxAttachmentType
        Dim dsResult As clsDsxAttachmentType
        Try
            Dim strSQL As String = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"
            Using scTemp As New SqlConnection(g_strConnectionString)
                scTemp.Open()
                Using cmTemp As New SqlCommand(strSQL, scTemp)
                    cmTemp.CommandTimeout = 30
                    Using daTemp As New SqlDataAdapter(cmTemp)
                        dsResult = New clsDsxAttachmentType()
                        ' Fill uses the name xAttachmentType to choose the target table in the
                        ' set. If the set has no table by that name, Fill creates one.
                        daTemp.Fill(dsResult, "xAttachmentType")
                    End Using
                End Using
                scTemp.Close()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw 'Re-throw ThreadAbortException.
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: Error retrieving data from table ""xAttachmentType"": " & exError.Message, exError)
        End Try
        Return dsResult
    End Function

    ''' <summary>
    ''' Works like GetDataTableSort but returns a data set. Rows reach the set's table in the
    ''' validated order.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsxAttachmentType
        Dim dsResult As clsDsxAttachmentType
        Try
            Dim strSQL As String = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType] ORDER BY " & CheckOrderByAttachmentType(strOrderBy)
            Using scTemp As New SqlConnection(g_strConnectionString)
                scTemp.Open()
                Using cmTemp As New SqlCommand(strSQL, scTemp)
                    cmTemp.CommandTimeout = 30
                    Using daTemp As New SqlDataAdapter(cmTemp)
                        dsResult = New clsDsxAttachmentType()
                        daTemp.Fill(dsResult, "xAttachmentType")
                    End Using
                End Using
                scTemp.Close()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw 'Re-throw ThreadAbortException.
        Catch exError As Exception
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: Error retrieving data from table ""xAttachmentType"": " & exError.Message, exError)
        End Try
        Return dsResult
    End Function

#End Region

#Region " Helpers "

    'Allows only the table's columns, optionally bracketed and followed by ASC or DESC.
    Private Shared Function CheckOrderByAttachmentType(strOrderBy As String) As String
        ' Only these two column names are accepted. Names are compared without regard to case,
        ' after any surrounding brackets are removed.
        Dim astrColumns() As String = {FieldNameAttachmentTypeID, FieldNameAttachmentTypeDescription}
        ' Each comma-separated term is checked on its own. A term must be a column name, alone or
        ' followed by a single ASC or DESC. Example: "[AttachmentTypeDescription] desc,
        ' AttachmentTypeID" passes both terms, but "AttachmentTypeID DESC, " fails because its
        ' empty last term splits into zero parts.
        For Each strTerm As String In Split(strOrderBy, ",")
            ' Splitting on spaces with RemoveEmptyEntries lets repeated spaces pass. Tabs are not
            ' separators, so a term containing a tab stays one part, and that part is not a column
            ' name.
            Dim astrParts() As String = Trim(strTerm).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' A Nothing or empty strOrderBy splits into one empty term, which fails here, so the
            ' ORDER BY clause is never left empty.
            If astrParts.Length = 0 OrElse astrParts.Length > 2 _
               OrElse Not astrColumns.Contains(astrParts(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase) _
               OrElse (astrParts.Length = 2 AndAlso Not {"ASC", "DESC"}.Contains(astrParts(1), StringComparer.OrdinalIgnoreCase)) Then
                ' The message quotes the whole expression, not just the term that failed.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next strTerm
        ' Once every term has passed, the original text is returned unchanged, brackets and
        ' spacing included, and the caller pastes it into the SQL.
        Return strOrderBy
    End Function

#End Region

End Class
