' Reads rows of the xUsers table from SQL Server into typed containers: a table (clsDtxUsers), a
' dataset (clsDsxUsers) or a single row (clsDrxUsers). Each method builds one SELECT over the same
' five columns and then narrows it in one of three ways: by the UserID key, by a WHERE clause
' built from the names of caller-supplied SqlParameters, or by none at all. The Sort variants
' append an ORDER BY that GetSafeOrderBy rebuilds from known column names. Table and dataset
' methods open and close their own connection from g_strConnectionString, while the DataRow
' methods use the connection the caller passes in. Any failure other than a thread abort comes
' back as an ApplicationException, with the original exception kept as InnerException.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbxUsers

#Region "Methods"

#Region "Get"

#Region "DataTable"

#Region "GetDataTable"

    ''' <summary>
    ''' Gets the row with the given primary key from the table
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngUserID As Long) As clsDtxUsers
        ' Assigned only inside the Using block. Every path that skips the assignment ends in a
        ' Throw, so the Return below never hands back an unset variable.
        Dim dtxUsers As clsDtxUsers
        Try
            ' This five-column list is repeated in every query in this class and in
            ' GetSafeOrderBy's allowed names. Adding or renaming a column means changing all of
            ' them together.
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers] " & _
                "WHERE [UserID] = @UserID"
            ' The Using disposes the connection even when Open or Fill throws. The explicit Close
            ' below only runs on the success path.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    ' Thirty seconds per command. A slower query raises a timeout SqlException,
                    ' which the general Catch wraps.
                    scCommand.CommandTimeout = 30
                    ' AddWithValue with a Long gives a BigInt parameter. The key travels as a
                    ' value and is never spliced into the SQL text.
                    scCommand.Parameters.AddWithValue("@UserID", lngUserID)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtxUsers = New clsDtxUsers
                        ' If no row has this UserID, the table comes back empty (Rows.Count = 0),
                        ' not Nothing, so callers must check the count.
                        sdaDataAdapter.Fill(dtxUsers)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not turned into an
            ' ApplicationException by the general handler below.
            Throw
        Catch ex As Exception
            ' Connection, SQL, timeout and conversion errors all surface as ApplicationException.
            ' Code that needs the SqlException details must read InnerException.
            Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return dtxUsers
    End Function

#End Region

#Region "GetDataTableSort"

    ''' <summary>
    ''' Gets the row with the given primary key from the table, sorted
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngUserID As Long) As clsDtxUsers
        ' Same key lookup as GetDataTable, plus a validated ORDER BY.
        Dim dtxUsers As clsDtxUsers
        Try
            ' GetSafeOrderBy runs while the string is built, before any connection opens. An
            ' invalid sort therefore fails without touching the database, and its exception is
            ' wrapped again by the Catch below. Example: "username desc" yields "ORDER BY
            ' [UserName] DESC".
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers] " & _
                "WHERE [UserID] = @UserID " & _
                "ORDER BY " & GetSafeOrderBy(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key is still sent as a parameter. Only the rebuilt sort text is
                    ' concatenated into the SQL.
                    scCommand.Parameters.AddWithValue("@UserID", lngUserID)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtxUsers = New clsDtxUsers
                        sdaDataAdapter.Fill(dtxUsers)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return dtxUsers
    End Function

#End Region

#End Region

#Region "DataSet"

#Region "GetDataSet"

    ''' <summary>
    ''' Gets all rows from the table
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsxUsers
        ' Returns every row of the table, unfiltered and in whatever order the server produces.
        Dim dsxUsers As clsDsxUsers
        Try
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers]"
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsxUsers = New clsDsxUsers
                        ' No table mappings are set, so the rows land in the dataset table named
                        ' "xUsers", which is created if the dataset lacks one. Callers must read
                        ' that same table name.
                        sdaDataAdapter.Fill(dsxUsers, "xUsers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return dsxUsers
    End Function

#End Region

#Region "GetDataSetSort"

    ''' <summary>
    ''' Gets all rows from the table
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsxUsers
        ' Every row of the table, ordered by the validated sort expression.
        Dim dsxUsers As clsDsxUsers
        Try
            ' The sort text is validated here, inside the Try. A bad or Nothing strOrderBy is
            ' reported as an ApplicationException before the connection is opened.
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers] " & _
                "ORDER BY " & GetSafeOrderBy(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsxUsers = New clsDsxUsers
                        sdaDataAdapter.Fill(dsxUsers, "xUsers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return dsxUsers
    End Function

#End Region

#Region "GetDataSet with SqlParameter"

    ''' <summary>
    ''' Gets rows from the table, using the WHERE clause built from the SqlParameters
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxUsers
        ' Filters by equality on columns named by the parameters themselves. The parameter name
        ' doubles as the column name.
        Dim dsxUsers As clsDsxUsers
        Try
            Dim lstParams As New System.Collections.Generic.List(Of String) 'tmp var to hold parameter string while building
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers]"
            'loop through the params and build the where clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name must carry the '@' prefix because the same string is used both as the
                ' SQL placeholder and, stripped, as the column name. "UserName" without '@' is
                ' rejected before any SQL runs.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: New SqlParameter("@UserName", "bob") adds "[UserName] = @UserName".
                ' Trim removes every leading and trailing '@', and the result must match a real
                ' column or the server rejects the query.
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            'append the where clause to the sql if necessary
            If lstParams.Count > 0 Then
                ' Two parameters, @UserIsActive and @PrivilegeID, give "WHERE [UserIsActive] =
                ' @UserIsActive AND [PrivilegeID] = @PrivilegeID". An empty array leaves no WHERE,
                ' so all rows return. A DBNull value matches no rows under ANSI null handling,
                ' because "= NULL" is never true.
                strSql &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to this command, so their
                    ' names, types and values are exactly what the server receives.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsxUsers = New clsDsxUsers
                        ' Rows go into the dataset table "xUsers", as in the unfiltered
                        ' GetDataSet.
                        sdaDataAdapter.Fill(dsxUsers, "xUsers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return dsxUsers
    End Function

#End Region

#Region "GetDataSetSort with SqlParameter"

    ''' <summary>
    ''' Gets rows from the table, using the WHERE clause built from the SqlParameters
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxUsers
        ' Equality filter from the parameters, as in GetDataSet(ParamArray), followed by a
        ' validated sort.
        Dim dsxUsers As clsDsxUsers
        Try
            Dim lstParams As New System.Collections.Generic.List(Of String) 'tmp var to hold parameter string while building
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers]"
            'loop through the params and build the where clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The '@' check runs per parameter before the sort is checked. A bad parameter
                ' name is therefore reported ahead of a bad sort expression.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            'append the where clause to the sql if necessary
            If lstParams.Count > 0 Then
                ' Parameters are joined with AND, so every condition must hold for a row to
                ' return.
                strSql &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            ' ORDER BY is appended after the optional WHERE. With no parameters the query becomes
            ' "SELECT ... FROM [xUsers] ORDER BY ...".
            strSql &= " ORDER BY " & GetSafeOrderBy(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The values stay parameters. Only column names and the rebuilt sort are part
                    ' of the SQL text.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsxUsers = New clsDsxUsers
                        sdaDataAdapter.Fill(dsxUsers, "xUsers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return dsxUsers
    End Function

#End Region

#Region "GetDataSetLike with SqlParameter"

    ''' <summary>
    ''' Gets rows from the table, using the WHERE clause built from the SqlParameters and the LIKE operator
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxUsers
        ' Like GetDataSet(ParamArray), except that string values are matched with LIKE instead of
        ' "=".
        Dim dsxUsers As clsDsxUsers
        Try
            Dim lstParams As New System.Collections.Generic.List(Of String) 'tmp var to hold parameter string while building
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers]"
            'loop through the params and build the where clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on SqlDbType. A parameter
                ' whose Value is Nothing, a Long or a Boolean still gets "=".
                If TypeOf spParam.Value Is String Then
                    ' The caller supplies any wildcards. Value "ad%" on @UserName matches names
                    ' starting with "ad", while a value without % or _ behaves as an exact match.
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'append the where clause to the sql if necessary
            If lstParams.Count > 0 Then
                ' LIKE and "=" conditions can be mixed in one clause, for example "[UserName] LIKE
                ' @UserName AND [UserIsActive] = @UserIsActive".
                strSql &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The parameter values go unaltered to the server; no wildcards are added
                    ' here.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsxUsers = New clsDsxUsers
                        sdaDataAdapter.Fill(dsxUsers, "xUsers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return dsxUsers
    End Function

#End Region

#Region "GetDataSetLikeSort with SqlParameter"

    ''' <summary>
    ''' Gets rows from the table, using the WHERE clause built from the SqlParameters and the LIKE operator
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxUsers
        ' LIKE-for-strings filter as in GetDataSetLike, followed by the validated sort from
        ' GetSafeOrderBy.
        Dim dsxUsers As clsDsxUsers
        Try
            Dim lstParams As New System.Collections.Generic.List(Of String) 'tmp var to hold parameter string while building
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers]"
            'loop through the params and build the where clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String value yields LIKE and any other value yields "=", decided separately
                ' for each parameter.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'append the where clause to the sql if necessary
            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            ' The sort is appended last, after WHERE, as the SQL grammar requires.
            strSql &= " ORDER BY " & GetSafeOrderBy(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' As in the other filtered methods, the values stay parameters.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsxUsers = New clsDsxUsers
                        sdaDataAdapter.Fill(dsxUsers, "xUsers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return dsxUsers
    End Function

#End Region

#Region "GetDataSet with PK"

    ''' <summary>
    ''' The same key lookup as GetDataTable, but the rows go into the dataset table "xUsers" instead
    ''' of a standalone table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngUserID As Long) As clsDsxUsers
        Dim dsxUsers As clsDsxUsers
        Try
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers] " & _
                "WHERE [UserID] = @UserID"
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@UserID", lngUserID)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsxUsers = New clsDsxUsers
                        ' An unknown UserID leaves the "xUsers" table present but empty.
                        sdaDataAdapter.Fill(dsxUsers, "xUsers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return dsxUsers
    End Function

#End Region

#Region "GetDataSetSort with PK"

    ''' <summary>
    ''' Key lookup into the dataset, with the validated ORDER BY appended after the WHERE.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngUserID As Long) As clsDsxUsers
        Dim dsxUsers As clsDsxUsers
        Try
            ' The sort is validated before the connection opens, and a failure is wrapped by the
            ' Catch below.
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers] " & _
                "WHERE [UserID] = @UserID " & _
                "ORDER BY " & GetSafeOrderBy(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@UserID", lngUserID)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsxUsers = New clsDsxUsers
                        sdaDataAdapter.Fill(dsxUsers, "xUsers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return dsxUsers
    End Function

#End Region

#End Region

#Region "Record"

#Region "GetRecord"

    ''' <summary>
    ''' Performs the same query and fill as GetDataSet(lngUserID). Only the method name in the error
    ''' message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngUserID As Long) As clsDsxUsers
        Dim dsxUsers As clsDsxUsers
        Try
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers] " & _
                "WHERE [UserID] = @UserID"
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@UserID", lngUserID)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsxUsers = New clsDsxUsers
                        ' Results are read from the dataset table "xUsers". An unmatched key gives
                        ' an empty table, not Nothing.
                        sdaDataAdapter.Fill(dsxUsers, "xUsers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetRecord: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return dsxUsers
    End Function

#End Region

#Region "GetRecord with SqlParameter"

    ''' <summary>
    ''' Gets rows from the table, using the WHERE clause built from the SqlParameters
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxUsers
        ' Same WHERE building as GetDataSet(ParamArray): every parameter becomes an "=" condition
        ' joined with AND.
        Dim dsxUsers As clsDsxUsers
        Try
            Dim lstParams As New System.Collections.Generic.List(Of String) 'tmp var to hold parameter string while building
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers]"
            'loop through the params and build the where clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Names without the '@' prefix are rejected before the connection opens.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            'append the where clause to the sql if necessary
            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's parameters are bound directly to the command.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsxUsers = New clsDsxUsers
                        sdaDataAdapter.Fill(dsxUsers, "xUsers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetRecord: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return dsxUsers
    End Function

#End Region

#Region "GetRecordLike with SqlParameter"

    ''' <summary>
    ''' Gets rows from the table, using the WHERE clause built from the SqlParameters and the LIKE operator
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxUsers
        ' Same filtering as GetDataSetLike: String values use LIKE and others use "=".
        Dim dsxUsers As clsDsxUsers
        Try
            Dim lstParams As New System.Collections.Generic.List(Of String) 'tmp var to hold parameter string while building
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers]"
            'loop through the params and build the where clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The test is on the value's runtime type. A numeric value stored as a String
                ' still produces LIKE.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'append the where clause to the sql if necessary
            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Wildcards, if any, must already be inside the string values.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsxUsers = New clsDsxUsers
                        sdaDataAdapter.Fill(dsxUsers, "xUsers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetRecord: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return dsxUsers
    End Function

#End Region

#End Region

#Region "DataRow"

#Region "GetDataRow"

    ''' <summary>
    ''' Gets the first row from the table
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDbxUsers.clsDrxUsers
        ' Starts as Nothing so that an empty result returns Nothing rather than a row.
        Dim drxUsers As clsDbxUsers.clsDrxUsers = Nothing
        Try
            ' There is no WHERE and no ORDER BY, so the "first" row is whichever row the server
            ' returns first.
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers]"
            ' This method neither opens nor closes the caller's connection; the caller keeps
            ' ownership. Fill opens a closed connection for the call and closes it again, and
            ' leaves an already open one open.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtxUsers As New clsDbxUsers.clsDtxUsers
                        ' The whole table is fetched, but only row 0 is kept.
                        sdaDataAdapter.Fill(dtxUsers)
                        ' The Rows.Count guard keeps drxUsers as Nothing when the table is empty.
                        If dtxUsers.Rows.Count > 0 Then drxUsers = CType(dtxUsers.Rows(0), clsDbxUsers.clsDrxUsers)
                    End Using
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataRow: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return drxUsers
    End Function

#End Region

#Region "GetDataRow with SqlParameter"

    ''' <summary>
    ''' Gets rows from the table, using the WHERE clause built from the SqlParameters
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbxUsers.clsDrxUsers
        ' Equality filter built from the parameters, as in GetDataSet(ParamArray), returning at
        ' most the first matching row.
        Dim drxUsers As clsDbxUsers.clsDrxUsers = Nothing
        Try
            Dim lstParams As New System.Collections.Generic.List(Of String) 'tmp var to hold parameter string while building
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers]"
            'loop through the params and build the where clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' An invalid name throws before the caller's connection is used.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            'append the where clause to the sql if necessary
            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's parameter objects are bound to this command.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtxUsers As New clsDbxUsers.clsDtxUsers
                        sdaDataAdapter.Fill(dtxUsers)
                        ' When several rows match, only row 0 is returned, and its choice is not
                        ' fixed because the query has no ORDER BY.
                        If dtxUsers.Rows.Count > 0 Then drxUsers = CType(dtxUsers.Rows(0), clsDbxUsers.clsDrxUsers)
                    End Using
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataRow: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return drxUsers
    End Function

#End Region

#Region "GetDataRowLike with SqlParameter"

    ''' <summary>
    ''' Gets rows from the table, using the WHERE clause built from the SqlParameters and the LIKE operator
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbxUsers.clsDrxUsers
        ' LIKE-for-strings filter, as in GetDataSetLike, returning only the first matching row or
        ' Nothing.
        Dim drxUsers As clsDbxUsers.clsDrxUsers = Nothing
        Try
            Dim lstParams As New System.Collections.Generic.List(Of String) 'tmp var to hold parameter string while building
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers]"
            'loop through the params and build the where clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Value "a%" on @UserName gives "[UserName] LIKE @UserName". A Long value on
                ' @PrivilegeID gives "[PrivilegeID] = @PrivilegeID".
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'append the where clause to the sql if necessary
            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The values go to the server as given, without added wildcards.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtxUsers As New clsDbxUsers.clsDtxUsers
                        sdaDataAdapter.Fill(dtxUsers)
                        ' No match leaves drxUsers as Nothing. Several matches return whichever
                        ' row comes first.
                        If dtxUsers.Rows.Count > 0 Then drxUsers = CType(dtxUsers.Rows(0), clsDbxUsers.clsDrxUsers)
                    End Using
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataRow: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return drxUsers
    End Function

#End Region

#Region "GetDataRow with PK"

    ''' <summary>
    ''' Gets rows from the table, using the primary key fields to find the correct record
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal lngUserID As Long) As clsDbxUsers.clsDrxUsers
        ' Key lookup on the caller's connection. The result is one row, or Nothing when no row has
        ' this UserID.
        Dim drxUsers As clsDbxUsers.clsDrxUsers = Nothing
        Try
            Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] " & _
                "FROM [xUsers] " & _
                "WHERE [UserID] = @UserID"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The key is a BigInt parameter, as in GetDataTable.
                scCommand.Parameters.AddWithValue("@UserID", lngUserID)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtxUsers As New clsDbxUsers.clsDtxUsers
                        sdaDataAdapter.Fill(dtxUsers)
                        ' The same first-row rule as the other DataRow methods. Nothing means no
                        ' row matched.
                        If dtxUsers.Rows.Count > 0 Then drxUsers = CType(dtxUsers.Rows(0), clsDbxUsers.clsDrxUsers)
                    End Using
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxUsers.GetDataRow: Error retrieving data from table ""xUsers"": " & _
                ex.Message, ex)
        End Try
        Return drxUsers
    End Function

#End Region

#End Region

#End Region

#Region "Helpers"

    ''' <summary>
    ''' Rebuilds a sort expression from the table's column names and ASC/DESC only
    ''' </summary>
    Private Shared Function GetSafeOrderBy(ByVal strOrderBy As String) As String
        ' The only names accepted for sorting, in their canonical spelling. This list must match
        ' the columns in the SELECT statements above.
        Dim astrColumns() As String = {"UserID", "UserName", "UserPassword", "UserIsActive", "PrivilegeID"}
        Dim lstItems As New System.Collections.Generic.List(Of String)
        ' Each comma-separated item is one sort key. "username desc, UserID" splits into "username
        ' desc" and " UserID".
        For Each strItem As String In strOrderBy.Split(","c)
            ' Spaces and tabs separate words and runs of them collapse, so "UserName   DESC" gives
            ' two words. Other characters, such as line breaks, are not separators.
            Dim astrWords() As String = strItem.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' An item with no words (an empty string, or a trailing comma as in "UserID,") or with
            ' more than two words rejects the whole expression. A Nothing input fails earlier, at
            ' Split, with a NullReferenceException.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' Brackets are stripped from both ends, so "[userid]" and "userid" are treated alike.
            Dim strColumn As String = astrWords(0).Trim(New Char() {"["c, "]"c})
            Dim strFound As String = Nothing
            For Each strName As String In astrColumns
                ' Case-insensitive ordinal match. The loop continues after a hit, but the names
                ' are distinct, so at most one matches.
                If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then strFound = strName
            Next
            ' An unknown column rejects the whole expression. The message quotes the original
            ' input.
            If strFound Is Nothing Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim strDirection As String = ""
            If astrWords.Length = 2 Then
                ' The direction is case-insensitive: "desc" becomes "DESC". Anything other than
                ' ASC or DESC throws below.
                strDirection = astrWords(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
                strDirection = " " & strDirection
            End If
            ' The output is built only from the canonical name and a fixed keyword, so none of the
            ' caller's own text reaches the SQL. Example: "[userid]" gives "[UserID]", and
            ' "username desc" gives "[UserName] DESC".
            lstItems.Add("[" & strFound & "]" & strDirection)
        Next
        ' Keys keep the caller's order. "username desc, [userid]" returns "[UserName] DESC,
        ' [UserID]".
        Return Join(lstItems.ToArray(), ", ")
    End Function

#End Region

#End Region

End Class
