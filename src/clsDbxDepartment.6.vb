' Reads rows of the xDepartment table (DepartmentID, DepartmentCode, DepartmentName) from SQL
' Server through a family of shared query helpers. Each helper builds a SELECT text. It may add a
' WHERE clause, built either from SqlParameter names or from a fixed DepartmentID filter, and it
' may add an ORDER BY that SafeDepartmentOrderBy must first accept. It then fills a DataSet table
' named xDepartment through a SqlDataAdapter. The functions return a new clsDsxDepartment read on
' a caller-supplied connection and transaction. The Fill subs write into the caller's DataSet,
' either on their own connection opened from mdlDeclarations.g_strConnectionString or on a
' connection the caller passes. Every failure except a thread abort is rethrown as an
' ApplicationException that keeps the original as its inner exception.
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabbedMdi
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinExplorerBar

Imports System.ServiceProcess
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource

Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms

Imports System.Management
Imports System.Deployment.Application
Imports System.Threading
Imports System.Reflection
Imports Infragistics.Win.UltraWinGrid
Imports System.Net.Mail
Imports System.Text
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports System.Web.HttpUtility
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinListBar
Imports Infragistics.Win.UltraWinSchedule
Imports System.Web.UI
Imports Infragistics.Win.Misc

Partial Friend NotInheritable Class clsDbxDepartment

    ''' <summary>
    ''' Gatekeeper for the ORDER BY text, which is concatenated into the SQL and cannot be sent as a
    ''' parameter. It returns the input unchanged when the whole string is a comma-separated list of
    ''' column references, and otherwise throws ArgumentException. For example "[DepartmentName]
    ''' DESC, DepartmentCode" passes. "DepartmentCode; SELECT 1" fails because the semicolon matches
    ''' no column pattern, and an empty string fails because at least one column is required.
    ''' </summary>
    Private Shared Function SafeDepartmentOrderBy(ByVal strOrderBy As String) As String
        ' One column reference is either a bracketed name containing no brackets or a plain
        ' identifier starting with a letter or underscore. It may be followed by more
        ' dot-separated parts, as in dbo.[xDepartment].DepartmentID, and then by optional
        ' whitespace and ASC or DESC.
        Const strColumn As String = "(\[[^\[\]]+\]|[A-Za-z_][A-Za-z0-9_]*)(\.(\[[^\[\]]+\]|[A-Za-z_][A-Za-z0-9_]*))*(\s+(ASC|DESC))?"
        ' The pattern is anchored with ^ and $, so the entire string must match, with optional
        ' whitespace allowed around each comma. IgnoreCase lets asc or Desc through. A Nothing
        ' input is rejected without running the regex.
        If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            Throw New System.ArgumentException("Invalid sort expression: " & strOrderBy)
        End If
        ' The accepted string is returned as is, not normalized, so its spacing and letter case
        ' reach the SQL unchanged.
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Returns a new clsDsxDepartment holding the xDepartment rows that match every supplied
    ''' parameter, sorted by strOrderBy. It runs on the caller's connection inside the caller's
    ''' transaction. String-valued parameters are compared with LIKE and all others with =, so
    ''' callers put wildcards such as "Fin%" inside the value itself.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                              ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                              ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxDepartment
        Dim strSelect As String
        Dim strWhere As System.Collections.Generic.List(Of String)
        Dim sParam As System.Data.SqlClient.SqlParameter
        Try
            strWhere = New System.Collections.Generic.List(Of String)
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
            ' Each parameter name doubles as the column name. "@DepartmentCode" with value "Fin%"
            ' becomes "[DepartmentCode] LIKE @DepartmentCode", and "@DepartmentID" with a Long
            ' value becomes "[DepartmentID] = @DepartmentID".
            For Each sParam In aspParams
                ' The leading @ is required because the same name serves as the placeholder in the
                ' SQL text and, with @ trimmed, as the bracketed column name. Without the @, the
                ' text after the operator would not be a parameter reference.
                If sParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                ' The branch depends on the runtime type of Value. DBNull or any non-String value,
                ' even a Char, falls to the equality branch.
                If TypeOf sParam.Value Is String Then
                    strWhere.Add("[" & sParam.ParameterName.Trim("@"c) & "] LIKE " & sParam.ParameterName)
                Else
                    strWhere.Add("[" & sParam.ParameterName.Trim("@"c) & "] = " & sParam.ParameterName)
                End If
            Next
            ' With no parameters the WHERE clause is left out and every row of the table is
            ' returned. Two string parameters yield "WHERE [DepartmentCode] LIKE @DepartmentCode
            ' AND [DepartmentName] LIKE @DepartmentName".
            If strWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If
            ' The sort text is checked only after the parameter loop, so a missing @ is reported
            ' first. A rejected sort surfaces as the ArgumentException, wrapped by the catch below
            ' into an ApplicationException, before any SQL is sent.
            strSelect &= " ORDER BY " & SafeDepartmentOrderBy(strOrderBy)
            ' Passing stTransaction lets the read run inside the caller's transaction. SqlClient
            ' requires it when the connection has a pending local transaction; Nothing is accepted
            ' when there is none.
            Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects themselves are attached to this command, so
                ' their names must match the placeholders generated above.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' The result is assigned to the function name and returned after the Using
                    ' blocks close. If the adapter opened a closed connection it closes it again,
                    ' while an already open connection stays open.
                    GetDataSetLikeSort = New clsDsxDepartment
                    sdaAdapter.Fill(GetDataSetLikeSort, "xDepartment")
                End Using
            End Using
        Catch exc As ThreadAbortException
            ' A ThreadAbortException is rethrown untouched so the general handler below does not
            ' wrap it into an ApplicationException.
            Throw
        Catch exc As Exception
            ' Any other failure is wrapped with the table name, including the validation
            ' exceptions thrown above. The original exception stays available as InnerException.
            Throw New System.ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Returns a new clsDsxDepartment containing the xDepartment rows whose DepartmentID equals
    ''' lngDepartmentID, read on the caller's connection within the caller's transaction. When
    ''' nothing matches, the returned object simply holds no xDepartment rows.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                      ByVal lngDepartmentID As Int64) As clsDsxDepartment
        Dim strSelect As String
        Try
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName]" & _
                " FROM [xDepartment]" & _
                " WHERE [DepartmentID] = @DepartmentID"
            Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Int64 argument, so the ID travels as a
                ' bigint parameter instead of being written into the SQL text.
                scmCommand.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSet = New clsDsxDepartment
                    sdaAdapter.Fill(GetDataSet, "xDepartment")
                End Using
            End Using
        Catch exc As ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same single-ID query as GetDataSet and returns the filled clsDsxDepartment. The
    ''' only difference is the method name reported when an error is wrapped.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                     ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                     ByVal lngDepartmentID As Int64) As clsDsxDepartment
        Dim strSelect As String
        Try
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName]" & _
                " FROM [xDepartment]" & _
                " WHERE [DepartmentID] = @DepartmentID"
            Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecord = New clsDsxDepartment
                    sdaAdapter.Fill(GetRecord, "xDepartment")
                End Using
            End Using
        Catch exc As ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbxDepartment.GetRecord: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Function

    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                     ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                     ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxDepartment
        Dim strSelect As String
        Dim strWhere As System.Collections.Generic.List(Of String)
        Dim sParam As System.Data.SqlClient.SqlParameter
        Try
            strWhere = New System.Collections.Generic.List(Of String)
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
            For Each sParam In aspParams
                If sParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                ' Trim strips @ from both ends of the name, and the remainder is placed between
                ' brackets as the column name.
                strWhere.Add("[" & sParam.ParameterName.Trim("@"c) & "] = " & sParam.ParameterName)
            Next
            ' With an empty ParamArray there is no WHERE, so every row of xDepartment is returned
            ' despite the method's name.
            If strWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If
            ' No ORDER BY is added, so the row order in the result is whatever SQL Server returns.
            Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecord = New clsDsxDepartment
                    sdaAdapter.Fill(GetRecord, "xDepartment")
                End Using
            End Using
        Catch exc As ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbxDepartment.GetRecord: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same filter as GetDataSetLikeSort but without the sort. String values use LIKE
    ''' and everything else uses =. The result is a new clsDsxDepartment read on the caller's
    ''' connection and transaction.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                         ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                         ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxDepartment
        Dim strSelect As String
        Dim strWhere As System.Collections.Generic.List(Of String)
        Dim sParam As System.Data.SqlClient.SqlParameter
        Try
            strWhere = New System.Collections.Generic.List(Of String)
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
            For Each sParam In aspParams
                If sParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                ' A value of "%" matches every non-null value in that column. The same parameter
                ' passed to GetRecord would match only a literal percent sign.
                If TypeOf sParam.Value Is String Then
                    strWhere.Add("[" & sParam.ParameterName.Trim("@"c) & "] LIKE " & sParam.ParameterName)
                Else
                    strWhere.Add("[" & sParam.ParameterName.Trim("@"c) & "] = " & sParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If
            Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecordLike = New clsDsxDepartment
                    sdaAdapter.Fill(GetRecordLike, "xDepartment")
                End Using
            End Using
        Catch exc As ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbxDepartment.GetRecord: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Adds all rows of xDepartment to the caller's DataSet, using its own connection opened from
    ''' mdlDeclarations.g_strConnectionString and closed before returning. Rows are appended to any
    ''' existing xDepartment table in dsDataSet, so repeated calls add the rows again unless that
    ''' table has a primary key. With a primary key, matching rows are updated instead.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet)
        Dim strSelect As String
        Try
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName]" & _
                " FROM [xDepartment]"
            ' Because the connection is private, this read takes no part in any transaction the
            ' caller may hold elsewhere.
            Using scConn As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scConn.Open()
                Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConn)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        ' The adapter targets the table named xDepartment; if dsDataSet has no
                        ' such table, Fill creates it from the result's columns.
                        sdaAdapter.Fill(dsDataSet, "xDepartment")
                    End Using
                End Using
                ' On the normal path, Close returns the connection to the pool; on an exception,
                ' the Using block disposes it instead.
                scConn.Close()
            End Using
        Catch exc As ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Fills dsDataSet with every xDepartment row in the order given by strOrderBy, on a connection
    ''' opened for this call. The order text is checked while the SQL string is built, so an invalid
    ''' sort fails before any connection is opened.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
                               ByVal strOrderBy As String)
        Dim strSelect As String
        Try
            ' Example: strOrderBy "DepartmentCode DESC" gives "... FROM [xDepartment] ORDER BY
            ' DepartmentCode DESC".
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName]" & _
                " FROM [xDepartment]" & _
                " ORDER BY " & SafeDepartmentOrderBy(strOrderBy)
            Using scConn As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scConn.Open()
                Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConn)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "xDepartment")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch exc As ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
                           ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Dim strSelect As String
        Dim strWhere As System.Collections.Generic.List(Of String)
        Dim sParam As System.Data.SqlClient.SqlParameter
        Try
            strWhere = New System.Collections.Generic.List(Of String)
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
            For Each sParam In aspParams
                If sParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                ' This overload tests equality only: string values are compared with =, so % and _
                ' are not wildcards here.
                strWhere.Add("[" & sParam.ParameterName.Trim("@"c) & "] = " & sParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If
            ' The command text is fully built and every parameter name checked before the
            ' connection opens, so a malformed name throws without a round trip to the server.
            Using scConn As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scConn.Open()
                Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConn)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "xDepartment")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch exc As ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the equality filter of the ParamArray Fill with a validated ORDER BY, on a
    ''' connection opened for this call. The sort string comes before the ParamArray because a
    ''' ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Dim strSelect As String
        Dim strWhere As System.Collections.Generic.List(Of String)
        Dim sParam As System.Data.SqlClient.SqlParameter
        Try
            strWhere = New System.Collections.Generic.List(Of String)
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
            For Each sParam In aspParams
                If sParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                strWhere.Add("[" & sParam.ParameterName.Trim("@"c) & "] = " & sParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If
            ' SQL requires ORDER BY to follow WHERE, so the sort is appended only after the filter
            ' clauses. With "@DepartmentCode", "@DepartmentID" and a sort of "DepartmentName", the
            ' text ends "WHERE [DepartmentCode] = @DepartmentCode AND [DepartmentID] =
            ' @DepartmentID ORDER BY DepartmentName".
            strSelect &= " ORDER BY " & SafeDepartmentOrderBy(strOrderBy)
            Using scConn As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scConn.Open()
                Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConn)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "xDepartment")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch exc As ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Fills dsDataSet on its own connection with the rows matching every parameter, using LIKE for
    ''' String values and = for all others. It mirrors GetRecordLike but writes into the caller's
    ''' DataSet.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, _
                               ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Dim strSelect As String
        Dim strWhere As System.Collections.Generic.List(Of String)
        Dim sParam As System.Data.SqlClient.SqlParameter
        Try
            strWhere = New System.Collections.Generic.List(Of String)
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
            For Each sParam In aspParams
                If sParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                ' For example, "@DepartmentName" = "%Sales%" together with "@DepartmentID" = 5L
                ' produces "[DepartmentName] LIKE @DepartmentName AND [DepartmentID] =
                ' @DepartmentID".
                If TypeOf sParam.Value Is String Then
                    strWhere.Add("[" & sParam.ParameterName.Trim("@"c) & "] LIKE " & sParam.ParameterName)
                Else
                    strWhere.Add("[" & sParam.ParameterName.Trim("@"c) & "] = " & sParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If
            Using scConn As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scConn.Open()
                Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConn)
                    scmCommand.CommandTimeout = 30
                    ' Values travel separately from the text, so quotes inside a LIKE pattern need
                    ' no escaping. Only the LIKE wildcards %, _ and [ ] keep a special meaning.
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "xDepartment")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch exc As ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the LIKE-capable filter of FillLike plus a validated ORDER BY, filling dsDataSet on
    ''' a connection opened for this call.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, _
                                   ByVal strOrderBy As String, _
                                   ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Dim strSelect As String
        Dim strWhere As System.Collections.Generic.List(Of String)
        Dim sParam As System.Data.SqlClient.SqlParameter
        Try
            strWhere = New System.Collections.Generic.List(Of String)
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
            For Each sParam In aspParams
                If sParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                If TypeOf sParam.Value Is String Then
                    strWhere.Add("[" & sParam.ParameterName.Trim("@"c) & "] LIKE " & sParam.ParameterName)
                Else
                    strWhere.Add("[" & sParam.ParameterName.Trim("@"c) & "] = " & sParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If
            ' If strOrderBy is rejected here, no connection has been opened yet and dsDataSet is
            ' left as it was.
            strSelect &= " ORDER BY " & SafeDepartmentOrderBy(strOrderBy)
            Using scConn As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scConn.Open()
                Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConn)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "xDepartment")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch exc As ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Adds to dsDataSet the xDepartment rows whose DepartmentID equals lngDepartmentID, on a
    ''' connection of its own. When no row matches, nothing is added and no error is raised.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
                           ByVal lngDepartmentID As Int64)
        Dim strSelect As String
        Try
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName]" & _
                " FROM [xDepartment]" & _
                " WHERE [DepartmentID] = @DepartmentID"
            Using scConn As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scConn.Open()
                Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConn)
                    scmCommand.CommandTimeout = 30
                    ' The ID is bound as a bigint parameter whose name matches the @DepartmentID
                    ' placeholder in the text above.
                    scmCommand.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "xDepartment")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch exc As ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Single-ID variant with a caller-chosen ORDER BY. strOrderBy comes before lngDepartmentID in
    ''' the signature, and the sort is validated before the connection opens.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal lngDepartmentID As Int64)
        Dim strSelect As String
        Try
            ' Example: lngDepartmentID 7 with strOrderBy "DepartmentCode" runs "... WHERE
            ' [DepartmentID] = @DepartmentID ORDER BY DepartmentCode" with @DepartmentID bound to
            ' 7.
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName]" & _
                " FROM [xDepartment]" & _
                " WHERE [DepartmentID] = @DepartmentID" & _
                " ORDER BY " & SafeDepartmentOrderBy(strOrderBy)
            Using scConn As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scConn.Open()
                Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConn)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "xDepartment")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch exc As ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Fills every xDepartment row into dsDataSet over the caller's connection, which this method
    ''' never disposes. The adapter opens a closed connection only for the duration of the fill and
    ''' leaves an already open one open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
                           ByVal scConnection As System.Data.SqlClient.SqlConnection)
        Dim strSelect As String
        Try
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName]" & _
                " FROM [xDepartment]"
            ' No transaction is attached, so this overload cannot run while the connection has a
            ' pending local transaction. The functions that take stTransaction cover that case.
            Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConnection)
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "xDepartment")
                End Using
            End Using
        Catch exc As ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Sorted variant of the connection-based Fill; scConnection is used as given, and no
    ''' transaction is attached to the command.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As System.Data.SqlClient.SqlConnection)
        Dim strSelect As String
        Try
            ' Validation happens before the command is created, so a rejected sort leaves both
            ' dsDataSet and the connection untouched.
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName]" & _
                " FROM [xDepartment]" & _
                " ORDER BY " & SafeDepartmentOrderBy(strOrderBy)
            Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConnection)
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "xDepartment")
                End Using
            End Using
        Catch exc As ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Fills dsDataSet with equality-filtered rows over the caller's connection, without a
    ''' transaction. Each parameter name supplies both the column and its placeholder, and an empty
    ''' ParamArray returns every row.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
                           ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                           ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Dim strSelect As String
        Dim strWhere As System.Collections.Generic.List(Of String)
        Dim sParam As System.Data.SqlClient.SqlParameter
        Try
            strWhere = New System.Collections.Generic.List(Of String)
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
            For Each sParam In aspParams
                If sParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                strWhere.Add("[" & sParam.ParameterName.Trim("@"c) & "] = " & sParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If
            ' The command is disposed at End Using, but the caller's connection is not, because
            ' only the command and adapter are in Using blocks here.
            Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "xDepartment")
                End Using
            End Using
        Catch exc As ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Sub

    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                               ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Dim strSelect As String
        Dim strWhere As System.Collections.Generic.List(Of String)
        Dim sParam As System.Data.SqlClient.SqlParameter
        Try
            strWhere = New System.Collections.Generic.List(Of String)
            strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
            For Each sParam In aspParams
                If sParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                strWhere.Add("[" & sParam.ParameterName.Trim("@"c) & "] = " & sParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            End If
            ' The sort is appended after the WHERE clause and before the command exists. The
            ' parameter checks above therefore run first, and a missing @ is reported ahead of a
            ' bad sort.
            strSelect &= " ORDER BY " & SafeDepartmentOrderBy(strOrderBy)
            Using scmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSelect, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' The results land in the xDepartment table of dsDataSet, alongside any rows
                    ' already there.
                    sdaAdapter.Fill(dsDataSet, "xDepartment")
                End Using
            End Using
        Catch exc As ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & exc.Message, exc)
        End Try
    End Sub

End Class
