Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqReferral


#Region "SELECT Methods - Returns a clsDsqReferral object."
#Region "SELECT Methods - Returns a clsDsqReferral object (by Where only)."
    ' Example Call: clsDbqReferral.GetDataSet(New SqlParameter("@ReferralID", lngReferralID), ...)
    ' Notes:        *** clsDsqReferral object - A strongly-typed DataSet object containing a DataTable ("qReferral").  See the clsDsqReferral class for more information.
    '               ^^^ ALL Parameters must use the actual Database column name shown above as comments.  See the Queries for more specific information.
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsqReferral
        ' Builds one "[Column] = @Column" test per parameter, joins them with AND and fills a new
        ' clsDsqReferral. The returned DataSet is never Nothing, because every failure throws
        ' instead. An ID that matches nothing gives an empty "qReferral" table.
        Dim clsDataSet As clsDsqReferral
        Try
            Dim lstWheres As New List(Of String)
            Dim strSQL As String = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"
            Dim spParam As SqlParameter

            For Each spParam In aspParams
                ' The parameter name is both the SQL placeholder and the column name, so it must
                ' start with '@'. For example, "@ReferralDescription" becomes
                ' "[ReferralDescription] = @ReferralDescription".
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    ' This is thrown inside the Try, so the general Catch below wraps it again
                    ' with the method prefix. Callers find this message in the InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' An empty ParamArray leaves lstWheres empty, so the query has no WHERE clause and
            ' returns every row of qReferral.
            If (lstWheres.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If


            Using cnDatabase As New SqlConnection(g_strConnectionString)
                cnDatabase.Open()
                Using cmdDatabase As New SqlCommand(strSQL, cnDatabase)
                    ' A timeout after 30 seconds surfaces as a SqlException and is wrapped by the
                    ' general Catch below.
                    cmdDatabase.CommandTimeout = 30
                    ' AddRange attaches each SqlParameter to this command's collection. A
                    ' SqlParameter can belong to only one collection, so the same instances cannot
                    ' be passed to a later call.
                    cmdDatabase.Parameters.AddRange(aspParams)

                    Using daDatabase As New SqlDataAdapter(cmdDatabase)
                        clsDataSet = New clsDsqReferral
                        ' The table name must be "qReferral" so the rows load into the typed table
                        ' of clsDsqReferral rather than into a new table named "Table".
                        daDatabase.Fill(clsDataSet, "qReferral")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort reaches the caller as itself and is not
            ' turned into an ApplicationException by the Catch below.
            Throw
        Catch ex As Exception
            ' Every other failure (open, timeout, unknown column, a Nothing element in aspParams)
            ' becomes an ApplicationException prefixed with the method name. The original
            ' exception is kept as InnerException.
            Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
        End Try

        Return clsDataSet
    End Function
#End Region

#Region "SELECT Methods - Returns a clsDsqReferral object (by Where and Sort)."
    ' Example Call: clsDbqReferral.GetDataSetSort("ReferralID", New SqlParameter("@ReferralID", lngReferralID), ...)
    ' Notes:        *** clsDsqReferral object - A strongly-typed DataSet object containing a DataTable ("qReferral").  See the clsDsqReferral class for more information.
    '               ^^^ ALL Parameters must use the actual Database column name shown above as comments.  See the Queries for more specific information.
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsqReferral
        ' Same WHERE building as GetDataSet, with strOrderBy appended after it. For example,
        ' "ReferralID" gives "... WHERE [ReferralID] = @ReferralID ORDER BY ReferralID". For
        ' Nothing or a blank strOrderBy ORDER BY is left out.
        Dim clsDataSet As clsDsqReferral
        Try
            Dim lstWheres As New List(Of String)
            Dim strSQL As String = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"
            Dim spParam As SqlParameter

            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If (lstWheres.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If

            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy


            Using cnDatabase As New SqlConnection(g_strConnectionString)
                cnDatabase.Open()
                Using cmdDatabase As New SqlCommand(strSQL, cnDatabase)
                    cmdDatabase.CommandTimeout = 30
                    ' These parameter instances become owned by this command's collection, so
                    ' build new SqlParameter objects for each call.
                    cmdDatabase.Parameters.AddRange(aspParams)

                    Using daDatabase As New SqlDataAdapter(cmdDatabase)
                        clsDataSet = New clsDsqReferral
                        daDatabase.Fill(clsDataSet, "qReferral")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
        End Try

        Return clsDataSet
    End Function
#End Region

#Region "SELECT Methods - Returns a clsDsqReferral object (by Where as Like only)."
    ' Example Call: clsDbqReferral.GetDataSetLike(New SqlParameter("@ReferralID", lngReferralID), ...)
    ' Notes:        *** clsDsqReferral object - A strongly-typed DataSet object containing a DataTable ("qReferral").  See the clsDsqReferral class for more information.
    '               ^^^ SqlParameters of type string will use the LIKE operator and SqlParameters of all other types will use the EQUALS operator.
    '               ^^^ ALL Parameters must use the actual Database column name shown above as comments.  See the Queries for more specific information.
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsqReferral
        ' Like GetDataSet, but the operator for each parameter depends on the type of its value.
        Dim clsDataSet As clsDsqReferral
        Try
            Dim lstWheres As New List(Of String)
            Dim strSQL As String = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"
            Dim spParam As SqlParameter

            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The test uses the runtime type of Value, not SqlDbType. "Web%" compares with
                    ' LIKE, while a Long or Boolean compares with =. No wildcards are added here:
                    ' the caller supplies any % or _, and without them the string must match the
                    ' whole column value.
                    If (TypeOf spParam.Value Is String) Then
                        lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' A DBNull value also lands here. Under the default ANSI_NULLS ON, "=
                        ' NULL" is never true, so that parameter matches no rows.
                        lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If (lstWheres.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If


            Using cnDatabase As New SqlConnection(g_strConnectionString)
                cnDatabase.Open()
                Using cmdDatabase As New SqlCommand(strSQL, cnDatabase)
                    cmdDatabase.CommandTimeout = 30
                    cmdDatabase.Parameters.AddRange(aspParams)

                    Using daDatabase As New SqlDataAdapter(cmdDatabase)
                        clsDataSet = New clsDsqReferral
                        daDatabase.Fill(clsDataSet, "qReferral")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
        End Try

        Return clsDataSet
    End Function
#End Region

#Region "SELECT Methods - Returns a clsDsqReferral object (by Where as Like and Sort)."
    ' Example Call: clsDbqReferral.GetDataSetLikeSort("ReferralID", New SqlParameter("@ReferralID", lngReferralID), ...)
    ' Notes:        *** clsDsqReferral object - A strongly-typed DataSet object containing a DataTable ("qReferral").  See the clsDsqReferral class for more information.
    '               ^^^ SqlParameters of type string will use the LIKE operator and SqlParameters of all other types will use the EQUALS operator.
    '               ^^^ ALL Parameters must use the actual Database column name shown above as comments.  See the Queries for more specific information.
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsqReferral
        ' Combines the LIKE/= choice of GetDataSetLike with the ORDER BY of GetDataSetSort.
        ' strOrderBy must be text that is valid after ORDER BY, or Nothing or blank for none.
        Dim clsDataSet As clsDsqReferral
        Try
            Dim lstWheres As New List(Of String)
            Dim strSQL As String = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"
            Dim spParam As SqlParameter

            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If (TypeOf spParam.Value Is String) Then
                        lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If (lstWheres.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If

            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy


            Using cnDatabase As New SqlConnection(g_strConnectionString)
                cnDatabase.Open()
                Using cmdDatabase As New SqlCommand(strSQL, cnDatabase)
                    cmdDatabase.CommandTimeout = 30
                    cmdDatabase.Parameters.AddRange(aspParams)

                    Using daDatabase As New SqlDataAdapter(cmdDatabase)
                        clsDataSet = New clsDsqReferral
                        daDatabase.Fill(clsDataSet, "qReferral")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
        End Try

        Return clsDataSet
    End Function
#End Region
#End Region

#Region "SELECT Methods - Returns a single clsDsqReferral object (by Where only)."
    ' Example Call: clsDbqReferral.GetDataSet(lngReferralID)
    ' Notes:        *** clsDsqReferral object - A strongly-typed DataSet object containing a DataTable ("qReferral").  See the clsDsqReferral class for more information.
    Friend Shared Function GetDataSet(ByVal lngReferralID As Long) As clsDsqReferral
        ' Single-ID overload. Calling GetDataSet() with no arguments binds to the ParamArray
        ' overload instead and returns all rows.
        Dim clsDataSet As clsDsqReferral
        Try
            Dim strSQL As String = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral] WHERE [ReferralID] = @ReferralID"

            Using cnDatabase As New SqlConnection(g_strConnectionString)
                cnDatabase.Open()
                Using cmdDatabase As New SqlCommand(strSQL, cnDatabase)
                    cmdDatabase.CommandTimeout = 30
                    ' AddWithValue infers SqlDbType.BigInt from the Long argument.
                    cmdDatabase.Parameters.AddWithValue("@ReferralID", lngReferralID)

                    Using daDatabase As New SqlDataAdapter(cmdDatabase)
                        clsDataSet = New clsDsqReferral
                        daDatabase.Fill(clsDataSet, "qReferral")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
        End Try

        Return clsDataSet
    End Function
#End Region

#Region "SELECT Methods - Returns a single clsDsqReferral object (by Where and Sort)."
    ' Example Call: clsDbqReferral.GetDataSetSort("ReferralID", lngReferralID)
    ' Notes:        *** clsDsqReferral object - A strongly-typed DataSet object containing a DataTable ("qReferral").  See the clsDsqReferral class for more information.
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngReferralID As Long) As clsDsqReferral
        ' Single-ID overload of GetDataSetSort. strOrderBy is appended after the fixed WHERE on
        ' ReferralID.
        Dim clsDataSet As clsDsqReferral
        Try
            Dim strSQL As String = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral] WHERE [ReferralID] = @ReferralID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cnDatabase As New SqlConnection(g_strConnectionString)
                cnDatabase.Open()
                Using cmdDatabase As New SqlCommand(strSQL, cnDatabase)
                    cmdDatabase.CommandTimeout = 30
                    cmdDatabase.Parameters.AddWithValue("@ReferralID", lngReferralID)

                    Using daDatabase As New SqlDataAdapter(cmdDatabase)
                        clsDataSet = New clsDsqReferral
                        daDatabase.Fill(clsDataSet, "qReferral")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
        End Try

        Return clsDataSet
    End Function
#End Region

#Region "SELECT Methods - Returns a clsDsqReferral object (single row; by Where only)."
    ' Example Call: clsDbqReferral.GetRecord(lngReferralID)
    ' Notes:        *** clsDsqReferral object - A strongly-typed DataSet object containing a DataTable ("qReferral").  See the clsDsqReferral class for more information.
    Friend Shared Function GetRecord(ByVal lngReferralID As Long) As clsDsqReferral
        ' Same query and result shape as GetDataSet(Long). A missing ID gives an empty "qReferral"
        ' table, not Nothing.
        Dim clsDataSet As clsDsqReferral
        Try
            Dim strSQL As String = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral] WHERE [ReferralID] = @ReferralID"

            Using cnDatabase As New SqlConnection(g_strConnectionString)
                cnDatabase.Open()
                Using cmdDatabase As New SqlCommand(strSQL, cnDatabase)
                    cmdDatabase.CommandTimeout = 30
                    cmdDatabase.Parameters.AddWithValue("@ReferralID", lngReferralID)

                    Using daDatabase As New SqlDataAdapter(cmdDatabase)
                        clsDataSet = New clsDsqReferral
                        daDatabase.Fill(clsDataSet, "qReferral")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqReferral.GetRecord: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
        End Try

        Return clsDataSet
    End Function
#End Region

#Region "SELECT Methods - Returns a single clsDsqReferral object (single row; by Where only)."
    ' Example Call: clsDbqReferral.GetRecord(New SqlParameter("@ReferralID", lngReferralID), ...)
    ' Notes:        *** clsDsqReferral object - A strongly-typed DataSet object containing a DataTable ("qReferral").  See the clsDsqReferral class for more information.
    '               ^^^ ALL Parameters must use the actual Database column name shown above as comments.  See the Queries for more specific information.
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsqReferral
        ' Same equality WHERE as GetDataSet. Nothing in the query limits the row count, so every
        ' matching row is loaded.
        Dim clsDataSet As clsDsqReferral
        Try
            Dim lstWheres As New List(Of String)
            Dim strSQL As String = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"
            Dim spParam As SqlParameter

            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If (lstWheres.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If


            Using cnDatabase As New SqlConnection(g_strConnectionString)
                cnDatabase.Open()
                Using cmdDatabase As New SqlCommand(strSQL, cnDatabase)
                    cmdDatabase.CommandTimeout = 30
                    cmdDatabase.Parameters.AddRange(aspParams)

                    Using daDatabase As New SqlDataAdapter(cmdDatabase)
                        clsDataSet = New clsDsqReferral
                        daDatabase.Fill(clsDataSet, "qReferral")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqReferral.GetRecord: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
        End Try

        Return clsDataSet
    End Function
#End Region

#Region "SELECT Methods - Returns a single clsDsqReferral object (single row; by Where as Like only)."
    ' Example Call: clsDbqReferral.GetRecordLike(New SqlParameter("@ReferralID", lngReferralID), ...)
    ' Notes:        *** clsDsqReferral object - A strongly-typed DataSet object containing a DataTable ("qReferral").  See the clsDsqReferral class for more information.
    '               ^^^ SqlParameters of type string will use the LIKE operator and SqlParameters of all other types will use the EQUALS operator.
    '               ^^^ ALL Parameters must use the actual Database column name shown above as comments.  See the Queries for more specific information.
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsqReferral
        ' Same LIKE/= rule as GetDataSetLike. String values need their own wildcards to match more
        ' than one exact value.
        Dim clsDataSet As clsDsqReferral
        Try
            Dim lstWheres As New List(Of String)
            Dim strSQL As String = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"
            Dim spParam As SqlParameter

            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If (TypeOf spParam.Value Is String) Then
                        lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If (lstWheres.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If


            Using cnDatabase As New SqlConnection(g_strConnectionString)
                cnDatabase.Open()
                Using cmdDatabase As New SqlCommand(strSQL, cnDatabase)
                    cmdDatabase.CommandTimeout = 30
                    cmdDatabase.Parameters.AddRange(aspParams)

                    Using daDatabase As New SqlDataAdapter(cmdDatabase)
                        clsDataSet = New clsDsqReferral
                        daDatabase.Fill(clsDataSet, "qReferral")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqReferral.GetRecord: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
        End Try

        Return clsDataSet
    End Function
#End Region

#Region "SELECT Methods - Returns a single clsDbqReferral.clsDrqReferral object (single row; row is trapped as an individual Row object)."
#Region "SELECT Methods - Returns a single clsDbqReferral.clsDrqReferral object (single row; row is trapped as an individual Row object) (by Where only)."
    ' Example Call: clsDbqReferral.GetDataRow(scConnection)
    ' Notes:        *** clsDrqReferral object - Trapped as a single item (Data Row Object).  See the clsDbqReferral.clsDrqReferral class for more information.
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrqReferral
        ' Runs on the caller's connection, which this method does not open, close or dispose.
        ' SqlDataAdapter.Fill opens a closed connection only for the fill and closes it
        ' afterwards, and leaves an already open one open. The result is the first row or Nothing.
        ' With no ORDER BY, the server decides which row comes first.
        Dim clsDataRow As clsDrqReferral = Nothing
        Try
            Dim strSQL As String = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"
            Using cmdDatabase As New SqlCommand(strSQL, scConnection)
                cmdDatabase.CommandTimeout = 30
                Using daDatabase As New SqlDataAdapter(cmdDatabase)
                    Using dtDatabase As New clsDtqReferral
                        ' Fill without a table name loads straight into the typed clsDtqReferral.
                        daDatabase.Fill(dtDatabase)
                        ' An empty result leaves clsDataRow as Nothing, so callers must test for
                        ' Nothing before reading columns.
                        If (dtDatabase.Rows.Count > 0) Then _
                            clsDataRow = dtDatabase.Rows(0)
                    End Using
                End Using
            End Using

            Return clsDataRow
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqReferral.GetDataRow: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "SELECT Methods - Returns a single clsDbqReferral.clsDrqReferral object (single row; row is trapped as an individual Row object) (by Where only)."
    ' Example Call: clsDbqReferral.GetDataRow(scConnection, New SqlParameter("@ReferralID", lngReferralID), ...)
    ' Notes:        *** clsDrqReferral object - Trapped as a single item (Data Row Object).  See the clsDbqReferral.clsDrqReferral class for more information.
    '               ^^^ ALL Parameters must use the actual Database column name shown above as comments.  See the Queries for more specific information.
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrqReferral
        ' Same equality WHERE as GetDataSet, run on the caller's connection. With an empty
        ' ParamArray the query reads the whole table and only the first row is kept.
        Dim clsDataRow As clsDrqReferral = Nothing
        Try
            Dim lstWheres As New List(Of String)
            Dim strSQL As String = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"
            Dim spParam As SqlParameter

            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If (lstWheres.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If


            Using cmdDatabase As New SqlCommand(strSQL, scConnection)
                cmdDatabase.CommandTimeout = 30
                ' Each SqlParameter passed here becomes owned by this command's collection and
                ' cannot be reused in another call.
                cmdDatabase.Parameters.AddRange(aspParams)
                Using daDatabase As New SqlDataAdapter(cmdDatabase)
                    Using dtDatabase As New clsDtqReferral
                        daDatabase.Fill(dtDatabase)
                        If (dtDatabase.Rows.Count > 0) Then _
                            clsDataRow = dtDatabase.Rows(0)
                    End Using
                End Using
            End Using

            Return clsDataRow
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqReferral.GetDataRow: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "SELECT Methods - Returns a single clsDbqReferral.clsDrqReferral object (single row; row is trapped as an individual Row object) (by Where as Like only)."
    ' Example Call: clsDbqReferral.GetDataRowLike(scConnection, New SqlParameter("@ReferralID", lngReferralID), ...)
    ' Notes:        *** clsDrqReferral object - Trapped as a single item (Data Row Object).  See the clsDbqReferral.clsDrqReferral class for more information.
    '               ^^^ SqlParameters of type string will use the LIKE operator and SqlParameters of all other types will use the EQUALS operator.
    '               ^^^ ALL Parameters must use the actual Database column name shown above as comments.  See the Queries for more specific information.
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrqReferral
        ' Same LIKE/= rule as GetDataSetLike. When several rows match a pattern, only the first
        ' one returned by the server is kept.
        Dim clsDataRow As clsDrqReferral = Nothing
        Try
            Dim lstWheres As New List(Of String)
            Dim strSQL As String = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"
            Dim spParam As SqlParameter

            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' A String value such as "Web%" uses LIKE. Any other type, DBNull included,
                    ' uses =.
                    If (TypeOf spParam.Value Is String) Then
                        lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If (lstWheres.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If


            Using cmdDatabase As New SqlCommand(strSQL, scConnection)
                cmdDatabase.CommandTimeout = 30
                cmdDatabase.Parameters.AddRange(aspParams)
                Using daDatabase As New SqlDataAdapter(cmdDatabase)
                    Using dtDatabase As New clsDtqReferral
                        daDatabase.Fill(dtDatabase)
                        If (dtDatabase.Rows.Count > 0) Then _
                            clsDataRow = dtDatabase.Rows(0)
                    End Using
                End Using
            End Using

            Return clsDataRow
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqReferral.GetDataRow: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
        End Try

    End Function
#End Region
#End Region

#Region "SELECT Methods - Returns a single clsDbqReferral.clsDrqReferral object (single row; row is trapped as an individual Row object)."
#Region "SELECT Methods - Returns a single clsDbqReferral.clsDrqReferral object (single row; row is trapped as an individual Row object) (by Where only)."
    ' Example Call: clsDbqReferral.GetDataRow(scConnection, lngReferralID)
    ' Notes:        *** clsDrqReferral object - Trapped as a single item (Data Row Object).  See the clsDbqReferral.clsDrqReferral class for more information.
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngReferralID As Long) As clsDrqReferral
        ' Looks up one ID on the caller's connection. The connection rules are those of
        ' GetDataRow(scConnection).
        Dim clsDataRow As clsDrqReferral = Nothing
        Try
            Dim strSQL As String = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral] WHERE [ReferralID] = @ReferralID"
            Using cmdDatabase As New SqlCommand(strSQL, scConnection)
                cmdDatabase.CommandTimeout = 30
                ' The Long is sent as BigInt.
                cmdDatabase.Parameters.AddWithValue("@ReferralID", lngReferralID)

                Using daDatabase As New SqlDataAdapter(cmdDatabase)
                    Using dtDatabase As New clsDtqReferral
                        daDatabase.Fill(dtDatabase)
                        If (dtDatabase.Rows.Count > 0) Then _
                            clsDataRow = dtDatabase.Rows(0)
                    End Using
                End Using
            End Using

            Return clsDataRow
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqReferral.GetDataRow: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
        End Try

    End Function
#End Region
#End Region

#Region "SELECT Methods - Returns a clsDbqReferral.clsDtqReferral object (all rows and columns available in the target table)."
#Region "SELECT Methods - Returns a clsDbqReferral.clsDtqReferral object (all rows and columns available in the target table)."
    ' Example Call: clsDbqReferral.GetDataTable(scConnection)
    ' Notes:        *** clsDtqReferral object - A strongly-typed DataTable object ("qReferral").  See the clsDbqReferral.clsDtqReferral class for more information.
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtqReferral
        ' Returns every row of qReferral on the caller's connection, whose open or closed state is
        ' left as it was. An empty table yields a clsDtqReferral with no rows, never Nothing.
        Try
            Dim strSQL As String = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

            Using cmdDatabase As New SqlCommand(strSQL, scConnection)
                cmdDatabase.CommandTimeout = 30
                Using daDatabase As New SqlDataAdapter(cmdDatabase)
                    ' This table is not in a Using block because it is returned; the caller owns
                    ' it and is responsible for disposing it.
                    Dim dtDatabase As New clsDtqReferral
                    daDatabase.Fill(dtDatabase)
                    Return dtDatabase
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "SELECT Methods - Returns a clsDbqReferral.clsDtqReferral object (all rows and columns available in the target table) (Sorted)."
    ' Example Call: clsDbqReferral.GetDataTableSort("ReferralID", scConnection)
    ' Notes:        *** clsDtqReferral object - A strongly-typed DataTable object ("qReferral").  See the clsDbqReferral.clsDtqReferral class for more information.
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtqReferral
        ' Like GetDataTable(scConnection), but with strOrderBy appended as the ORDER BY text. For
        ' example, "ReferralDescription" sorts by description. For Nothing or blank text ORDER BY is left out.
        Try
            Dim strSQL As String = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cmdDatabase As New SqlCommand(strSQL, scConnection)
                cmdDatabase.CommandTimeout = 30
                Using daDatabase As New SqlDataAdapter(cmdDatabase)
                    Dim dtDatabase As New clsDtqReferral
                    daDatabase.Fill(dtDatabase)
                    Return dtDatabase
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "SELECT Methods - Returns a clsDbqReferral.clsDtqReferral object (all rows and columns available in the target table) (by Where)."
    ' Example Call: clsDbqReferral.GetDataTable(scConnection, New SqlParameter("@ReferralID", lngReferralID), ...)
    ' Notes:        *** clsDtqReferral object - A strongly-typed DataTable object ("qReferral").  See the clsDbqReferral.clsDtqReferral class for more information.
    '               ^^^ ALL Parameters must use the actual Database column name shown above as comments.  See the Queries for more specific information.
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqReferral
        ' Equality WHERE built from the parameters, as in GetDataSet, on the caller's connection.
        ' With no parameters every row is returned.
        Try
            Dim lstWheres As New List(Of String)
            Dim strSQL As String = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"
            Dim spParam As SqlParameter

            For Each spParam In aspParams
                ' A name without '@' cannot serve as both placeholder and column name, so it is
                ' rejected before the command is built.
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If (lstWheres.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If


            Using cmdDatabase As New SqlCommand(strSQL, scConnection)
                cmdDatabase.CommandTimeout = 30
                cmdDatabase.Parameters.AddRange(aspParams)

                Using daDatabase As New SqlDataAdapter(cmdDatabase)
                    ' Returned to the caller undisposed; the caller owns it.
                    Dim dtDatabase As New clsDtqReferral
                    daDatabase.Fill(dtDatabase)
                    Return dtDatabase
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
        End Try

    End Function
#End Region
#End Region


End Class
