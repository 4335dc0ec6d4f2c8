Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxPrivileges

#Region "   GenerateDataSets"

#Region "       GetDataSetSort"

    '''--------------------------------------------------------------------------------'''
    ''' <summary>
    '''   Generates a read-only "clsDsxPrivileges" data set which represents a single 
    '''   record in the table "xPrivileges" using the specified database connection. 
    ''' </summary>
    ''' <param name="scConnection">An open, valid database connection.</param>
    ''' <param name="aspParams">Parameters to filter the data returned into the data set.</param>
    ''' <returns>A read-only "clsDsxPrivileges" data set.</returns>
    ''' <remarks>This routine will not close the connection upon completion.</remarks>
    '''--------------------------------------------------------------------------------'''
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxPrivileges

        ' Exact-match filtering over the caller's connection and transaction, sorted by the
        ' checked strOrderBy. Each call returns a new data set.
        Try

            Dim strSqlStatement As String
            Dim spCurrentParam As SqlParameter
            Dim lstFields As New List(Of String)

            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            ' Parse the parameters
            For Each spCurrentParam In aspParams
                ' This exception is raised inside the Try, so the caller receives it wrapped in
                ' the ApplicationException built by the general Catch below.
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If

                ' The column name is the parameter name with its '@' characters trimmed, so
                ' "@PrivilegeLevel" becomes "[PrivilegeLevel] = @PrivilegeLevel". Every parameter
                ' name must therefore match a column of xPrivileges.
                lstFields.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
            Next

            ' Add the WHERE clause if needed
            If lstFields.Count > 0 Then
                ' Filters are joined with AND, so a row must satisfy every parameter. With no
                ' parameters there is no WHERE and the whole table is read. The WHERE has to be
                ' added before the ORDER BY that follows, as SQL accepts only that order.
                strSqlStatement &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSqlStatement &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' When scConnection has a pending local transaction, stTransaction must be that
            ' transaction or execution throws. Nothing is accepted only when no transaction is
            ' pending.
            Using cmdCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' the general Catch wraps.
                cmdCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one parameter collection at a time, so each
                ' call needs parameter objects that have not already been added to another
                ' command.
                cmdCommand.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    Dim dsRecord As New clsDsxPrivileges()
                    ' If the connection is closed, Fill opens it and closes it again afterwards,
                    ' and an open connection is left open. Rows go into the table named
                    ' "xPrivileges" of the new typed data set.
                    adpAdapter.Fill(dsRecord, "xPrivileges")
                    Return dsRecord
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown as it is so a thread abort is not turned into an ApplicationException.
            Throw

        Catch ex As Exception
            ' Every other failure, including the parameter-name and ORDER BY checks above, is
            ' wrapped here with the original kept as InnerException.
            Throw New ApplicationException("clsDbxPrivileges.GetDataSet: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "       GetDataSetLike"
    '''--------------------------------------------------------------------------------'''
    ''' <summary>
    '''   Generates a read-only "clsDsxPrivileges" data set which represents a single 
    '''   record in the table "xPrivileges" using the specified database connection. 
    ''' </summary>
    ''' <param name="scConnection">An open, valid database connection.</param>
    ''' <param name="aspParams">Parameters to filter the data returned into the data set.</param>
    ''' <returns>A read-only "clsDsxPrivileges" data set.</returns>
    ''' <remarks>This routine will not close the connection upon completion.</remarks>
    '''--------------------------------------------------------------------------------'''
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxPrivileges

        ' Same filtering as GetDataSetSort except that string values match as LIKE patterns. No
        ' ORDER BY is added, so row order is not guaranteed.
        Try

            Dim strSqlStatement As String
            Dim spCurrentParam As SqlParameter
            Dim lstFields As New List(Of String)

            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            ' Parse the parameters
            For Each spCurrentParam In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If

                ' Only String values are compared with LIKE, so the caller supplies any wildcards.
                ' For example, "Adm%" matches values starting with "Adm", and a string without %
                ' or _ acts as an exact match.
                If TypeOf spCurrentParam.Value Is String Then
                    lstFields.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrentParam.ParameterName)
                Else
                    ' A value of Nothing or DBNull.Value also lands here, and = NULL matches no
                    ' row under SQL Server's default ANSI_NULLS setting.
                    lstFields.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause if needed
            If lstFields.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    Dim dsRecord As New clsDsxPrivileges()
                    adpAdapter.Fill(dsRecord, "xPrivileges")
                    Return dsRecord
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataSet: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)

        End Try

    End Function
#End Region

#Region "       GetDataSetLikeSort"
    '''--------------------------------------------------------------------------------'''
    ''' <summary>
    '''   Generates a read-only "clsDsxPrivileges" data set which represents a single 
    '''   record in the table "xPrivileges" using the specified database connection. 
    ''' </summary>
    ''' <param name="scConnection">An open, valid database connection.</param>
    ''' <param name="aspParams">Parameters to filter the data returned into the data set.</param>
    ''' <returns>A read-only "clsDsxPrivileges" data set.</returns>
    ''' <remarks>This routine will not close the connection upon completion.</remarks>
    '''--------------------------------------------------------------------------------'''
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxPrivileges

        ' LIKE matching for string values combined with the checked ORDER BY. The sort is
        ' validated before the command is built, so a rejected sort never reaches the server.
        Try

            Dim strSqlStatement As String
            Dim spCurrentParam As SqlParameter
            Dim lstFields As New List(Of String)

            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            ' Parse the parameters
            For Each spCurrentParam In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If

                If TypeOf spCurrentParam.Value Is String Then
                    lstFields.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrentParam.ParameterName)
                Else
                    lstFields.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause if needed
            If lstFields.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSqlStatement &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    Dim dsRecord As New clsDsxPrivileges()
                    adpAdapter.Fill(dsRecord, "xPrivileges")
                    Return dsRecord
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataSet: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)

        End Try

    End Function
#End Region

#Region "       GetDataSet"

    '''--------------------------------------------------------------------------------'''
    ''' <summary>
    '''   Generates a read-only "clsDsxPrivileges" data set which represents a single 
    '''   record in the table "xPrivileges" using the specified database connection. 
    ''' </summary>
    ''' <param name="scConnection">An open, valid database connection.</param>
    ''' <param name="lngPrivilegeID">The selected property to the record to return.</param>
    ''' <returns>A read-only "clsDsxPrivileges" data set.</returns>
    ''' <remarks>This routine will not close the connection upon completion.</remarks>
    '''--------------------------------------------------------------------------------'''
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngPrivilegeID As Long) As clsDsxPrivileges

        ' Single-ID lookup over the caller's connection and transaction, returning zero or more
        ' rows.
        Try

            Dim strSqlStatement As String

            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID"

            Using cmdCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                ' AddWithValue infers bigint from the Long argument, and SQL Server converts it
                ' for the comparison with PrivilegeID.
                cmdCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)


                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    Dim dsRecord As New clsDsxPrivileges()
                    adpAdapter.Fill(dsRecord, "xPrivileges")
                    Return dsRecord
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetDataSet: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#End Region

#Region "   GetRecord"

    '''--------------------------------------------------------------------------------'''
    ''' <summary>
    '''   Returns a given record in the table "xPrivileges".
    ''' </summary>
    ''' <param name="scConnection">An open, valid database connection.</param>
    ''' <param name="lngPrivilegeID">The selected property to the record to return.</param>
    ''' <returns>If the specified record is found, it is returned.  An exception will 
    '''   be thrown if the record does not exists or there are multiple records with the 
    '''   same primary key (should not happen, but theoretically possible).</returns>
    ''' <remarks>This routine will not close the connection upon completion.</remarks>
    '''--------------------------------------------------------------------------------'''
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngPrivilegeID As Long) As clsDsxPrivileges

        ' Runs the same query as GetDataSet for an ID and returns the data set directly.
        Try

            Dim strSqlStatement As String

            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID"

            Using cmdCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)

                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    Dim dsRecord As New clsDsxPrivileges()
                    adpAdapter.Fill(dsRecord, "xPrivileges")
                    ' An ID with no matching row returns an empty xPrivileges table, not an
                    ' exception.
                    Return dsRecord
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetRecord: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Returns a given record(s) in the table "xPrivileges".
    ''' </summary>
    ''' <param name="scConnection">An open, valid database connection.</param>
    ''' <param name="aspParams">Parameters to filter the data returned into the data set.</param>
    ''' <returns>If the specified record(s) is found, it is returned.</returns>
    ''' <remarks>This routine will not close the connection upon completion.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxPrivileges

        ' Every value here uses =, strings included. Pattern matching is only done by the Like
        ' variants.
        Try

            Dim strSqlStatement As String
            Dim spCurrentParam As SqlParameter
            Dim lstFields As New List(Of String)

            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            ' Parse the parameters
            For Each spCurrentParam In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If

                ' Parameter order sets only the order of the AND terms, which does not change the
                ' rows returned.
                lstFields.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
            Next

            ' Add the WHERE clause if needed
            If lstFields.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    Dim dsRecord As New clsDsxPrivileges()
                    adpAdapter.Fill(dsRecord, "xPrivileges")
                    Return dsRecord
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetRecord: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Returns a given record(s) in the table "xPrivileges".
    ''' </summary>
    ''' <param name="scConnection">An open, valid database connection.</param>
    ''' <param name="aspParams">Parameters to filter the data returned into the data set.</param>
    ''' <returns>If the specified record(s) is found, it is returned.</returns>
    ''' <remarks>This routine will not close the connection upon completion.</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxPrivileges

        ' Like GetRecord with parameters, but String values switch to LIKE.
        Try

            Dim strSqlStatement As String
            Dim spCurrentParam As SqlParameter
            Dim lstFields As New List(Of String)

            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            ' Parse the parameters
            For Each spCurrentParam In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If

                ' Non-string values, such as PrivilegeLevel numbers, still use = here.
                If TypeOf spCurrentParam.Value Is System.String Then
                    lstFields.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrentParam.ParameterName)
                Else
                    lstFields.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause if needed
            If lstFields.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    Dim dsRecord As New clsDsxPrivileges()
                    adpAdapter.Fill(dsRecord, "xPrivileges")
                    Return dsRecord
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.GetRecord: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "   Fill"

    '''--------------------------------------------------------------------------------'''
    ''' <summary>
    '''   Fills "dsDataSet" with records from the table "xPrivileges" using the 
    '''   specified database connection.
    ''' </summary>
    ''' <param name="dsDataSet">A typed or untyped data set derived from DataSet.</param>
    ''' <remarks>The returned type is determined by the data type "dsDataSet".</remarks>
    '''--------------------------------------------------------------------------------'''
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        ' Reads the whole table with no filter or sort into the caller's data set.
        Try

            Dim strSqlStatement As String

            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            ' This overload opens its own connection from g_strConnectionString, so it never takes
            ' part in a transaction the caller holds on another connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using cmdCommand As New SqlCommand(strSqlStatement, scConnection)
                    cmdCommand.CommandTimeout = 30

                    Using adpAdapter As New SqlDataAdapter(cmdCommand)
                        ' Rows are added to whatever dsDataSet already holds in "xPrivileges".
                        ' Where that table has a primary key, a returned row with an existing key
                        ' updates that row instead of adding a duplicate.
                        adpAdapter.Fill(dsDataSet, "xPrivileges")
                    End Using

                End Using

                ' End Using also disposes the connection, so an exception thrown between Open and
                ' here still releases it.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)

        End Try

    End Sub
    ''' <summary>
    '''   Fills "dsDataSet" with records from the table "xPrivileges" using the 
    '''   specified database connection.
    ''' </summary>
    ''' <param name="dsDataSet">A typed or untyped data set derived from DataSet.</param>
    ''' <remarks>The returned type is determined by the data type "dsDataSet".</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        ' Whole table sorted by strOrderBy, using its own connection.
        Try

            Dim strSqlStatement As String

            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy(strOrderBy))

            ' The ORDER BY text has already been checked when the statement was built, so a
            ' rejected sort throws before any connection is opened.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using cmdCommand As New SqlCommand(strSqlStatement, scConnection)
                    cmdCommand.CommandTimeout = 30

                    Using adpAdapter As New SqlDataAdapter(cmdCommand)
                        adpAdapter.Fill(dsDataSet, "xPrivileges")
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    '''   Fills "dsDataSet" with records from the table "xPrivileges" using the 
    '''   specified database connection.
    ''' </summary>
    ''' <param name="dsDataSet">A typed or untyped data set derived from DataSet.</param>
    ''' <param name="aspParams">Parameters to filter the data returned into the data set.</param>
    ''' <remarks>The returned type is determined by the data type "dsDataSet".</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        ' Exact-match filtering on its own connection. With no parameters, it reads the whole
        ' table.
        Try

            Dim strSqlStatement As String
            Dim spCurrentParam As SqlParameter
            Dim lstFields As New List(Of String)

            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            ' Parse the parameters
            For Each spCurrentParam In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If

                lstFields.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
            Next

            ' Add the WHERE clause if needed
            If lstFields.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            ' The statement and its checks are complete before Open, so a parameter without a
            ' leading '@' never costs a connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using cmdCommand As New SqlCommand(strSqlStatement, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(cmdCommand)
                        adpAdapter.Fill(dsDataSet, "xPrivileges")
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)

        End Try

    End Sub
    ''' <summary>
    '''   Fills "dsDataSet" with records from the table "xPrivileges" using the 
    '''   specified database connection.
    ''' </summary>
    ''' <param name="dsDataSet">A typed or untyped data set derived from DataSet.</param>
    ''' <param name="aspParams">Parameters to filter the data returned into the data set.</param>
    ''' <remarks>The returned type is determined by the data type "dsDataSet".</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        ' Exact-match filtering plus a checked sort, on its own connection.
        Try

            Dim strSqlStatement As String
            Dim spCurrentParam As SqlParameter
            Dim lstFields As New List(Of String)

            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            ' Parse the parameters
            For Each spCurrentParam In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If

                lstFields.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
            Next

            ' Add the WHERE clause if needed
            If lstFields.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSqlStatement &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using cmdCommand As New SqlCommand(strSqlStatement, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(cmdCommand)
                        adpAdapter.Fill(dsDataSet, "xPrivileges")
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)

        End Try

    End Sub
#End Region

#Region "   FillLike"
    ''' <summary>
    '''   Fills "dsDataSet" with records from the table "xPrivileges" using the 
    '''   specified database connection.
    ''' </summary>
    ''' <param name="dsDataSet">A typed or untyped data set derived from DataSet.</param>
    ''' <param name="aspParams">Parameters to filter the data returned into the data set.</param>
    ''' <remarks>The returned type is determined by the data type "dsDataSet".</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        ' LIKE matching for string values on its own connection, with no sort applied.
        Try

            Dim strSqlStatement As String
            Dim spCurrentParam As SqlParameter
            Dim lstFields As New List(Of String)
            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            ' Parse the parameters
            For Each spCurrentParam In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If

                ' Only String values take LIKE, so a number passed as text would also be compared
                ' by pattern.
                If TypeOf spCurrentParam.Value Is System.String Then
                    lstFields.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrentParam.ParameterName)
                Else
                    lstFields.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause if needed
            If lstFields.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using cmdCommand As New SqlCommand(strSqlStatement, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(cmdCommand)
                        adpAdapter.Fill(dsDataSet, "xPrivileges")
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)

        End Try

    End Sub
    ''' <summary>
    '''   Fills "dsDataSet" with records from the table "xPrivileges" using the 
    '''   specified database connection.
    ''' </summary>
    ''' <param name="dsDataSet">A typed or untyped data set derived from DataSet.</param>
    ''' <param name="aspParams">Parameters to filter the data returned into the data set.</param>
    ''' <remarks>The returned type is determined by the data type "dsDataSet".</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        ' LIKE matching for strings plus a checked sort, on its own connection.
        Try

            Dim strSqlStatement As String
            Dim spCurrentParam As SqlParameter
            Dim lstFields As New List(Of String)

            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            ' Parse the parameters
            For Each spCurrentParam In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If

                If TypeOf spCurrentParam.Value Is String Then
                    lstFields.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrentParam.ParameterName)
                Else
                    lstFields.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause if needed
            If lstFields.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSqlStatement &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using cmdCommand As New SqlCommand(strSqlStatement, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(cmdCommand)
                        adpAdapter.Fill(dsDataSet, "xPrivileges")
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)

        End Try

    End Sub
#End Region

#Region "   FillForPrivilegeID"

    '''--------------------------------------------------------------------------------'''
    ''' <summary>
    '''   Fills "dsDataSet" with records from the table "xPrivileges" with the given 
    '''   value(s) of all PRIMARY KEY(s) using the specified database connection.
    ''' </summary>
    ''' <param name="dsDataSet">A typed or untyped data set derived from DataSet.</param>
    ''' <param name="lngPrivilegeID">The selected property to the record to return.</param>
    ''' <remarks>The returned type is determined by the data type "dsDataSet".</remarks>
    '''--------------------------------------------------------------------------------'''
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngPrivilegeID As Long)

        ' Fills rows for one PrivilegeID on its own connection. Matching rows are merged into any
        ' rows already in the table.
        Try

            Dim strSqlStatement As String
            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using cmdCommand As New SqlCommand(strSqlStatement, scConnection)
                    cmdCommand.CommandTimeout = 30
                    ' The ID is always sent as a parameter and never joined into the SQL text.
                    cmdCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)

                    Using adpAdapter As New SqlDataAdapter(cmdCommand)
                        adpAdapter.Fill(dsDataSet, "xPrivileges")
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)

        End Try

    End Sub
    ''' <summary>
    '''   Fills "dsDataSet" with records from the table "xPrivileges" with the given 
    '''   value(s) of all PRIMARY KEY(s) using the specified database connection.
    ''' </summary>
    ''' <param name="dsDataSet">A typed or untyped data set derived from DataSet.</param>
    ''' <param name="lngPrivilegeID">The selected property to the record to return.</param>
    ''' <remarks>The returned type is determined by the data type "dsDataSet".</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngPrivilegeID As Long)

        ' Fills rows for one PrivilegeID with a checked sort, on its own connection.
        Try

            Dim strSqlStatement As String

            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy(strOrderBy))

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using cmdCommand As New SqlCommand(strSqlStatement, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)

                    Using adpAdapter As New SqlDataAdapter(cmdCommand)
                        adpAdapter.Fill(dsDataSet, "xPrivileges")
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)

        End Try

    End Sub

    '''--------------------------------------------------------------------------------'''
    ''' <summary>
    '''   Fills "dsDataSet" with all records from the table "xPrivileges" using the 
    '''   specified database connection.
    ''' </summary>
    ''' <param name="dsDataSet">A typed or untyped data set derived from DataSet.</param>
    ''' <param name="scConnection">An open, valid database connection.</param>
    ''' <remarks>The returned type is determined by the data type "dsDataSet".  This
    '''   routine will not close the connection upon completion.</remarks>
    '''--------------------------------------------------------------------------------'''
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        ' Reads the whole table over the caller's connection.
        Try

            Dim strSqlStatement As String

            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

            ' No transaction can be passed to this overload, so scConnection must have no pending
            ' local transaction or the command fails.
            Using cmdCommand As New SqlCommand(strSqlStatement, scConnection)
                cmdCommand.CommandTimeout = 30

                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    ' Fill leaves an already open connection open, which is why this method
                    ' neither opens nor closes scConnection.
                    adpAdapter.Fill(dsDataSet, "xPrivileges")
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)

        End Try

    End Sub
    ''' <summary>
    '''   Fills "dsDataSet" with all records from the table "xPrivileges" using the 
    '''   specified database connection.
    ''' </summary>
    ''' <param name="dsDataSet">A typed or untyped data set derived from DataSet.</param>
    ''' <param name="scConnection">An open, valid database connection.</param>
    ''' <remarks>The returned type is determined by the data type "dsDataSet".  This
    '''   routine will not close the connection upon completion.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        ' Reads the whole table over the caller's connection, sorted by the checked strOrderBy.
        Try

            Dim strSqlStatement As String

            ' Generate the SQL statement
            strSqlStatement = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy(strOrderBy))

            ' The connection is not closed here, for the same reason as in Fill with a connection.
            Using cmdCommand As New SqlCommand(strSqlStatement, scConnection)
                cmdCommand.CommandTimeout = 30

                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    adpAdapter.Fill(dsDataSet, "xPrivileges")
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxPrivileges.Fill: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

    ''' <summary>
    '''   Accepts an ORDER BY list only if it consists of column names, brackets,
    '''   commas, dots and sort keywords.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Accepts only a comma-separated list of column names, each optionally followed by ASC or
        ' DESC. For example, "[PrivilegeLevel] DESC, PrivilegeID" passes, while any text with
        ' quotes, semicolons, parentheses, hyphens or further words throws. Nothing is returned
        ' without a check; the callers leave out ORDER BY for Nothing or blank text.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The text is returned exactly as given, not rebuilt, so whatever matches the pattern goes
        ' into the SQL as written.
        Return strOrderBy
    End Function

End Class
