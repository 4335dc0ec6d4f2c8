#Region " Imports "

Imports System.Data.SqlClient

#End Region

''' -----------------------------------------------------------------------------
''' <summary>
'''   Retrieves, saves and deletes data from the table "qMessageTemplate"
''' </summary>
''' <remarks>
'''     Class:    clsDbqMessageTemplate
'''     Created:  5/3/2021 8:13:26 PM
'''     Modified: 5/3/2021 8:13:26 PM
''' </remarks>
''' -----------------------------------------------------------------------------
Partial Friend NotInheritable Class clsDbqMessageTemplate


#Region " Public Methods "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Populates a DataSet with data from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intMessageTemplateID As Integer)

        ' Uses its own connection built from g_strConnectionString, so it never takes part in a
        ' caller's transaction. The sort expression is validated while the SQL is built, before
        ' the connection is opened.
        Try
            ' Build the SQL SELECT Statement that will return the data values
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate] WHERE [MessageTemplateID] = @MessageTemplateID ORDER BY " & ValidateOrderBy7(strOrderBy)

            ' Call the Fill method
            Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                scConnection.Open()
                Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

                    ' Set the command timeout
                    cmdSqlCommand.CommandTimeout = 30

                    ' Create parameters
                    cmdSqlCommand.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)

                    ' Rows are added to the "qMessageTemplate" table of the DataSet, which is
                    ' created if absent. If that table already exists without a primary key,
                    ' filling it again appends duplicate rows instead of replacing them.
                    Using daSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSqlCommand)

                        ' Execute the SQL SELECT Statement and fill the DataSet
                        daSqlDataAdapter.Fill(dsDataSet, "qMessageTemplate")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            ' Thread aborts are passed on unchanged by the catch above, so only other errors are
            ' wrapped here, with the original kept as InnerException. Every loading overload
            ' reports its errors under the name "clsDbqMessageTemplate.Fill".
            Throw New ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Populates a DataSet with data from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        ' Runs on the caller's connection and leaves its state to the caller. SqlDataAdapter.Fill
        ' opens a closed connection and closes it again afterwards, but leaves an already open
        ' connection open.
        Try
            ' Build the SQL SELECT Statement that will return the data values
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            ' Call the Fill method
            Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' Set the command timeout
                cmdSqlCommand.CommandTimeout = 30


                Using daSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSqlCommand)

                    ' Execute the SQL SELECT Statement and fill the DataSet
                    daSqlDataAdapter.Fill(dsDataSet, "qMessageTemplate")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Populates a DataSet with data from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        ' Loads every row on the caller's connection in the validated sort order.
        Try
            ' Build the SQL SELECT Statement that will return the data values
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate] ORDER BY " & ValidateOrderBy7(strOrderBy)

            ' Call the Fill method
            Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' Set the command timeout
                cmdSqlCommand.CommandTimeout = 30


                Using daSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSqlCommand)

                    ' Execute the SQL SELECT Statement and fill the DataSet
                    daSqlDataAdapter.Fill(dsDataSet, "qMessageTemplate")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Populates a DataSet with data from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Filters by the given parameters on the caller's connection; each parameter adds one
        ' equality condition on the column of the same name.
        Try
            Dim astrParamSQL As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            ' Build the SQL SELECT Statement that will return the data values
            strSQL = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            For Each spParam In aspParams
                ' The same name serves as the SQL placeholder and, once trimmed, as the column, so
                ' a leading '@' is required. The exception is raised before any command is built
                ' and is wrapped again by the catch at the end of the method.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with '@' removed, so each parameter must
                ' be named after a column: "@MessageTypeID" gives "[MessageTypeID] =
                ' @MessageTypeID". Trim strips '@' from both ends of the name.
                astrParamSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters there is no WHERE clause and every row is loaded. Several
            ' parameters are joined with AND: "@Name" and "@MessageTypeID" give "WHERE [Name] =
            ' @Name AND [MessageTypeID] = @MessageTypeID".
            If astrParamSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParamSQL.ToArray, " AND ")
            End If


            ' Call the Fill method
            Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' Set the command timeout
                cmdSqlCommand.CommandTimeout = 30


                ' The caller's SqlParameter objects become members of this command's collection.
                ' ADO.NET refuses a parameter that already belongs to another collection, so
                ' parameters passed to one call are not reusable in another.
                cmdSqlCommand.Parameters.AddRange(aspParams)

                Using daSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSqlCommand)

                    ' Execute the SQL SELECT Statement and fill the DataSet
                    daSqlDataAdapter.Fill(dsDataSet, "qMessageTemplate")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Populates a DataSet with data from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Filters as the parameter overload of Fill does, then appends the validated sort
        ' expression.
        Try
            Dim astrParamSQL As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            ' Build the SQL SELECT Statement that will return the data values
            strSQL = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrParamSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If astrParamSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParamSQL.ToArray, " AND ")
            End If

            ' ORDER BY must follow the WHERE clause, so it is appended only after the filter is
            ' complete. An invalid sort expression throws here, before the command is created.
            strSQL &= " ORDER BY " & ValidateOrderBy7(strOrderBy)

            ' Call the Fill method
            Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' Set the command timeout
                cmdSqlCommand.CommandTimeout = 30


                cmdSqlCommand.Parameters.AddRange(aspParams)

                Using daSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSqlCommand)

                    ' Execute the SQL SELECT Statement and fill the DataSet
                    daSqlDataAdapter.Fill(dsDataSet, "qMessageTemplate")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Populates a DataSet with data from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Filters as the parameter overload of Fill does, except that string values are matched as
        ' patterns.
        Try
            Dim astrParamSQL As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            ' Build the SQL SELECT Statement that will return the data values
            strSQL = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values are matched with LIKE, so %, _ and [ ] in the value act as pattern
                ' characters: "Welcome%" on @Name finds every name that starts with "Welcome".
                ' Values of other types, including Nothing and DBNull, are compared with =. With
                ' ANSI_NULLS on, the SQL Server default, a NULL compared with = matches no row.
                If TypeOf spParam.Value Is String Then
                    astrParamSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParamSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrParamSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParamSQL.ToArray, " AND ")
            End If


            ' Call the Fill method
            Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' Set the command timeout
                cmdSqlCommand.CommandTimeout = 30


                cmdSqlCommand.Parameters.AddRange(aspParams)

                Using daSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSqlCommand)

                    ' Execute the SQL SELECT Statement and fill the DataSet
                    daSqlDataAdapter.Fill(dsDataSet, "qMessageTemplate")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Populates a DataSet with data from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Pattern filter as in FillLike, followed by the validated sort expression.
        Try
            Dim astrParamSQL As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            ' Build the SQL SELECT Statement that will return the data values
            strSQL = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values are pattern-matched with LIKE and all other values use =, as in
                ' FillLike; the choice depends on the type of Value when the SQL is built.
                If TypeOf spParam.Value Is String Then
                    astrParamSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParamSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrParamSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParamSQL.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & ValidateOrderBy7(strOrderBy)

            ' Call the Fill method
            Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' Set the command timeout
                cmdSqlCommand.CommandTimeout = 30


                cmdSqlCommand.Parameters.AddRange(aspParams)

                Using daSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSqlCommand)

                    ' Execute the SQL SELECT Statement and fill the DataSet
                    daSqlDataAdapter.Fill(dsDataSet, "qMessageTemplate")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Populates a DataSet with data from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intMessageTemplateID As Integer)

        ' An ID with no matching row raises no error; it only adds no rows to the DataSet table.
        Try
            ' Build the SQL SELECT Statement that will return the data values
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate] WHERE [MessageTemplateID] = @MessageTemplateID"

            ' Call the Fill method
            Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' Set the command timeout
                cmdSqlCommand.CommandTimeout = 30

                ' Create parameters
                cmdSqlCommand.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)

                Using daSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSqlCommand)

                    ' Execute the SQL SELECT Statement and fill the DataSet
                    daSqlDataAdapter.Fill(dsDataSet, "qMessageTemplate")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Populates a DataSet with data from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intMessageTemplateID As Integer)

        ' The sort expression is validated and applied even though the rows are filtered by a
        ' single ID.
        Try
            ' Build the SQL SELECT Statement that will return the data values
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate] WHERE [MessageTemplateID] = @MessageTemplateID ORDER BY " & ValidateOrderBy7(strOrderBy)

            ' Call the Fill method
            Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' Set the command timeout
                cmdSqlCommand.CommandTimeout = 30

                ' Create parameters
                cmdSqlCommand.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)

                Using daSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSqlCommand)

                    ' Execute the SQL SELECT Statement and fill the DataSet
                    daSqlDataAdapter.Fill(dsDataSet, "qMessageTemplate")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Populates a DataSet with data from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        ' When a connection has a pending local transaction, SqlClient requires every command on
        ' it to carry that transaction; that is why stTransaction is passed to the command. Reads
        ' made inside the transaction see its own uncommitted changes.
        Try
            ' Build the SQL SELECT Statement that will return the data values
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            ' Call the Fill method
            Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                cmdSqlCommand.CommandTimeout = 30


                Using daSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSqlCommand)

                    ' Execute the SQL SELECT Statement and fill the DataSet
                    daSqlDataAdapter.Fill(dsDataSet, "qMessageTemplate")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Populates a DataSet with data from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        ' All rows in the validated sort order, read inside the caller's transaction.
        Try
            ' Build the SQL SELECT Statement that will return the data values
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate] ORDER BY " & ValidateOrderBy7(strOrderBy)

            ' Call the Fill method
            Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                cmdSqlCommand.CommandTimeout = 30


                Using daSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSqlCommand)

                    ' Execute the SQL SELECT Statement and fill the DataSet
                    daSqlDataAdapter.Fill(dsDataSet, "qMessageTemplate")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Populates a DataSet with data from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' Equality filter built from the parameters, read inside the caller's transaction.
        Try
            Dim astrParamSQL As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            ' Build the SQL SELECT Statement that will return the data values
            strSQL = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrParamSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If astrParamSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParamSQL.ToArray, " AND ")
            End If


            ' Call the Fill method
            Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                cmdSqlCommand.CommandTimeout = 30


                cmdSqlCommand.Parameters.AddRange(aspParams)

                Using daSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSqlCommand)

                    ' Execute the SQL SELECT Statement and fill the DataSet
                    daSqlDataAdapter.Fill(dsDataSet, "qMessageTemplate")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Populates a DataSet with data from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' Equality filter plus the validated sort, read inside the caller's transaction.
        Try
            Dim astrParamSQL As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            ' Build the SQL SELECT Statement that will return the data values
            strSQL = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrParamSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If astrParamSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParamSQL.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & ValidateOrderBy7(strOrderBy)

            ' Call the Fill method
            Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                cmdSqlCommand.CommandTimeout = 30


                cmdSqlCommand.Parameters.AddRange(aspParams)

                Using daSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSqlCommand)

                    ' Execute the SQL SELECT Statement and fill the DataSet
                    daSqlDataAdapter.Fill(dsDataSet, "qMessageTemplate")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Populates a DataSet with data from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' Pattern filter as in FillLike, read inside the caller's transaction.
        Try
            Dim astrParamSQL As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            ' Build the SQL SELECT Statement that will return the data values
            strSQL = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values are pattern-matched with LIKE and all other values use =, as in
                ' FillLike without a transaction.
                If TypeOf spParam.Value Is String Then
                    astrParamSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParamSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrParamSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParamSQL.ToArray, " AND ")
            End If


            ' Call the Fill method
            Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                cmdSqlCommand.CommandTimeout = 30


                cmdSqlCommand.Parameters.AddRange(aspParams)

                Using daSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSqlCommand)

                    ' Execute the SQL SELECT Statement and fill the DataSet
                    daSqlDataAdapter.Fill(dsDataSet, "qMessageTemplate")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Populates a DataSet with data from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' Pattern filter plus the validated sort, read inside the caller's transaction.
        Try
            Dim astrParamSQL As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            ' Build the SQL SELECT Statement that will return the data values
            strSQL = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values are pattern-matched with LIKE and all other values use =, as in
                ' FillLike without a transaction.
                If TypeOf spParam.Value Is String Then
                    astrParamSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParamSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrParamSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(astrParamSQL.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & ValidateOrderBy7(strOrderBy)

            ' Call the Fill method
            Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                cmdSqlCommand.CommandTimeout = 30


                cmdSqlCommand.Parameters.AddRange(aspParams)

                Using daSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSqlCommand)

                    ' Execute the SQL SELECT Statement and fill the DataSet
                    daSqlDataAdapter.Fill(dsDataSet, "qMessageTemplate")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Populates a DataSet with data from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intMessageTemplateID As Integer)

        ' Single-ID lookup inside the caller's transaction. A missing ID adds no rows and raises
        ' no error.
        Try
            ' Build the SQL SELECT Statement that will return the data values
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate] WHERE [MessageTemplateID] = @MessageTemplateID"

            ' Call the Fill method
            Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                cmdSqlCommand.CommandTimeout = 30

                ' Create parameters
                cmdSqlCommand.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)

                Using daSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSqlCommand)

                    ' Execute the SQL SELECT Statement and fill the DataSet
                    daSqlDataAdapter.Fill(dsDataSet, "qMessageTemplate")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Deletes a specific record from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal intMessageTemplateID As Integer)

        ' Opens its own connection, so the delete is committed on its own and never joins a
        ' caller's transaction. A missing ID is not an error: the statement affects no rows, and
        ' the count returned by ExecuteNonQuery is not checked.
        Try
            ' Build the SQL DELETE Statement that will delete the record(s)
            Dim strSQL As String = "DELETE FROM [qMessageTemplate] WHERE [MessageTemplateID] = @MessageTemplateID"

            ' Connect to the database and delete the records
            Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create the command
                Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

                    ' Set the command timeout
                    cmdSqlCommand.CommandTimeout = 30

                    ' Create parameters and fill with values
                    cmdSqlCommand.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)

                    ' Execute the SQL DELETE Statement
                    cmdSqlCommand.ExecuteNonQuery()
                End Using

                ' Close the connection
                scConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            ' Thread aborts are passed on unchanged by the catch above; every other failure is
            ' wrapped, with the original error kept as InnerException.
            Throw New ApplicationException("clsDbqMessageTemplate.Delete: Error deleting data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Deletes a specific record from the table "qMessageTemplate"
    ''' </summary>
    ''' <param name="aspParams">Parameters used to identify the record to delete</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        ' With no parameters the statement has no WHERE clause and deletes every row in the table.
        ' Otherwise a row is deleted only when it matches all parameters, each compared with = and
        ' never with LIKE.
        Try
            ' Setup variables for building the SQL DELETE Statement
            Dim astrParamSQL As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String
            Dim spParam As SqlParameter

            ' Build the SQL DELETE Statement that will delete the appropriate record(s)
            strSQL = "DELETE FROM [qMessageTemplate]"

            ' Connect to the database and delete the records
            Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create the Where Statement and Command Parameters
                For Each spParam In aspParams
                    ' A parameter without a leading '@' throws after the connection has been
                    ' opened; the Using block still closes it.
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    astrParamSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next

                ' Add the Where Statement to the DELETE Statement
                If astrParamSQL.Count > 0 Then
                    ' Conditions are joined with AND, so "@Name" and "@MessageTypeID" together
                    ' delete only rows that match both values.
                    strSQL &= " WHERE " & Join(astrParamSQL.ToArray, " AND ")
                End If

                ' Create the command
                Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

                    ' Set the command timeout
                    cmdSqlCommand.CommandTimeout = 30

                    ' Add the parameters to the SQL Statement
                    cmdSqlCommand.Parameters.AddRange(aspParams)

                    ' Execute the SQL DELETE Statement
                    cmdSqlCommand.ExecuteNonQuery()
                End Using
                ' Close the connection
                scConnection.Close()
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Delete: Error deleting data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Deletes a specific record from the table "qMessageTemplate"
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intMessageTemplateID As Integer)

        ' scConnection must already be open: unlike SqlDataAdapter.Fill, ExecuteNonQuery does not
        ' open a closed connection. No transaction is attached to the command, so this overload
        ' cannot run on a connection that has a pending local transaction.
        Try
            ' Build the SQL DELETE Statement that will delete the record(s)
            Dim strSQL As String = "DELETE FROM [qMessageTemplate] WHERE [MessageTemplateID] = @MessageTemplateID"

            ' Create the command
            Using cmdSqlCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' Set the command timeout
                cmdSqlCommand.CommandTimeout = 30

                ' Create parameters and fill with values
                cmdSqlCommand.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)

                ' Execute the SQL DELETE Statement
                cmdSqlCommand.ExecuteNonQuery()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch excError As Exception
            ' The delete errors are wrapped the same way as in the other Delete overloads, with
            ' the original error kept as InnerException.
            Throw New ApplicationException("clsDbqMessageTemplate.Delete: Error deleting data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Sub

#End Region

#Region " Private Methods "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Checks that a sort expression only names columns of the table "qMessageTemplate",
    '''   each optionally followed by ASC or DESC
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Shared Function ValidateOrderBy7(ByVal strOrderBy As String) As String

        ' Only these four column names may appear in a sort expression. They are compared without
        ' regard to case, so "name" and "NAME" both match "Name".
        Dim astrColumns() As String = {"MessageTemplateID", "Name", "Message", "MessageTypeID"}

        ' A missing sort expression is an error rather than "no sort", since every caller has
        ' already written " ORDER BY " in front of the result.
        If strOrderBy Is Nothing Then
            Throw New ApplicationException("Invalid sort order: (none)")
        End If

        ' Each comma-separated part is checked on its own, and every part must pass. An empty or
        ' blank part gives no words and is rejected, so an empty string, "Name," and
        ' "Name,,Message" all throw.
        For Each strPart As String In strOrderBy.Split(","c)
            ' Spaces and tabs both separate words, and runs of them count as one separator. "Name
            ' DESC" therefore gives two words, while "Name,DESC" gives two parts and fails on
            ' "DESC".
            Dim astrWords() As String = strPart.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            Dim blnValid As Boolean = False

            ' A part must be a column alone or a column followed by one direction word. Three or
            ' more words, as in "Name DESC X", leave blnValid False.
            If astrWords.Length = 1 OrElse astrWords.Length = 2 Then
                Dim strColumn As String = astrWords(0)
                ' One pair of square brackets around the column is accepted and removed for the
                ' comparison only, so "[Name]" is checked as "Name". "[]" has length 2, is
                ' compared as it stands and fails.
                If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then
                    strColumn = strColumn.Substring(1, strColumn.Length - 2)
                End If
                For Each strAllowed As String In astrColumns
                    If String.Equals(strColumn, strAllowed, StringComparison.OrdinalIgnoreCase) Then
                        blnValid = True
                    End If
                Next
                If blnValid AndAlso astrWords.Length = 2 Then
                    ' The second word must be exactly ASC or DESC, in any case. A valid column
                    ' followed by any other word is rejected.
                    blnValid = String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)
                End If
            End If

            ' One bad part rejects the whole expression, so "Name, Foo" fails even though "Name"
            ' alone would pass.
            If Not blnValid Then
                ' The whole expression is echoed in the message. The callers' catch blocks wrap
                ' this in a second ApplicationException, so it reaches their caller as the inner
                ' exception.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' The expression is returned exactly as given, with its own brackets, case and spacing.
        ' For example, "[name] desc, MessageTypeID" is appended after ORDER BY unchanged, because
        ' each part has already matched an allowed column and direction.
        Return strOrderBy

    End Function

#End Region

End Class
