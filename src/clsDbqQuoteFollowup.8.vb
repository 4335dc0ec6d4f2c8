Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbqQuoteFollowup


    '''<summary>
    '''Overload. Fills a DataSet with records from the qQuoteFollowup table.
    '''</summary>
    '''<remarks>
    '''String parameters are matched with LIKE, all others with =. Multiple parameters are joined with AND.
    '''</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' This overload runs without a transaction, so scConnection must not have a pending one:
        ' SqlCommand refuses to execute on such a connection unless its Transaction is set. The
        ' connection may be closed, since SqlDataAdapter.Fill opens it and closes it again.
        Try
            Dim strSelectCmd As String
            Dim spParam As SqlParameter
            Dim lstWhereFields As New List(Of String)

            ' SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]
            strSelectCmd = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
            "FROM [qQuoteFollowup]"

            For Each spParam In aspParams
                ' A name without "@" is rejected. The exception is caught by the general handler
                ' below and wrapped, so the caller sees an ApplicationException with this message
                ' as its inner exception.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' If the parameter is a string then use LIKE otherwise =.
                    If TypeOf spParam.Value Is String Then
                        ' The column name is the parameter name with "@" trimmed, so parameter
                        ' names must match column names. Example: "@QuoteFollowupNote" with value
                        ' "%price%" gives "[QuoteFollowupNote] LIKE @QuoteFollowupNote". Wildcards
                        ' must be in the value itself.
                        lstWhereFields.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Nothing and DBNull.Value are not String, so they land here. "= NULL"
                        ' matches no row under the default ANSI_NULLS setting.
                        lstWhereFields.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next spParam

            ' With no parameters no WHERE is added, and every row is returned.
            If lstWhereFields.Count > 0 Then
                ' Example: @QuoteID = 12 and @QuoteFollowupPerson = "A%" give "WHERE [QuoteID] =
                ' @QuoteID AND [QuoteFollowupPerson] LIKE @QuoteFollowupPerson".
                strSelectCmd &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                ' 30 seconds, the same as the SqlCommand default.
                scCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects join this command's collection and are not
                ' removed afterwards. A SqlParameter can belong to only one collection, so the
                ' same objects cannot be passed to a second call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdaptor As New SqlDataAdapter(scCommand)
                    ' Rows are appended to the DataSet table "qQuoteFollowup", which is created if
                    ' missing. If that table has no primary key, filling again duplicates rows.
                    sdaDataAdaptor.Fill(dsDataSet, "qQuoteFollowup")
                End Using
            End Using
        Catch ex As ThreadAbortException
            ' This is rethrown unchanged so a thread abort is not wrapped by the general handler
            ' below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException.
            Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


    '''<summary>
    '''Overload. Fills a DataSet with records from the qQuoteFollowup table.
    '''</summary>
    '''<remarks>
    '''The records are sorted to the order specified by the OrderBy parameter.
    '''</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Filters follow the FillLike rules: strings use LIKE, other values use =, and no
        ' parameters means no WHERE. ORDER BY is added last.
        Try
            Dim strSelectCmd As String
            Dim spParam As SqlParameter
            Dim lstWhereFields As New List(Of String)

            ' SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]
            strSelectCmd = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " &
                           "FROM [qQuoteFollowup]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' If the parameter is a string then use LIKE otherwise =.
                    If TypeOf spParam.Value Is String Then
                        lstWhereFields.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhereFields.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next spParam

            If lstWhereFields.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")
            End If

            ' strOrderBy is appended as given, so it must be valid ORDER BY text, such as
            ' "[QuoteFollowupDate] DESC, [QuoteFollowupTime] DESC". For Nothing or a blank value
            ' ORDER BY is left out.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelectCmd &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                scCommand.CommandTimeout = 30
                ' These parameter objects stay attached to this command, so they cannot be reused
                ' in another call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdaptor As New SqlDataAdapter(scCommand)
                    sdaDataAdaptor.Fill(dsDataSet, "qQuoteFollowup")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


    '''<summary>
    '''Fills a DataSet with records from the qQuoteFollowup table.
    '''</summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngQuoteFollowupID As Long)
        ' An unknown ID adds no rows and raises no error. The connection may be closed, since Fill
        ' opens and closes it.
        Try
            ' SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID
            Dim strSelectCmd As String = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
            "FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID"
            Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the type from the Long, so the value is sent as bigint.
                scCommand.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
                Using sdaDataAdaptor As New SqlDataAdapter(scCommand)
                    sdaDataAdaptor.Fill(dsDataSet, "qQuoteFollowup")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


    '''<summary>
    '''Overload. Fills a DataSet with records from the qQuoteFollowup table.
    '''</summary>
    '''<remarks>
    '''The records are sorted to the order specified by the OrderBy parameter.
    '''</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngQuoteFollowupID As Long)
        ' strOrderBy is concatenated into the SQL text as given and must be valid ORDER BY text;
        ' for Nothing or a blank value ORDER BY is left out.
        Try
            ' SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID ORDER BY OrderBy
            Dim strSelectCmd As String = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
            "FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID" & _
            If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
                Using sdaDataAdaptor As New SqlDataAdapter(scCommand)
                    sdaDataAdaptor.Fill(dsDataSet, "qQuoteFollowup")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


    '''<summary>
    '''Overload. Fills a DataSet with records from the qQuoteFollowup table.
    '''</summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' stTransaction must belong to scConnection. The command is enlisted in it, so the read
        ' sees that transaction's uncommitted changes. With no filter the whole table is returned.
        Try
            ' SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]
            Dim strSelectCmd As String = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
            "FROM [qQuoteFollowup]"
            ' A command on a connection with a pending transaction must carry that transaction, or
            ' execution fails.
            Using scCommand As New SqlCommand(strSelectCmd, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaDataAdaptor As New SqlDataAdapter(scCommand)
                    sdaDataAdaptor.Fill(dsDataSet, "qQuoteFollowup")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


    '''<summary>
    '''Overload. Fills a DataSet with records from the qQuoteFollowup table.
    '''</summary>
    '''<remarks>
    '''The records are sorted to the order specified by the OrderBy parameter.
    '''</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            ' SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] ORDER BY OrderBy
            Dim strSelectCmd As String = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
            "FROM [qQuoteFollowup]" & _
            If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using scCommand As New SqlCommand(strSelectCmd, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaDataAdaptor As New SqlDataAdapter(scCommand)
                    sdaDataAdaptor.Fill(dsDataSet, "qQuoteFollowup")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


    '''<summary>
    '''Overload. Fills a DataSet with records from the qQuoteFollowup table.
    '''</summary>
    '''<remarks>
    '''Multiple parameters are joined with AND.
    '''</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Unlike FillLike, every parameter here is compared with =, strings included, so "%" in a
        ' value is matched literally.
        Try
            Dim strSelectCmd As String
            Dim spParam As SqlParameter
            Dim lstWhereFields As New List(Of String)

            ' SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]
            strSelectCmd = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
            "FROM [qQuoteFollowup]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Example: "@QuoteID" with value 12 gives "[QuoteID] = @QuoteID". A Nothing or
                    ' DBNull value matches no row.
                    lstWhereFields.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' With no parameters every row is returned within the transaction.
            If lstWhereFields.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelectCmd, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' A SqlParameter can sit in only one collection, so these objects cannot be passed
                ' to another call afterwards.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdaptor As New SqlDataAdapter(scCommand)
                    sdaDataAdaptor.Fill(dsDataSet, "qQuoteFollowup")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


    '''<summary>
    '''Overload. Fills a DataSet with records from the qQuoteFollowup table.
    '''</summary>
    '''<remarks>
    '''Multiple parameters are joined with AND.
    '''The records are sorted to the order specified by the OrderBy parameter.
    '''</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Filters use = only, as in the transactional Fill. strOrderBy is appended as given;
        ' for Nothing or a blank value ORDER BY is left out.
        Try
            Dim strSelectCmd As String
            Dim spParam As SqlParameter
            Dim lstWhereFields As New List(Of String)

            ' SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]
            strSelectCmd = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
            "FROM [qQuoteFollowup]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhereFields.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If lstWhereFields.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")
            End If

            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelectCmd &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSelectCmd, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdaptor As New SqlDataAdapter(scCommand)
                    sdaDataAdaptor.Fill(dsDataSet, "qQuoteFollowup")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


    '''<summary>
    '''Overload. Fills a DataSet with records from the qQuoteFollowup table.
    '''</summary>
    '''<remarks>
    '''String parameters are matched with LIKE, all others with =. Multiple parameters are joined with AND.
    '''</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Same LIKE/= rules as the FillLike overload without a transaction, with the command
        ' enlisted in stTransaction.
        Try
            Dim strSelectCmd As String
            Dim spParam As SqlParameter
            Dim lstWhereFields As New List(Of String)

            ' SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]
            strSelectCmd = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
            "FROM [qQuoteFollowup]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' If the parameter is a string then use LIKE otherwise =.
                    If TypeOf spParam.Value Is String Then
                        lstWhereFields.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhereFields.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next spParam

            If lstWhereFields.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelectCmd, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdaptor As New SqlDataAdapter(scCommand)
                    sdaDataAdaptor.Fill(dsDataSet, "qQuoteFollowup")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


    '''<summary>
    '''Overload. Fills a DataSet with records from the qQuoteFollowup table.
    '''</summary>
    '''<remarks>
    '''String parameters are matched with LIKE, all others with =. Multiple parameters are joined with AND.
    '''The records are sorted to the order specified by the OrderBy parameter.
    '''</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Same LIKE/= rules as FillLike, enlisted in stTransaction. strOrderBy is appended
        ' verbatim; for Nothing or a blank value ORDER BY is left out.
        Try
            Dim strSelectCmd As String
            Dim spParam As SqlParameter
            Dim lstWhereFields As New List(Of String)

            ' SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]
            strSelectCmd = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " &
            "FROM [qQuoteFollowup]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' If the parameter is a string then use LIKE otherwise =.
                    If TypeOf spParam.Value Is String Then
                        lstWhereFields.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhereFields.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next spParam

            If lstWhereFields.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")
            End If

            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelectCmd &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSelectCmd, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdaptor As New SqlDataAdapter(scCommand)
                    sdaDataAdaptor.Fill(dsDataSet, "qQuoteFollowup")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


    '''<summary>
    '''Overload. Fills a DataSet with records from the qQuoteFollowup table.
    '''</summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteFollowupID As Long)
        ' stTransaction must belong to scConnection. An unknown ID adds no rows and raises no
        ' error.
        Try
            ' SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID
            Dim strSelectCmd As String = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] " & _
            "FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID"
            Using scCommand As New SqlCommand(strSelectCmd, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
                Using sdaDataAdaptor As New SqlDataAdapter(scCommand)
                    sdaDataAdaptor.Fill(dsDataSet, "qQuoteFollowup")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.Fill: Error retrieving data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


    '''<summary>
    '''Deletes records from the qQuoteFollowup table.
    '''</summary>
    Friend Shared Sub Delete(ByVal lngQuoteFollowupID As Long)
        ' This opens its own connection from g_strConnectionString, so it never joins a caller's
        ' transaction, and the delete commits on its own.
        Try
            ' DELETE FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID
            Dim strDeleteCmd As String = "DELETE FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID"
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strDeleteCmd, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
                    ' The affected row count is ignored, so an unknown ID deletes nothing and
                    ' raises no error.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.Delete: Error deleting data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


    '''<summary>
    '''Overload. Deletes records from the qQuoteFollowup table.
    '''</summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        ' Parameters are compared with = only, strings included. The connection is opened from
        ' g_strConnectionString and takes no part in any caller transaction.
        Try
            Dim strDeleteCmd As String
            Dim spParam As SqlParameter
            Dim lstWhereFields As New List(Of String)

            strDeleteCmd = "DELETE FROM [qQuoteFollowup]"

            Using scConnection As New SqlConnection(g_strConnectionString)
                ' The connection is opened before the parameter names are checked, so a bad name
                ' still opens and then disposes a connection.
                scConnection.Open()

                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    Else
                        lstWhereFields.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                    End If
                Next spParam

                ' With no parameters there is no WHERE clause, and every row of qQuoteFollowup is
                ' deleted.
                If lstWhereFields.Count > 0 Then
                    ' Example: @QuoteID = 12 gives "DELETE FROM [qQuoteFollowup] WHERE [QuoteID] =
                    ' @QuoteID".
                    strDeleteCmd &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")
                End If

                Using scCommand As New SqlCommand(strDeleteCmd, scConnection)
                    scCommand.CommandTimeout = 30
                    ' These parameter objects stay attached to this command's collection, so they
                    ' cannot be reused in another call.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()

            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.Delete: Error deleting data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


    '''<summary>
    '''Overload. Deletes records from the qQuoteFollowup table.
    '''</summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngQuoteFollowupID As Long)
        ' ExecuteNonQuery needs scConnection to be open already. Unlike the Fill overloads,
        ' nothing opens it here. The connection must also have no pending transaction.
        Try
            Dim strDeleteCmd As String = "DELETE FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID"
            Using scCommand As New SqlCommand(strDeleteCmd, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
                ' An unknown ID deletes nothing and raises no error.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.Delete: Error deleting data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


    '''<summary>
    '''Overload. Deletes records from the qQuoteFollowup table.
    '''</summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' scConnection must be open and have no pending transaction. Parameters are compared with
        ' = only.
        Try
            Dim strDeleteCmd As String
            Dim spParam As SqlParameter
            Dim lstWhereFields As New List(Of String)

            strDeleteCmd = "DELETE FROM [qQuoteFollowup]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhereFields.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' With no parameters every row of qQuoteFollowup is deleted.
            If lstWhereFields.Count > 0 Then
                strDeleteCmd &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strDeleteCmd, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.Delete: Error deleting data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


    '''<summary>
    '''Overload. Deletes records from the qQuoteFollowup table.
    '''</summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteFollowupID As Long)
        ' scConnection must be open, and stTransaction must belong to it. The delete becomes
        ' permanent only when the caller commits that transaction.
        Try
            Dim strDeleteCmd As String = "DELETE FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID"
            Using scCommand As New SqlCommand(strDeleteCmd, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.Delete: Error deleting data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


    '''<summary>
    '''Overload. Deletes records from the qQuoteFollowup table.
    '''</summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' scConnection must be open, and stTransaction must belong to it. Parameters are compared
        ' with = only, and nothing is committed here.
        Try
            Dim strDeleteCmd As String
            Dim spParam As SqlParameter
            Dim lstWhereFields As New List(Of String)

            strDeleteCmd = "DELETE FROM [qQuoteFollowup]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhereFields.Add("[" & (spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' With no parameters every row of qQuoteFollowup is deleted within the transaction,
            ' and a rollback by the caller undoes it.
            If lstWhereFields.Count > 0 Then
                strDeleteCmd &= " WHERE " & Join(lstWhereFields.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strDeleteCmd, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' These parameter objects stay attached to this command, so they cannot be reused
                ' in another call.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.Delete: Error deleting data from table ""qQuoteFollowup"": " & ex.Message, ex)
        End Try
    End Sub


End Class
