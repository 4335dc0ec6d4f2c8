Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxAttachmentType

#Region " Public Functions "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve all data from table "xAttachmentType" and return a filled dataset. 
    ''' </summary>
    ''' <returns>clsDsxAttachmentType DataSet</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachmentType

        ' Every failure here, including the '@' check and SQL errors, is rethrown as an
        ' ApplicationException holding the original as InnerException. Only ThreadAbortException
        ' passes through unwrapped. The connection lives only for this call, so the returned
        ' dataset is disconnected. Its rows sit in the table named "xAttachmentType", as Fill maps
        ' them there. The 30 second timeout equals the SqlCommand default. AddRange throws
        ' ArgumentException for a SqlParameter already held by another command's collection.
        Try
            'Create the WhereClause
            Dim aWhereClause As New List(Of String)
            'Create the Command
            Dim lstrSQL As String = _
                "SELECT [AttachmentTypeID], [AttachmentTypeDescription] " & _
                "FROM [xAttachmentType]"
            'Create the Where clause
            For Each lParam As SqlParameter In aspParams
                ' The name without its '@' doubles as the column name in the WHERE clause. A name
                ' lacking the prefix, including an empty one, stops the call before any connection
                ' is used and ends as an ApplicationException.
                If Not lParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends, so "@AttachmentTypeID" gives
                    ' "[AttachmentTypeID] = @AttachmentTypeID". The column part is not checked
                    ' here. A name that is no column fails in SQL Server as an invalid column name
                    ' and is reported through the catch below.
                    aWhereClause.Add("[" & _
                        lParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                        "] = " & lParam.ParameterName)
                End If
            Next lParam
            'Now add the where clause pieces if items exist
            If aWhereClause.Count > 0 Then
                ' Clauses are joined in argument order with AND, so every parameter must match.
                ' With no parameters there is no WHERE, and every row of the table comes back.
                ' Passing one name twice repeats both the clause and the parameter declaration,
                ' which SQL Server rejects.
                lstrSQL &= " WHERE " & Join(aWhereClause.ToArray, " AND ")
            End If

            'Use the connection
            Using lscConnection As New SqlConnection(g_strConnectionString)

                'Open the connection
                lscConnection.Open()

                'Define the command
                Using lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                    'Set the command timeout
                    lcmSelect.CommandTimeout = 30

                    'Add the parameters
                    lcmSelect.Parameters.AddRange(aspParams)

                    'Use the adapter
                    Using ladData As New SqlDataAdapter(lcmSelect)

                        'Create the Dataset
                        GetDataSet = New clsDsxAttachmentType

                        'Fill the DataSet
                        ladData.Fill(GetDataSet, "xAttachmentType")

                    End Using 'ladData As New SqlDataAdapter(lcmSelect)

                End Using 'lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                'Close the connection
                lscConnection.Close()

            End Using 'lscConnection As New SqlConnection(g_strConnectionString)

        Catch excThread As Threading.ThreadAbortException
            'Catch and allow the ThreadAbortException to exit gracefully.
            Throw

        Catch exc As Exception
            'Place breakpoint on following line to break on error.
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: " & _
                "Error retrieving data from table ""xAttachmentType"": " & _
                exc.Message, exc)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve all data from table "xAttachmentType" in a sort 
    ''' order and return a filled dataset. 
    ''' </summary>
    ''' <returns>clsDsxAttachmentType DataSet</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachmentType

        ' Same rules as the unsorted version, plus a validated ORDER BY. Failures are reported
        ' with the GetDataSet name in the message, which matters when searching logs.
        Try
            'Create the WhereClause
            Dim aWhereClause As New List(Of String)
            'Create the Command
            Dim lstrSQL As String = _
                "SELECT [AttachmentTypeID], [AttachmentTypeDescription] " & _
                "FROM [xAttachmentType]"
            'Create the Where clause
            For Each lParam As SqlParameter In aspParams
                If Not lParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lParam.ParameterName)
                Else
                    aWhereClause.Add("[" & _
                        lParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                        "] = " & lParam.ParameterName)
                End If
            Next lParam
            'Now add the where clause pieces if items exist
            If aWhereClause.Count > 0 Then
                ' An empty aspParams leaves out WHERE, so the whole table comes back in the
                ' requested order.
                lstrSQL &= " WHERE " & Join(aWhereClause.ToArray, " AND ")
            End If
            ' ORDER BY must come after WHERE, so it is appended last. CheckOrderBy runs before the
            ' connection opens, so a rejected sort order costs no round trip and reaches the
            ' caller wrapped by the catch below.
            lstrSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'Use the connection
            Using lscConnection As New SqlConnection(g_strConnectionString)

                'Open the connection
                lscConnection.Open()

                'Define the command
                Using lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                    'Set the command timeout
                    lcmSelect.CommandTimeout = 30

                    'Add the parameters
                    lcmSelect.Parameters.AddRange(aspParams)

                    'Use the adapter
                    Using ladData As New SqlDataAdapter(lcmSelect)

                        'Create the Dataset
                        GetDataSetSort = New clsDsxAttachmentType

                        'Fill the DataSet
                        ladData.Fill(GetDataSetSort, "xAttachmentType")

                    End Using 'ladData As New SqlDataAdapter(lcmSelect)

                End Using 'lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                'Close the connection
                lscConnection.Close()

            End Using 'lscConnection As New SqlConnection(g_strConnectionString)

        Catch excThread As Threading.ThreadAbortException
            'Catch and allow the ThreadAbortException to exit gracefully.
            Throw

        Catch exc As Exception
            'Place breakpoint on following line to break on error.
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: " & _
                "Error retrieving data from table ""xAttachmentType"": " & _
                exc.Message, exc)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve all data from table "xAttachmentType" using the 
    ''' "Like" operator and return a filled dataset. 
    ''' </summary>
    ''' <returns>clsDsxAttachmentType DataSet</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachmentType

        ' Same flow as GetDataSet, except that string values are matched with LIKE. Failures are
        ' reported under the GetDataSet name.
        Try
            'Create the WhereClause
            Dim aWhereClause As New List(Of String)
            'Create the Command
            Dim lstrSQL As String = _
                "SELECT [AttachmentTypeID], [AttachmentTypeDescription] " & _
                "FROM [xAttachmentType]"
            'Create the Where clause
            For Each lParam As SqlParameter In aspParams
                If Not lParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lParam.ParameterName)
                Else
                    ' Only a String value turns the test into LIKE, so the caller must put any %
                    ' or _ wildcards in the value, e.g. "Quote%" matches every value starting with
                    ' "Quote". A string with no wildcards acts as an exact match. Nothing, DBNull
                    ' and numeric values take the "=" branch, and "= NULL" matches no row under
                    ' the default ANSI_NULLS setting.
                    If TypeOf lParam.Value Is String Then
                        aWhereClause.Add("[" & _
                            lParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                            "] LIKE " & lParam.ParameterName)
                    Else
                        aWhereClause.Add("[" & _
                            lParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                            "] = " & lParam.ParameterName)
                    End If
                End If
            Next lParam
            'Now add the where clause pieces if items exist
            If aWhereClause.Count > 0 Then
                ' Each parameter narrows the result, so a LIKE on one column and an equality on
                ' another must both hold for a row.
                lstrSQL &= " WHERE " & Join(aWhereClause.ToArray, " AND ")
            End If

            'Use the connection
            Using lscConnection As New SqlConnection(g_strConnectionString)

                'Open the connection
                lscConnection.Open()

                'Define the command
                Using lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                    'Set the command timeout
                    lcmSelect.CommandTimeout = 30

                    'Add the parameters
                    lcmSelect.Parameters.AddRange(aspParams)

                    'Use the adapter
                    Using ladData As New SqlDataAdapter(lcmSelect)

                        'Create the Dataset
                        GetDataSetLike = New clsDsxAttachmentType

                        'Fill the DataSet
                        ladData.Fill(GetDataSetLike, "xAttachmentType")

                    End Using 'ladData As New SqlDataAdapter(lcmSelect)

                End Using 'lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                'Close the connection
                lscConnection.Close()

            End Using 'lscConnection As New SqlConnection(g_strConnectionString)

        Catch excThread As Threading.ThreadAbortException
            'Catch and allow the ThreadAbortException to exit gracefully.
            Throw

        Catch exc As Exception
            'Place breakpoint on following line to break on error.
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: " & _
                "Error retrieving data from table ""xAttachmentType"": " & _
                exc.Message, exc)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve all data from table "xAttachmentType" using the 
    ''' "Like" operator in a sort order and return a filled dataset. 
    ''' </summary>
    ''' <returns>clsDsxAttachmentType DataSet</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachmentType

        ' LIKE filtering and a validated sort together. WHERE is built first and ORDER BY appended
        ' after it. Failures are reported under the GetDataSet name.
        Try
            'Create the WhereClause
            Dim aWhereClause As New List(Of String)
            'Create the Command
            Dim lstrSQL As String = _
                "SELECT [AttachmentTypeID], [AttachmentTypeDescription] " & _
                "FROM [xAttachmentType]"
            'Create the Where clause
            For Each lParam As SqlParameter In aspParams
                If Not lParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lParam.ParameterName)
                Else
                    ' The choice rests on the runtime type of Value, not on SqlDbType. A parameter
                    ' holding an Integer is compared with "=" even when its column is text.
                    If TypeOf lParam.Value Is String Then
                        aWhereClause.Add("[" & _
                            lParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                            "] LIKE " & lParam.ParameterName)
                    Else
                        aWhereClause.Add("[" & _
                            lParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                            "] = " & lParam.ParameterName)
                    End If
                End If
            Next lParam
            'Now add the where clause pieces if items exist
            If aWhereClause.Count > 0 Then
                lstrSQL &= " WHERE " & Join(aWhereClause.ToArray, " AND ")
            End If
            ' A bad sort order is rejected here, before the connection opens, even when the
            ' filters would match nothing.
            lstrSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'Use the connection
            Using lscConnection As New SqlConnection(g_strConnectionString)

                'Open the connection
                lscConnection.Open()

                'Define the command
                Using lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                    'Set the command timeout
                    lcmSelect.CommandTimeout = 30

                    'Add the parameters
                    lcmSelect.Parameters.AddRange(aspParams)

                    'Use the adapter
                    Using ladData As New SqlDataAdapter(lcmSelect)

                        'Create the Dataset
                        GetDataSetLikeSort = New clsDsxAttachmentType

                        'Fill the DataSet
                        ladData.Fill(GetDataSetLikeSort, "xAttachmentType")

                    End Using 'ladData As New SqlDataAdapter(lcmSelect)

                End Using 'lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                'Close the connection
                lscConnection.Close()

            End Using 'lscConnection As New SqlConnection(g_strConnectionString)

        Catch excThread As Threading.ThreadAbortException
            'Catch and allow the ThreadAbortException to exit gracefully.
            Throw

        Catch exc As Exception
            'Place breakpoint on following line to break on error.
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: " & _
                "Error retrieving data from table ""xAttachmentType"": " & _
                exc.Message, exc)

        End Try

    End Function

#End Region 'Public Functions

#Region " Public Overloaded GetDataSet Functions "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve Row from table "xAttachmentType" and return a filled dataset. 
    ''' </summary>
    ''' <returns>clsDsxAttachmentType DataSet</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal lngAttachmentTypeID As Long) As clsDsxAttachmentType

        ' AddWithValue types a Long as bigint. An id with no match leaves the "xAttachmentType"
        ' table empty; the dataset itself is never Nothing on success.
        Try
            'Create the Command 
            Dim lstrSQL As String = _
                "SELECT [AttachmentTypeID], [AttachmentTypeDescription] " & _
                "FROM [xAttachmentType] " & _
                "WHERE [AttachmentTypeID] = @AttachmentTypeID"

            'Use the connection
            Using lscConnection As New SqlConnection(g_strConnectionString)

                'Open the connection
                lscConnection.Open()

                'Define the command
                Using lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                    'Set the command timeout
                    lcmSelect.CommandTimeout = 30

                    'Add the parameters
                    lcmSelect.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)

                    'Create the adapter
                    Using ladData As New SqlDataAdapter(lcmSelect)

                        'Create the Dataset
                        GetDataSet = New clsDsxAttachmentType

                        'Fill the DataSet
                        ladData.Fill(GetDataSet, "xAttachmentType")

                    End Using 'ladData As New SqlDataAdapter(lcmSelect)

                End Using 'lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                'Close the connection
                lscConnection.Close()

            End Using 'lscConnection As New SqlConnection(g_strConnectionString)

        Catch excThread As Threading.ThreadAbortException
            'Catch and allow the ThreadAbortException to exit gracefully.
            Throw

        Catch exc As Exception
            'Place breakpoint on following line to break on error.
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                exc.Message, exc)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve Row from table "xAttachmentType" in a sort order 
    ''' and return a filled dataset. 
    ''' </summary>
    ''' <returns>clsDsxAttachmentType DataSet</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal lngAttachmentTypeID As Long) As clsDsxAttachmentType

        ' The sort order is validated and applied even though only rows with this id are read. An
        ' invalid sort order throws whether or not the id exists.
        Try
            'Create the Command 
            Dim lstrSQL As String = _
                "SELECT [AttachmentTypeID], [AttachmentTypeDescription] " & _
                "FROM [xAttachmentType] " & _
                "WHERE [AttachmentTypeID] = @AttachmentTypeID " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            'Use the connection
            Using lscConnection As New SqlConnection(g_strConnectionString)

                'Open the connection
                lscConnection.Open()

                'Define the command
                Using lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                    'Set the command timeout
                    lcmSelect.CommandTimeout = 30

                    'Add the parameters
                    lcmSelect.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)

                    'Create the adapter
                    Using ladData As New SqlDataAdapter(lcmSelect)

                        'Create the Dataset
                        GetDataSetSort = New clsDsxAttachmentType

                        'Fill the DataSet
                        ladData.Fill(GetDataSetSort, "xAttachmentType")

                    End Using 'ladData As New SqlDataAdapter(lcmSelect)

                End Using 'lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                'Close the connection
                lscConnection.Close()

            End Using 'lscConnection As New SqlConnection(g_strConnectionString)

        Catch excThread As Threading.ThreadAbortException
            'Catch and allow the ThreadAbortException to exit gracefully.
            Throw

        Catch exc As Exception
            'Place breakpoint on following line to break on error.
            Throw New ApplicationException("clsDbxAttachmentType.GetDataSet: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                exc.Message, exc)

        End Try

    End Function

#End Region 'Public Overloaded GetDataSet Functions

#Region " Public GetRecord Functions "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve Row from table "xAttachmentType" and return a filled dataset. 
    ''' </summary>
    ''' <returns>clsDsxAttachmentType DataSet</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal lngAttachmentTypeID As Long) As clsDsxAttachmentType

        ' Same query as GetDataSet(Long), but failures are reported under the GetRecord name.
        Try
            'Create the Command 
            Dim lstrSQL As String = _
                "SELECT [AttachmentTypeID], [AttachmentTypeDescription] " & _
                "FROM [xAttachmentType] " & _
                "WHERE [AttachmentTypeID] = @AttachmentTypeID"

            'Use the connection
            Using lscConnection As New SqlConnection(g_strConnectionString)

                'Open the connection
                lscConnection.Open()

                'Define the command
                Using lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                    'Set the command timeout
                    lcmSelect.CommandTimeout = 30

                    'Add the parameters
                    lcmSelect.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)

                    'Create the adapter
                    Using ladData As New SqlDataAdapter(lcmSelect)

                        'Create the Dataset
                        GetRecord = New clsDsxAttachmentType

                        'Fill the DataSet
                        ladData.Fill(GetRecord, "xAttachmentType")

                    End Using 'ladData As New SqlDataAdapter(lcmSelect)

                End Using 'lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                'Close the connection
                lscConnection.Close()

            End Using 'lscConnection As New SqlConnection(g_strConnectionString)

        Catch excThread As Threading.ThreadAbortException
            'Catch and allow the ThreadAbortException to exit gracefully.
            Throw

        Catch exc As Exception
            'Place breakpoint on following line to break on error.
            Throw New ApplicationException("clsDbxAttachmentType.GetRecord: " & _
                "Error retrieving data from table ""xAttachmentType"": " & _
                exc.Message, exc)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve Row(s) from table "xAttachmentType" and return a 
    ''' filled dataset. 
    ''' </summary>
    ''' <returns>clsDsxAttachmentType DataSet</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachmentType

        ' Equality-only filtering, identical to GetDataSet with parameters. Failures are reported
        ' under GetRecord.
        Try
            'Create the WhereClause
            Dim aWhereClause As New List(Of String)
            'Create the Command
            Dim lstrSQL As String = _
                "SELECT [AttachmentTypeID], [AttachmentTypeDescription] " & _
                "FROM [xAttachmentType]"
            'Create the Where clause
            For Each lParam As SqlParameter In aspParams
                If Not lParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lParam.ParameterName)
                Else
                    aWhereClause.Add("[" & _
                        lParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                        "] = " & lParam.ParameterName)
                End If
            Next lParam
            'Now add the where clause pieces if items exist
            If aWhereClause.Count > 0 Then
                ' No parameters means no WHERE, so despite the name every row of the table is
                ' returned.
                lstrSQL &= " WHERE " & Join(aWhereClause.ToArray, " AND ")
            End If

            'Use the connection
            Using lscConnection As New SqlConnection(g_strConnectionString)

                'Open the connection
                lscConnection.Open()

                'Define the command
                Using lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                    'Set the command timeout
                    lcmSelect.CommandTimeout = 30

                    'Add the parameters
                    lcmSelect.Parameters.AddRange(aspParams)

                    'Use the adapter
                    Using ladData As New SqlDataAdapter(lcmSelect)

                        'Create the Dataset
                        GetRecord = New clsDsxAttachmentType

                        'Fill the DataSet
                        ladData.Fill(GetRecord, "xAttachmentType")

                    End Using 'ladData As New SqlDataAdapter(lcmSelect)

                End Using 'lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                'Close the connection
                lscConnection.Close()

            End Using 'lscConnection As New SqlConnection(g_strConnectionString)

        Catch excThread As Threading.ThreadAbortException
            'Catch and allow the ThreadAbortException to exit gracefully.
            Throw

        Catch exc As Exception
            'Place breakpoint on following line to break on error.
            Throw New ApplicationException("clsDbxAttachmentType.GetRecord: " & _
                "Error retrieving data from table ""xAttachmentType"": " & _
                exc.Message, exc)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve Row from table "xAttachmentType" and return a filled dataset
    ''' using the Like operator. 
    ''' </summary>
    ''' <returns>clsDsxAttachmentType DataSet</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachmentType

        ' LIKE is used only for String values, as in GetDataSetLike. Failures are reported under
        ' GetRecord.
        Try
            'Create the WhereClause
            Dim aWhereClause As New List(Of String)
            'Create the Command
            Dim lstrSQL As String = _
                "SELECT [AttachmentTypeID], [AttachmentTypeDescription] " & _
                "FROM [xAttachmentType]"
            'Create the Where clause
            For Each lParam As SqlParameter In aspParams
                If Not lParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lParam.ParameterName)
                Else
                    ' Wildcards are not added here. A string without % or _ behaves as an exact
                    ' match.
                    If TypeOf lParam.Value Is String Then
                        aWhereClause.Add("[" & _
                            lParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                            "] LIKE " & lParam.ParameterName)
                    Else
                        aWhereClause.Add("[" & _
                            lParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                            "] = " & lParam.ParameterName)
                    End If
                End If
            Next lParam
            'Now add the where clause pieces if items exist
            If aWhereClause.Count > 0 Then
                lstrSQL &= " WHERE " & Join(aWhereClause.ToArray, " AND ")
            End If

            'Use the connection
            Using lscConnection As New SqlConnection(g_strConnectionString)

                'Open the connection
                lscConnection.Open()

                'Define the command
                Using lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                    'Set the command timeout
                    lcmSelect.CommandTimeout = 30

                    'Add the parameters
                    lcmSelect.Parameters.AddRange(aspParams)

                    'Use the adapter
                    Using ladData As New SqlDataAdapter(lcmSelect)

                        'Create the Dataset
                        GetRecordLike = New clsDsxAttachmentType

                        'Fill the DataSet
                        ladData.Fill(GetRecordLike, "xAttachmentType")

                    End Using 'ladData As New SqlDataAdapter(lcmSelect)

                End Using 'lcmSelect As New SqlCommand(lstrSQL, lscConnection)

                'Close the connection
                lscConnection.Close()

            End Using 'lscConnection As New SqlConnection(g_strConnectionString)

        Catch excThread As Threading.ThreadAbortException
            'Catch and allow the ThreadAbortException to exit gracefully.
            Throw

        Catch exc As Exception
            'Place breakpoint on following line to break on error.
            Throw New ApplicationException("clsDbxAttachmentType.GetRecord: " & _
                "Error retrieving data from table ""xAttachmentType"": " & _
                exc.Message, exc)

        End Try

    End Function

#End Region 'Public GetRecord Functions

#Region " Public GetDataRow and GetDataTable Functions "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve Row(s) from table "xAttachmentType" and return the 
    ''' first DataRow. 
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection on which to read the table</param>
    ''' <returns>clsDrxAttachmentType DataRow</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrxAttachmentType

        'Declare return value
        GetDataRow = Nothing

        ' scConnection is used as given and is never closed or disposed here; the caller owns it.
        ' SqlDataAdapter.Fill opens a closed connection for the call and closes it again, and
        ' leaves an open one open. The connection must not have a pending local transaction,
        ' because the command is not enlisted in one and SqlClient throws.
        Try
            'Create the Command 
            Dim lstrSQL As String = _
                "SELECT [AttachmentTypeID], [AttachmentTypeDescription] " & _
                "FROM [xAttachmentType]"

            'Define the command
            Using lcmSelect As New SqlCommand(lstrSQL, scConnection)

                'Set the command timeout
                lcmSelect.CommandTimeout = 30

                'Use the adapter
                Using ladData As New SqlDataAdapter(lcmSelect)

                    'Create the DataTable
                    Using ldtData As New clsDtxAttachmentType

                        'Fill the DataTable
                        ladData.Fill(ldtData)

                        'Set the Row (if avaiable)
                        If ldtData.Rows.Count > 0 Then
                            ' No ORDER BY is sent, so which row is first is up to SQL Server. With
                            ' no rows the function returns Nothing. The cast needs
                            ' clsDtxAttachmentType to create clsDrxAttachmentType rows; an
                            ' InvalidCastException would be wrapped below. The row still refers to
                            ' ldtData, so its Table stays reachable after the Using block.
                            GetDataRow = CType(ldtData.Rows(0), clsDrxAttachmentType)
                        End If

                    End Using 'ldtData As New clsDtxAttachmentType

                End Using 'ladData As New SqlDataAdapter(lcmSelect)

            End Using 'lcmSelect As New SqlCommand(lstrSQL, scConnection)

        Catch excThread As Threading.ThreadAbortException
            'Catch and allow the ThreadAbortException to exit gracefully.
            Throw

        Catch exc As Exception
            'Place breakpoint on following line to break on error.
            Throw New ApplicationException("clsDbxAttachmentType.GetDataRow: " & _
                "Error retrieving data from table ""xAttachmentType"": " & _
                exc.Message, exc)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve Row(s) from table "xAttachmentType" and return the 
    ''' first DataRow. 
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection on which to read the table</param>
    ''' <returns>clsDrxAttachmentType DataRow</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDrxAttachmentType

        'Declare return value
        GetDataRow = Nothing

        ' Same WHERE rules as GetDataSet, on the caller's connection. Only the first matching row
        ' is kept, and Nothing means no match.
        Try
            'Create the WhereClause
            Dim aWhereClause As New List(Of String)
            'Create the Command
            Dim lstrSQL As String = _
                "SELECT [AttachmentTypeID], [AttachmentTypeDescription] " & _
                "FROM [xAttachmentType]"
            'Create the Where clause
            For Each lParam As SqlParameter In aspParams
                ' A wrong name throws here, before any command is built.
                If Not lParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lParam.ParameterName)
                Else
                    aWhereClause.Add("[" & _
                        lParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                        "] = " & lParam.ParameterName)
                End If
            Next lParam
            'Now add the where clause pieces if items exist
            If aWhereClause.Count > 0 Then
                lstrSQL &= " WHERE " & Join(aWhereClause.ToArray, " AND ")
            End If

            'Define the command
            Using lcmSelect As New SqlCommand(lstrSQL, scConnection)

                'Set the command timeout
                lcmSelect.CommandTimeout = 30

                'Add the parameters
                lcmSelect.Parameters.AddRange(aspParams)

                'Use the adapter
                Using ladData As New SqlDataAdapter(lcmSelect)

                    'Create the DataTable
                    Using ldtData As New clsDtxAttachmentType

                        'Fill the DataTable
                        ladData.Fill(ldtData)

                        'Set the Row (if avaiable)
                        If ldtData.Rows.Count > 0 Then
                            ' When several rows match, the rest are dropped and nothing signals
                            ' that more existed.
                            GetDataRow = CType(ldtData.Rows(0), clsDrxAttachmentType)
                        End If

                    End Using 'ldtData As New clsDtxAttachmentType

                End Using 'ladData As New SqlDataAdapter(lcmSelect)

            End Using 'lcmSelect As New SqlCommand(lstrSQL, scConnection)

        Catch excThread As Threading.ThreadAbortException
            'Catch and allow the ThreadAbortException to exit gracefully.
            Throw

        Catch exc As Exception
            'Place breakpoint on following line to break on error.
            Throw New ApplicationException("clsDbxAttachmentType.GetDataRow: " & _
                "Error retrieving data from table ""xAttachmentType"": " & _
                exc.Message, exc)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve Row(s) from table "xAttachmentType" using the Like 
    ''' operator and return the first DataRow. 
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection on which to read the table</param>
    ''' <returns>clsDrxAttachmentType DataRow</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDrxAttachmentType

        'Declare return value
        GetDataRowLike = Nothing

        ' LIKE for String values, equality for the rest, on the caller's connection. Failures are
        ' reported under the GetDataRow name.
        Try
            'Create the WhereClause
            Dim aWhereClause As New List(Of String)
            'Create the Command
            Dim lstrSQL As String = _
                "SELECT [AttachmentTypeID], [AttachmentTypeDescription] " & _
                "FROM [xAttachmentType]"
            'Create the Where clause
            For Each lParam As SqlParameter In aspParams
                If Not lParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lParam.ParameterName)
                Else
                    ' A string pattern like "Inv%" can match many rows, yet only one is returned.
                    If TypeOf lParam.Value Is String Then
                        aWhereClause.Add("[" & _
                            lParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                            "] LIKE " & lParam.ParameterName)
                    Else
                        aWhereClause.Add("[" & _
                            lParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                            "] = " & lParam.ParameterName)
                    End If
                End If
            Next lParam
            'Now add the where clause pieces if items exist
            If aWhereClause.Count > 0 Then
                lstrSQL &= " WHERE " & Join(aWhereClause.ToArray, " AND ")
            End If

            'Define the command
            Using lcmSelect As New SqlCommand(lstrSQL, scConnection)

                'Set the command timeout
                lcmSelect.CommandTimeout = 30

                'Add the parameters
                lcmSelect.Parameters.AddRange(aspParams)

                'Use the adapter
                Using ladData As New SqlDataAdapter(lcmSelect)

                    'Create the DataTable
                    Using ldtData As New clsDtxAttachmentType

                        'Fill the DataTable
                        ladData.Fill(ldtData)

                        'Set the Row (if avaiable)
                        If ldtData.Rows.Count > 0 Then
                            ' Without ORDER BY, the row picked among several LIKE matches can
                            ' change between calls.
                            GetDataRowLike = CType(ldtData.Rows(0), clsDrxAttachmentType)
                        End If

                    End Using 'ldtData As New clsDtxAttachmentType

                End Using 'ladData As New SqlDataAdapter(lcmSelect)

            End Using 'lcmSelect As New SqlCommand(lstrSQL, scConnection)

        Catch excThread As Threading.ThreadAbortException
            'Catch and allow the ThreadAbortException to exit gracefully.
            Throw

        Catch exc As Exception
            'Place breakpoint on following line to break on error.
            Throw New ApplicationException("clsDbxAttachmentType.GetDataRow: " & _
                "Error retrieving data from table ""xAttachmentType"": " & _
                exc.Message, exc)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve Row from table "xAttachmentType" and return a filled DataRow. 
    ''' </summary>
    ''' <returns>clsDrxAttachmentType DataRow</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngAttachmentTypeID As Long) As clsDrxAttachmentType

        'Declare return value
        GetDataRow = Nothing

        ' A lookup by id on the caller's connection. Nothing means no row has this id. The id is
        ' sent as bigint via AddWithValue.
        Try
            'Create the Command 
            Dim lstrSQL As String = _
                "SELECT [AttachmentTypeID], [AttachmentTypeDescription] " & _
                "FROM [xAttachmentType] " & _
                "WHERE [AttachmentTypeID] = @AttachmentTypeID"

            'Define the command
            Using lcmSelect As New SqlCommand(lstrSQL, scConnection)

                'Set the command timeout
                lcmSelect.CommandTimeout = 30

                'Add the parameters
                lcmSelect.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)

                'Use the adapter
                Using ladData As New SqlDataAdapter(lcmSelect)

                    'Create the DataTable
                    Using ldtData As New clsDtxAttachmentType

                        'Fill the DataTable
                        ladData.Fill(ldtData)

                        'Set the Row (if avaiable)
                        If ldtData.Rows.Count > 0 Then
                            ' If several rows share the id, only the first one returned by SQL
                            ' Server is kept.
                            GetDataRow = CType(ldtData.Rows(0), clsDrxAttachmentType)
                        End If

                    End Using 'ldtData As New clsDtxAttachmentType

                End Using 'ladData As New SqlDataAdapter(lcmSelect)

            End Using 'lcmSelect As New SqlCommand(lstrSQL, scConnection)

        Catch excThread As Threading.ThreadAbortException
            'Catch and allow the ThreadAbortException to exit gracefully.
            Throw

        Catch exc As Exception
            'Place breakpoint on following line to break on error.
            Throw New ApplicationException("clsDbxAttachmentType.GetDataRow: " & _
                "Error retrieving data from table ""xAttachmentType"": " & _
                exc.Message, exc)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve Row from table "xAttachmentType" and return a filled DataTable. 
    ''' </summary>
    ''' <returns>clsDtxAttachmentType DataTable</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtxAttachmentType

        ' Reads the whole table without a filter on the caller's connection, which stays as the
        ' caller left it. An empty table gives an empty typed table, not Nothing.
        Try
            'Create the Command 
            Dim lstrSQL As String = _
                "SELECT [AttachmentTypeID], [AttachmentTypeDescription] " & _
                "FROM [xAttachmentType]"

            'Define the command
            Using lcmSelect As New SqlCommand(lstrSQL, scConnection)

                'Set the command timeout
                lcmSelect.CommandTimeout = 30

                'Use the adapter
                Using ladData As New SqlDataAdapter(lcmSelect)

                    'Create the DataTable
                    GetDataTable = New clsDtxAttachmentType

                    'Fill the DataTable
                    ladData.Fill(GetDataTable)

                End Using 'ladData As New SqlDataAdapter(lcmSelect)

            End Using 'lcmSelect As New SqlCommand(lstrSQL, scConnection)

        Catch excThread As Threading.ThreadAbortException
            'Catch and allow the ThreadAbortException to exit gracefully.
            Throw

        Catch exc As Exception
            'Place breakpoint on following line to break on error.
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: " & _
                "Error retrieving data from table ""xAttachmentType"": " & _
                exc.Message, exc)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve Row from table "xAttachmentType" and return a filled DataTable in a 
    ''' sort order. 
    ''' </summary>
    ''' <returns>clsDtxAttachmentType DataTable</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection) As clsDtxAttachmentType

        ' The sort order is validated before the command runs. A rejected one throws an
        ' ApplicationException without touching scConnection. Failures are reported under the
        ' GetDataTable name.
        Try
            'Create the Command 
            Dim lstrSQL As String = _
                "SELECT [AttachmentTypeID], [AttachmentTypeDescription] " & _
                "FROM [xAttachmentType] ORDER BY " & CheckOrderBy(strOrderBy)

            'Define the command
            Using lcmSelect As New SqlCommand(lstrSQL, scConnection)

                'Set the command timeout
                lcmSelect.CommandTimeout = 30

                'Use the adapter
                Using ladData As New SqlDataAdapter(lcmSelect)

                    'Create the DataTable
                    GetDataTableSort = New clsDtxAttachmentType

                    'Fill the DataTable
                    ladData.Fill(GetDataTableSort)

                End Using 'ladData As New SqlDataAdapter(lcmSelect)

            End Using 'lcmSelect As New SqlCommand(lstrSQL, scConnection)

        Catch excThread As Threading.ThreadAbortException
            'Catch and allow the ThreadAbortException to exit gracefully.
            Throw

        Catch exc As Exception
            'Place breakpoint on following line to break on error.
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: " & _
                "Error retrieving data from table ""xAttachmentType"": " & _
                exc.Message, exc)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve Row from table "xAttachmentType" and return a filled DataTable. 
    ''' </summary>
    ''' <returns>clsDtxAttachmentType DataTable</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtxAttachmentType

        ' Equality filters on the caller's connection. An empty aspParams returns every row.
        Try
            'Create the WhereClause
            Dim aWhereClause As New List(Of String)
            'Create the Command
            Dim lstrSQL As String = _
                "SELECT [AttachmentTypeID], [AttachmentTypeDescription] " & _
                "FROM [xAttachmentType]"
            'Create the Where clause
            For Each lParam As SqlParameter In aspParams
                ' The '@' check runs for every parameter before the command exists, so one bad
                ' name rejects the whole call.
                If Not lParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lParam.ParameterName)
                Else
                    ' The clause is built from the name alone; the value is sent as a parameter
                    ' and never enters the SQL text.
                    aWhereClause.Add("[" & _
                        lParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                        "] = " & lParam.ParameterName)
                End If
            Next lParam
            'Now add the where clause pieces if items exist
            If aWhereClause.Count > 0 Then
                ' All clauses are combined with AND, so adding a parameter can only narrow the
                ' result.
                lstrSQL &= " WHERE " & Join(aWhereClause.ToArray, " AND ")
            End If

            'Define the command
            Using lcmSelect As New SqlCommand(lstrSQL, scConnection)

                'Set the command timeout
                lcmSelect.CommandTimeout = 30

                'Add the parameters
                lcmSelect.Parameters.AddRange(aspParams)

                'Use the adapter
                Using ladData As New SqlDataAdapter(lcmSelect)

                    'Create the DataTable
                    GetDataTable = New clsDtxAttachmentType

                    'Fill the DataTable
                    ladData.Fill(GetDataTable)

                End Using 'ladData As New SqlDataAdapter(lcmSelect)

            End Using 'lcmSelect As New SqlCommand(lstrSQL, scConnection)

        Catch excThread As Threading.ThreadAbortException
            'Catch and allow the ThreadAbortException to exit gracefully.
            Throw

        Catch exc As Exception
            'Place breakpoint on following line to break on error.
            Throw New ApplicationException("clsDbxAttachmentType.GetDataTable: " & _
                "Error retrieving data from table ""xAttachmentType"": " & _
                exc.Message, exc)

        End Try

    End Function

#End Region 'Public GetDataRow and GetDataTable Functions

#Region " Private Functions "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Allow only column names, brackets, commas and sort directions in a sort order. 
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' The pattern accepts a comma-separated list of one or more column names, each optionally
        ' followed by ASC or DESC. For example "[AttachmentTypeDescription] DESC,
        ' AttachmentTypeID" passes. A value with a quote, semicolon, parenthesis, hyphen or further
        ' word fails. An empty or blank string fails too, and Nothing makes Regex.IsMatch throw
        ' ArgumentNullException.
        If Not Regex.IsMatch(strOrderBy, "^\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If

        ' The text comes back unchanged and goes into the SQL as written. Column names and
        ' keywords are not checked against the table here, so an unknown column or a misplaced
        ' word only fails when SQL Server parses the statement.
        Return strOrderBy

    End Function

#End Region 'Private Functions

End Class 'Partial Friend NotInheritable Class clsDbxAttachmentType
