' Reads, deletes and looks up rows of qWarranty on SQL Server, filling a DataSet table named
' "qWarranty" with the columns WarrantyID, WarrantyDescription and WarrantyIsActive. The Fill
' overloads select either by a WarrantyID value or by a ParamArray of SqlParameters whose names,
' minus the '@', double as column names. The overloads differ in whether they run inside a
' caller's transaction, whether they append an ORDER BY, and whether string values are matched
' with LIKE. Delete either opens its own connection from g_strConnectionString or runs on a
' connection the caller has already opened. LookupDataRowFromTable searches an already filled
' typed table in memory instead of the database. Every method rethrows ThreadAbortException
' unchanged and wraps any other failure in an ApplicationException that keeps the original as
' InnerException.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data
Imports System.Data.SqlClient


#Region " clsDbqWarranty "

Partial Friend NotInheritable Class clsDbqWarranty


#Region " qWarranty - Fill by FK - Not Unique Procs "

    ''' <summary>
    ''' Fills the "qWarranty" table of dsDataSet with the rows that match every parameter, on the
    ''' caller's connection and without a transaction. Each parameter name, minus its '@', is taken
    ''' as a column name. String values are compared with LIKE, so the caller can pass % or _
    ''' wildcards, and other values are compared with =. An empty parameter list adds no WHERE
    ''' clause and so returns every row.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            ' Every Fill overload selects these same three columns, so the "qWarranty" DataTable
            ' gets one schema whichever overload fills it first.
            strSelect = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] " & _
                        "FROM [qWarranty]"

            For Each spParam In aspParams
                ' The '@' check comes first because the column name is built by stripping '@' from
                ' the parameter name. This exception is thrown inside the Try, so it reaches the
                ' caller wrapped in a second ApplicationException by the handler below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a String value picks LIKE. Nothing, DBNull, numbers, Booleans and dates all
                ' fall through to = below.
                If TypeOf spParam.Value Is String Then
                    ' For example @WarrantyDescription with the value "Ext%" adds
                    ' "[WarrantyDescription] LIKE @WarrantyDescription". Trim removes '@' from
                    ' both ends of the name, so the bracketed part is the bare column name while
                    ' the placeholder keeps its '@'.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' For example @WarrantyID with an Int64 of 7 adds "[WarrantyID] =
                    ' @WarrantyID".
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are ANDed together, so two parameters give "WHERE [WarrantyDescription]
            ' LIKE @WarrantyDescription AND [WarrantyIsActive] = @WarrantyIsActive".
            If strWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSelect, scConnection)
                ' The query gets 30 seconds to run; a timeout raises an exception, which the
                ' handler below wraps.
                cmdCommand.CommandTimeout = 30
                ' The placeholders in the SQL were built from these same SqlParameter objects, so
                ' their names match the ones in the collection.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    ' The adapter opens scConnection if it is closed and closes it again
                    ' afterwards, so the caller may pass it either open or closed. Rows are added
                    ' to an existing "qWarranty" table, or a new table is created. If that table
                    ' has a primary key, rows with matching keys are refreshed instead of
                    ' duplicated.
                    daAdapter.Fill(dsDataSet, "qWarranty")
                End Using
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub


    ''' <summary>
    ''' Works like FillLike above, with the rows returned in the order given by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSelect = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] " & _
                        "FROM [qWarranty]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            ' strOrderBy is appended unchanged after the WHERE clause, so it must be a complete
            ' ORDER BY list such as "[WarrantyDescription] DESC". For Nothing or a blank value
            ' ORDER BY is left out.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & strOrderBy

            Using cmdCommand As New SqlCommand(strSelect, scConnection)
                cmdCommand.CommandTimeout = 30
                ' The ORDER BY text has no placeholders; only the WHERE conditions refer to these
                ' parameters.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "qWarranty")
                End Using
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub

#End Region

#Region " qWarranty - Fill by PK - Unique Procs "

    ''' <summary>
    ''' Fills the "qWarranty" table with the rows whose WarrantyID equals lngWarrantyID, on the
    ''' caller's connection and without a transaction. An unknown ID adds no rows and raises no
    ''' error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngWarrantyID As Int64)

        Try
            Dim strSelect As String

            strSelect = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] " & _
                        "FROM [qWarranty] " & _
                        "WHERE [WarrantyID] = @WarrantyID"

            Using cmdCommand As New SqlCommand(strSelect, scConnection)
                cmdCommand.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the Int64 argument, so @WarrantyID
                ' is sent as bigint.
                cmdCommand.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)

                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "qWarranty")
                End Using
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub


    ''' <summary>
    ''' Fills by WarrantyID with an optional ORDER BY. strOrderBy is appended as it stands, and for
    ''' Nothing or blank text the statement ends after the WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngWarrantyID As Int64)

        Try
            Dim strSelect As String

            ' The trailing space after @WarrantyID separates it from "ORDER BY". When strOrderBy
            ' is blank, that space is only a trailing blank in the statement.
            strSelect = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] " & _
                        "FROM [qWarranty] " & _
                        "WHERE [WarrantyID] = @WarrantyID " & _
           If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

            Using cmdCommand As New SqlCommand(strSelect, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)

                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "qWarranty")
                End Using
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub

#End Region

#Region " qWarranty - Fill procs (No Primary/Unique Key) "

    ''' <summary>
    ''' Loads every row of qWarranty, with no filter, on scConnection inside stTransaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try
            Dim strSelect As String

            strSelect = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] " & _
                        "FROM [qWarranty]"

            ' The command must carry stTransaction when the connection has an open local
            ' transaction, or SqlClient refuses to run it. Passing Nothing runs the command
            ' outside any transaction.
            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "qWarranty")
                End Using
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub


    ''' <summary>
    ''' Loads every row in the order given by strOrderBy, inside stTransaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try
            Dim strSelect As String

            ' The space after [qWarranty] is what separates the table name from ORDER BY when
            ' strOrderBy is not blank.
            strSelect = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] " & _
                        "FROM [qWarranty] " & _
           If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "qWarranty")
                End Using
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub

#End Region

#Region " qWarranty - Fill by FK - Not Unique Procs "

    ''' <summary>
    ''' Transaction version of the exact-match fill. Unlike FillLike, every parameter, strings
    ''' included, is compared with =, so "Ext%" matches only that literal text, percent sign and
    ''' all.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSelect = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] " & _
                        "FROM [qWarranty]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            ' The same SqlParameter objects supply both the placeholder names above and the values
            ' sent with the command.
            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "qWarranty")
                End Using
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub


    ''' <summary>
    ''' Exact-match fill inside stTransaction, with an optional ORDER BY appended after the WHERE
    ''' clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSelect = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] " & _
                        "FROM [qWarranty]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            ' ORDER BY has to follow WHERE in the statement, so it is appended only after the
            ' conditions have been joined.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & strOrderBy

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "qWarranty")
                End Using
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub


    ''' <summary>
    ''' FillLike inside stTransaction: string parameters use LIKE, and all other values use =.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSelect = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] " & _
                        "FROM [qWarranty]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "qWarranty")
                End Using
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub


    ''' <summary>
    ''' FillLike inside stTransaction with a sort order; the WHERE clause is built before ORDER BY
    ''' is appended.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSelect = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] " & _
                        "FROM [qWarranty]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & strOrderBy

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "qWarranty")
                End Using
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub

#End Region

#Region " qWarranty - Fill by PK - Unique Procs "

    ''' <summary>
    ''' Fills by WarrantyID inside stTransaction, so the read sees the transaction's own uncommitted
    ''' changes.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngWarrantyID As Int64)

        Try
            Dim strSelect As String

            strSelect = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] " & _
                        "FROM [qWarranty] " & _
                        "WHERE [WarrantyID] = @WarrantyID"

            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)

                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "qWarranty")
                End Using
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub

#End Region

#Region " Delete methods using the DataSet "


#End Region

#Region " qWarranty - Delete by PK - Unique Procs "

    ''' <summary>
    ''' Deletes the row whose WarrantyID is lngWarrantyID, using its own connection built from
    ''' g_strConnectionString, so it never joins a caller's transaction. If no row matches, nothing
    ''' is deleted and no error is raised.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngWarrantyID As Int64)

        Try
            Dim strDelete As String

            strDelete = "DELETE FROM [qWarranty] " & _
                        "WHERE [WarrantyID] = @WarrantyID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                ' ExecuteNonQuery needs an open connection, unlike the adapter used by the Fill
                ' methods, so the connection is opened here.
                scConnection.Open()

                Using cmdCommand As New SqlCommand(strDelete, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
                    cmdCommand.ExecuteNonQuery()
                End Using

                ' On an exception this line is skipped, and the Using disposal closes the
                ' connection instead.
                scConnection.Close()
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Delete: Error deleting data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub

#End Region

#Region " qWarranty - Delete by FK - Not Unique Procs "

    ''' <summary>
    ''' Deletes every row whose columns equal all the parameter values, using its own connection.
    ''' Strings are matched with =, not LIKE. With no parameters no WHERE clause is added, and the
    ''' statement deletes every row of qWarranty.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strDelete As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strDelete = "DELETE FROM [qWarranty]"

            Using scConnection As New SqlConnection(g_strConnectionString)
                ' The connection is opened before the '@' check, so a bad parameter name throws
                ' while the connection is open; the Using block still closes it.
                scConnection.Open()

                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next

                If strWhere.Count > 0 Then
                    strDelete &= " WHERE " & Join(strWhere.ToArray(), " AND ")
                End If

                Using cmdCommand As New SqlCommand(strDelete, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)
                    ' The affected-row count from ExecuteNonQuery is discarded, so callers cannot
                    ' tell how many rows were removed.
                    cmdCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Delete: Error deleting data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub

#End Region

#Region " qWarranty - Delete by PK - Unique Procs "

    ''' <summary>
    ''' Deletes by WarrantyID on the caller's connection. That connection must already be open,
    ''' because ExecuteNonQuery does not open it, and it is left open afterwards.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngWarrantyID As Int64)

        Try
            Dim strDelete As String

            strDelete = "DELETE FROM [qWarranty] " & _
                        "WHERE [WarrantyID] = @WarrantyID"

            Using cmdCommand As New SqlCommand(strDelete, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
                cmdCommand.ExecuteNonQuery()
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Delete: Error deleting data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub

#End Region

#Region " qWarranty - Delete by FK - Not Unique Procs "

    ''' <summary>
    ''' Deletes the rows that match all the parameters by = on the caller's open connection. An
    ''' empty parameter list deletes every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strDelete As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strDelete = "DELETE FROM [qWarranty]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strDelete &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            Using cmdCommand As New SqlCommand(strDelete, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                cmdCommand.ExecuteNonQuery()
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Delete: Error deleting data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub

#End Region

#Region " qWarranty - Delete by PK - Unique Procs "

    ''' <summary>
    ''' Deletes by WarrantyID inside stTransaction, so the deletion is undone if the caller rolls
    ''' the transaction back.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngWarrantyID As Int64)

        Try
            Dim strDelete As String

            strDelete = "DELETE FROM [qWarranty] " & _
                        "WHERE [WarrantyID] = @WarrantyID"

            Using cmdCommand As New SqlCommand(strDelete, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
                cmdCommand.ExecuteNonQuery()
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Delete: Error deleting data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub

#End Region

#Region " qWarranty - Delete by FK - Not Unique Procs "

    ''' <summary>
    ''' Parameter-based delete inside stTransaction. As in the other parameter-based deletes, no
    ''' parameters means no WHERE clause, and every row is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strDelete As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strDelete = "DELETE FROM [qWarranty]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strDelete &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If

            Using cmdCommand As New SqlCommand(strDelete, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                cmdCommand.ExecuteNonQuery()
            End Using

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.Delete: Error deleting data from table ""qWarranty"": " & exException.Message, exException)

        End Try

    End Sub

#End Region

#Region " Deprecated Methods "

#End Region

#Region " Lookup methods using the DataSet "

#Region " qWarranty Lookup methods using the DataSet "

    ''' <summary>
    ''' Searches rows already in dtTable, without touching the database, for the first row whose
    ''' columns equal all the parameter values, and returns that row or Nothing. Each value is
    ''' written as a literal into a DataTable filter expression rather than passed as a parameter.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbqWarranty.clsDtqWarranty, ByVal ParamArray aspParams() As SqlParameter) As clsDbqWarranty.clsDrqWarranty

        Dim strFilterExp As String                     ' DataColumnName = Value
        Dim Filter As New List(Of String)
        Dim spParam As SqlParameter
        Dim drResults As clsDbqWarranty.clsDrqWarranty()
        Dim drReturn As clsDbqWarranty.clsDrqWarranty

        Try
            '
            ' Turn the SqlParameter array into a DataTable Select filter expression
            ' Assume everything is an equal match (no inequalities, no LIKEs)
            ' Assume everything is "AND"ed together (no "OR"ing)
            '
            For Each spParam In aspParams
                ' Substring(1) below drops exactly one character, and this check makes sure that
                ' character is the '@'.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    '
                    ' Value is a String so qualify it with apostrophes in the filter expression
                    '
                    Filter.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf spParam.Value Is Boolean Then
                    '
                    ' Value is a Boolean so Visual Basic conveniently delimits these for us
                    '
                    Filter.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))

                ElseIf TypeOf spParam.Value Is DateTime Then
                    '
                    ' Value is a DateTime so qualify it with hash signs in the filter expression
                    ' We must use the invariant US English format
                    '
                    Filter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then
                    '
                    ' Value is numeric so it does not need delimiters in the filter expression
                    ' We must use the invariant US English format
                    '
                    Filter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

                ElseIf TypeOf spParam.Value Is Guid Then
                    '
                    ' Value is a GUID so qualify it with apostrophes in the filter expression
                    '
                    Filter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")

                Else
                    ' Every other type ends here, DBNull included. A value of Nothing fails
                    ' earlier, on GetType, and both failures reach the caller wrapped by the
                    ' handler below.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' An empty parameter list gives an empty expression, and Select with an empty filter
            ' returns every row, so the first row of the table is returned.
            strFilterExp = String.Join(" AND ", Filter.ToArray())

            drResults = dtTable.Select(strFilterExp)
            ' Several rows may match; only the first is kept.
            If drResults Is Nothing OrElse drResults.Length = 0 Then
                drReturn = Nothing
            Else
                drReturn = drResults(0)
            End If

        Catch tcException As System.Threading.ThreadAbortException

            '
            ' Ignore thread abort exception
            '
            Throw

        Catch exException As Exception

            '
            ' Raise a new exception that we have control over
            ' 
            Throw New ApplicationException("clsDbqWarranty.LookupDataRowFromTable: Error filtering data in table ""qWarranty"": " & exException.Message, exException)

        End Try

        ' Nothing here means no row matched. Errors never produce Nothing; they throw instead.
        Return drReturn

    End Function

#End Region


#End Region


End Class

#End Region
