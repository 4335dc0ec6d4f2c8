Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbqReferral

#Region " Select Methods "

#Region " Return typed DataTable "

    ''' <summary>
    ''' Performs a SELECT query on the Referral table with
    ''' 0 selection parameter(s), returning an clsDtqReferral (inherits System.Data.DataTable).
    ''' Sorted by the specified strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqReferral
        ' Every failure inside this block is rethrown as an ApplicationException with the original
        ' as InnerException. This includes the name check and the ORDER BY check, which are
        ' themselves ApplicationExceptions, so those reach the caller wrapped a second time.
        Try
            Dim strCommand As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            ' The sort text is joined into the SQL verbatim, because SQL Server cannot take a
            ' column name in ORDER BY as a parameter. It is checked before any SQL is built, so
            ' text that fails never reaches the server.
            ValidateOrderByClause(strOrderBy)

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

            For Each param As SqlParameter In aspParams
                ' Without the leading '@', the name would not work as a placeholder in the WHERE
                ' text, so it is rejected before any SQL is built.
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
                End If
                ' Each parameter name serves as both the column name and the placeholder. For
                ' example "@ReferralDescription" gives "[ReferralDescription] =
                ' @ReferralDescription". Trim removes '@' from both ends, and any ']' is doubled
                ' so it stays inside the brackets: "@a]b" gives "[a]]b]".
                strWhere.Add("[" + param.ParameterName.Trim(CType("@", Char)).Replace("]", "]]") + "] = " + param.ParameterName)
            Next
            ' If parameters were specified, place them in the WHERE clause.
            If strWhere.Count > 0 Then
                ' Conditions are joined with AND, so a row must match every parameter. With no
                ' parameters there is no WHERE clause and every row is read.
                strCommand += " WHERE " + Join(strWhere.ToArray(), " AND ")
            End If

            ' Add ORDER BY clause
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strCommand += " ORDER BY " + strOrderBy

            Using scCommand As New SqlCommand(strCommand, scConnection)
                ' The timeout is in seconds. A query that runs longer throws, and the error is
                ' wrapped below.
                scCommand.CommandTimeout = 30
                ' These are the caller's own SqlParameter objects. A SqlParameter can belong to
                ' only one command's collection at a time, so passing one that is already attached
                ' to another command makes AddRange throw.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtqReferral
                    ' Fill opens the connection if it is closed and closes it again afterwards; an
                    ' already open connection is left open. When no rows match, the caller gets an
                    ' empty table, not Nothing.
                    sdaAdapter.Fill(CType(GetDataTableSort, DataTable))
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Performs a LIKE query on the Referral table with
    ''' 0 selection parameter(s), returning an clsDtqReferral (inherits System.Data.DataTable).
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqReferral
        Try
            Dim strCommand As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

            ' Same '@' rule and name-to-column mapping as the exact-match methods; only the
            ' operator differs by value type.
            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
                End If
                ' Only String values are compared with LIKE, so any wildcards must be in the value
                ' itself: "Ref%" matches every description starting with "Ref". Other values,
                ' including DBNull and a value of Nothing, use "=".
                If TypeOf param.Value Is String Then
                    strWhere.Add("[" + param.ParameterName.Trim(CType("@", Char)).Replace("]", "]]") + "] LIKE " + param.ParameterName)
                Else
                    strWhere.Add("[" + param.ParameterName.Trim(CType("@", Char)).Replace("]", "]]") + "] = " + param.ParameterName)
                End If
            Next
            ' If parameters were specified, place them in the WHERE clause.
            If strWhere.Count > 0 Then
                strCommand += " WHERE " + Join(strWhere.ToArray(), " AND ")
            End If

            ' No ORDER BY here, so the row order is whatever the server returns.
            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDtqReferral
                    sdaAdapter.Fill(CType(GetDataTableLike, DataTable))
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Performs a LIKE query on the Referral table with
    ''' 0 selection parameter(s), returning an clsDtqReferral (inherits System.Data.DataTable).
    ''' Sorted by the specified strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqReferral
        Try
            Dim strCommand As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            ' Checked before the WHERE clause is built, so an invalid sort text fails before the
            ' parameters are examined.
            ValidateOrderByClause(strOrderBy)

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
                End If
                ' String values become LIKE conditions and all others become "=", as in
                ' GetDataTableLike.
                If TypeOf param.Value Is String Then
                    strWhere.Add("[" + param.ParameterName.Trim(CType("@", Char)).Replace("]", "]]") + "] LIKE " + param.ParameterName)
                Else
                    strWhere.Add("[" + param.ParameterName.Trim(CType("@", Char)).Replace("]", "]]") + "] = " + param.ParameterName)
                End If
            Next
            ' If parameters were specified, place them in the WHERE clause.
            If strWhere.Count > 0 Then
                strCommand += " WHERE " + Join(strWhere.ToArray(), " AND ")
            End If

            ' Add ORDER BY clause
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strCommand += " ORDER BY " + strOrderBy

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The result variable is set before Fill, but if Fill throws, the catch below
                    ' rethrows, so a partly filled table is never returned.
                    GetDataTableLikeSort = New clsDtqReferral
                    sdaAdapter.Fill(CType(GetDataTableLikeSort, DataTable))
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Performs a SELECT query on the Referral table with
    ''' 1 selection parameter(s), returning an clsDtqReferral (inherits System.Data.DataTable).
    ''' </summary>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, ByVal lngReferralID As System.Int64) As clsDtqReferral
        Try
            Dim strCommand As String

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral] WHERE [ReferralID] = @ReferralID"

            ' The id is bound as a parameter and never joined into the SQL text.
            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Int64 argument, so the id is sent as
                ' bigint.
                scCommand.Parameters.AddWithValue("@ReferralID", lngReferralID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtqReferral
                    sdaAdapter.Fill(CType(GetDataTable, DataTable))
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Performs a SELECT query on the Referral table with
    ''' 1 selection parameter(s), returning an clsDtqReferral (inherits System.Data.DataTable).
    ''' Sorted by the specified strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal lngReferralID As System.Int64) As clsDtqReferral
        Try
            Dim strCommand As String

            ValidateOrderByClause(strOrderBy)

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral] WHERE [ReferralID] = @ReferralID" + If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " + strOrderBy)

            ' The ORDER BY text was checked above and is joined verbatim after the WHERE clause.
            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@ReferralID", lngReferralID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtqReferral
                    sdaAdapter.Fill(CType(GetDataTableSort, DataTable))
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

#End Region

#Region " Return typed DataSet "

    ''' <summary>
    ''' Performs a SELECT query on the Referral table with
    ''' 0 selection parameter(s), returning an clsDsqReferral (inherits System.Data.DataSet).
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection) As clsDsqReferral
        Try
            Dim strCommand As String

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

            ' Reads every row of the view; no parameters are bound.
            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqReferral
                    ' Rows are loaded into the data set's table named "qReferral". If no table has
                    ' that name, Fill adds one.
                    sdaAdapter.Fill(CType(dsDataSet, DataSet), "qReferral")
                    GetDataSet = dsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Performs a SELECT query on the Referral table with
    ''' 0 selection parameter(s), returning an clsDsqReferral (inherits System.Data.DataSet).
    ''' Sorted by the specified strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection) As clsDsqReferral
        Try
            Dim strCommand As String

            ValidateOrderByClause(strOrderBy)

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]" + If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " + strOrderBy)

            ' The sort text passed the check above and is joined after the column list with no
            ' WHERE clause.
            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqReferral
                    sdaAdapter.Fill(CType(dsDataSet, DataSet), "qReferral")
                    GetDataSetSort = dsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Performs a SELECT query on the Referral table with
    ''' 0 selection parameter(s), returning an clsDsqReferral (inherits System.Data.DataSet).
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqReferral
        Try
            Dim strCommand As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

            ' The same name-to-column mapping as GetDataTableSort, always with "=".
            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
                End If
                strWhere.Add("[" + param.ParameterName.Trim(CType("@", Char)).Replace("]", "]]") + "] = " + param.ParameterName)
            Next
            ' If parameters were specified, place them in the WHERE clause.
            If strWhere.Count > 0 Then
                strCommand += " WHERE " + Join(strWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The data set is only assigned to the result after Fill succeeds.
                    Dim dsDataSet As New clsDsqReferral
                    sdaAdapter.Fill(CType(dsDataSet, DataSet), "qReferral")
                    GetDataSet = dsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Performs a SELECT query on the Referral table with
    ''' 0 selection parameter(s), returning an clsDsqReferral (inherits System.Data.DataSet).
    ''' Sorted by the specified strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqReferral
        Try
            Dim strCommand As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            ValidateOrderByClause(strOrderBy)

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

            ' Every condition here is an exact match, whatever the value type.
            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
                End If
                strWhere.Add("[" + param.ParameterName.Trim(CType("@", Char)).Replace("]", "]]") + "] = " + param.ParameterName)
            Next
            ' If parameters were specified, place them in the WHERE clause.
            If strWhere.Count > 0 Then
                strCommand += " WHERE " + Join(strWhere.ToArray(), " AND ")
            End If

            ' Add ORDER BY clause
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strCommand += " ORDER BY " + strOrderBy

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqReferral
                    sdaAdapter.Fill(CType(dsDataSet, DataSet), "qReferral")
                    GetDataSetSort = dsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Performs a LIKE query on the Referral table with
    ''' 0 selection parameter(s), returning an clsDsqReferral (inherits System.Data.DataSet).
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqReferral
        Try
            Dim strCommand As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

            ' String values use LIKE and all others use "=", as in the table-returning variants.
            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
                End If
                If TypeOf param.Value Is String Then
                    strWhere.Add("[" + param.ParameterName.Trim(CType("@", Char)).Replace("]", "]]") + "] LIKE " + param.ParameterName)
                Else
                    strWhere.Add("[" + param.ParameterName.Trim(CType("@", Char)).Replace("]", "]]") + "] = " + param.ParameterName)
                End If
            Next
            ' If parameters were specified, place them in the WHERE clause.
            If strWhere.Count > 0 Then
                strCommand += " WHERE " + Join(strWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqReferral
                    sdaAdapter.Fill(CType(dsDataSet, DataSet), "qReferral")
                    GetDataSetLike = dsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Performs a LIKE query on the Referral table with
    ''' 0 selection parameter(s), returning an clsDsqReferral (inherits System.Data.DataSet).
    ''' Sorted by the specified strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqReferral
        Try
            Dim strCommand As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            ValidateOrderByClause(strOrderBy)

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

            ' String values use LIKE and all others use "=", then the checked ORDER BY text is
            ' added.
            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
                End If
                If TypeOf param.Value Is String Then
                    strWhere.Add("[" + param.ParameterName.Trim(CType("@", Char)).Replace("]", "]]") + "] LIKE " + param.ParameterName)
                Else
                    strWhere.Add("[" + param.ParameterName.Trim(CType("@", Char)).Replace("]", "]]") + "] = " + param.ParameterName)
                End If
            Next
            ' If parameters were specified, place them in the WHERE clause.
            If strWhere.Count > 0 Then
                strCommand += " WHERE " + Join(strWhere.ToArray(), " AND ")
            End If

            ' Add ORDER BY clause
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strCommand += " ORDER BY " + strOrderBy

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqReferral
                    sdaAdapter.Fill(CType(dsDataSet, DataSet), "qReferral")
                    GetDataSetLikeSort = dsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Performs a SELECT query on the Referral table with
    ''' 1 selection parameter(s), returning an clsDsqReferral (inherits System.Data.DataSet).
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, ByVal lngReferralID As System.Int64) As clsDsqReferral
        Try
            Dim strCommand As String

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral] WHERE [ReferralID] = @ReferralID"

            ' Returns a data set even when the id matches nothing; its "qReferral" table is then
            ' empty.
            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@ReferralID", lngReferralID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqReferral
                    sdaAdapter.Fill(CType(dsDataSet, DataSet), "qReferral")
                    GetDataSet = dsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Performs a SELECT query on the Referral table with
    ''' 1 selection parameter(s), returning an clsDsqReferral (inherits System.Data.DataSet).
    ''' Sorted by the specified strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal lngReferralID As System.Int64) As clsDsqReferral
        Try
            Dim strCommand As String

            ValidateOrderByClause(strOrderBy)

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral] WHERE [ReferralID] = @ReferralID" + If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " + strOrderBy)

            ' Sorting a single-id result only changes the order when several rows share that id.
            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@ReferralID", lngReferralID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqReferral
                    sdaAdapter.Fill(CType(dsDataSet, DataSet), "qReferral")
                    GetDataSetSort = dsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Performs a SELECT query on the Referral table with
    ''' 1 selection parameter(s), returning an clsDsqReferral (inherits System.Data.DataSet).
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, ByVal lngReferralID As System.Int64) As clsDsqReferral
        Try
            Dim strCommand As String

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral] WHERE [ReferralID] = @ReferralID"

            ' Same query as GetDataSet with an id. The result is a data set, not a single row, so
            ' the caller reads the first row of its "qReferral" table.
            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@ReferralID", lngReferralID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqReferral
                    sdaAdapter.Fill(CType(dsDataSet, DataSet), "qReferral")
                    GetRecord = dsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetRecord: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Performs a SELECT query on the Referral table with
    ''' 0 selection parameter(s), returning an clsDsqReferral (inherits System.Data.DataSet).
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqReferral
        Try
            Dim strCommand As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

            ' Exact-match conditions built from the parameter names. With no parameters, every row
            ' is read.
            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
                End If
                strWhere.Add("[" + param.ParameterName.Trim(CType("@", Char)).Replace("]", "]]") + "] = " + param.ParameterName)
            Next
            ' If parameters were specified, place them in the WHERE clause.
            If strWhere.Count > 0 Then
                strCommand += " WHERE " + Join(strWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqReferral
                    sdaAdapter.Fill(CType(dsDataSet, DataSet), "qReferral")
                    GetRecord = dsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetRecord: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Performs a LIKE query on the Referral table with
    ''' 0 selection parameter(s), returning an clsDsqReferral (inherits System.Data.DataSet).
    ''' </summary>
    Friend Shared Function GetRecordLike( _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqReferral
        Try
            Dim strCommand As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

            ' String values use LIKE and all others use "="; the result is a data set like
            ' GetRecord's.
            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
                End If
                If TypeOf param.Value Is String Then
                    strWhere.Add("[" + param.ParameterName.Trim(CType("@", Char)).Replace("]", "]]") + "] LIKE " + param.ParameterName)
                Else
                    strWhere.Add("[" + param.ParameterName.Trim(CType("@", Char)).Replace("]", "]]") + "] = " + param.ParameterName)
                End If
            Next
            ' If parameters were specified, place them in the WHERE clause.
            If strWhere.Count > 0 Then
                strCommand += " WHERE " + Join(strWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqReferral
                    sdaAdapter.Fill(CType(dsDataSet, DataSet), "qReferral")
                    GetRecordLike = dsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetRecord: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

#End Region

#Region " Return typed DataRow "

    ''' <summary>
    ''' Returns one row from the Referral table,
    ''' in a clsDrqReferral (inherits System.Data.DataRow),
    ''' based on a sample SQL SELECT query.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) As clsDrqReferral
        Try
            Dim strCommand As String

            ' Form SQL statement from column names and parameters.
            strCommand = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

            ' The transaction is attached so the command can run on a connection that has a
            ' pending local transaction; SqlCommand refuses to execute on such a connection
            ' without it.
            Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Read (at most) one record from table into DataTable.
                    Using dtDataTable As New clsDtqReferral
                        ' There is no WHERE clause or TOP, so every row of the view is read into
                        ' the table before the first one is taken.
                        sdaAdapter.Fill(CType(dtDataTable, DataTable))
                        ' With no rows the function returns Nothing. Without ORDER BY, which row
                        ' comes first is left to the server.
                        If dtDataTable.Rows.Count > 0 Then
                            ' The cast succeeds only if the typed table creates clsDrqReferral
                            ' rows. The row keeps a reference to its table after the Using block
                            ' ends.
                            GetDataRow = CType(dtDataTable.Rows(0), clsDrqReferral)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException occurs because of Response.End(), 
            ' so we do not want to invoke the default exception handler 
            ' in this special case.
            Throw

        Catch exError As Exception
            ' Otherwise, a real error has occurred and we use the default 
            ' handler to report it back to the caller in an exception.
            Throw New ApplicationException("clsDbqReferral.GetDataRow: Error retrieving data from table ""qReferral"": " + exError.Message, exError)

        End Try
    End Function

#End Region

#End Region

#Region " Order By Validation "

    ''' <summary>
    ''' One ORDER BY item: optional whitespace, any number of "name." prefixes, then a name, each
    ''' optionally in square brackets, then an optional ASC or DESC. \w allows only letters, digits
    ''' and underscore, so a bracketed name containing a space or any other punctuation fails the
    ''' check.
    ''' </summary>
    Private Const OrderByItemPattern As String = "\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?\s*"

    ''' <summary>
    ''' Accepts only a list of column names, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Sub ValidateOrderByClause(ByVal strOrderBy As String)
        ' A null or empty string returns here without any check, and the callers then leave out
        ' ORDER BY.
        If String.IsNullOrEmpty(strOrderBy) Then
            Return
        End If
        ' The whole string must match: one column item, then any number of ", item" repeats, with
        ' ^ and $ anchoring both ends so nothing can follow the last item. For example
        ' "[qReferral].[ReferralDescription] DESC, ReferralID" passes, while "ReferralID; DROP"
        ' and "LEN(ReferralDescription)" are rejected. IgnoreCase lets "asc" and "desc" through as
        ' well as upper case.
        If Not Regex.IsMatch(strOrderBy, "^" + OrderByItemPattern + "(," + OrderByItemPattern + ")*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " + strOrderBy)
        End If
    End Sub

#End Region

End Class
