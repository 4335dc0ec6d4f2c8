Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxErrorLogging

#Region " Methods "

    '''
    ''' Fills and returns a strongly typed DataTable based on a foreign key.
    ''' 
    ''' <param name="strOrderBy">ORDER BY statement</param>
    ''' <param name="lngLogId">Fill by value for LogId</param>
    Friend Shared Function GetDataTableSort(strOrderBy As String, lngLogId As Long) As clsDtxErrorLogging

        Dim tblData As clsDtxErrorLogging

        ' The ThreadAbortException handler must stay ahead of the general Exception handler. VB
        ' picks the first Catch that matches, so swapping them would wrap the abort in an
        ' ApplicationException. The same order is kept in every method below.
        Try
            ' strOrderBy is appended as written after the WHERE clause, for example "[LogDate]
            ' DESC". An empty string or Nothing leaves out ORDER BY.
            Dim strSQL As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging] WHERE [LogId] = @LogId" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Thirty seconds per command. A timeout raises a SqlException, which is
                    ' wrapped like any other failure.
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers SqlDbType.BigInt from the Long.
                    scCommand.Parameters.AddWithValue("@LogId", lngLogId)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Create and fill the table
                        tblData = New clsDtxErrorLogging
                        ' With no matching row the table comes back empty, never Nothing.
                        sdaAdapter.Fill(tblData)
                    End Using
                End Using
                ' Close runs only on success; on failure, End Using still closes the connection
                ' when it disposes it.
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Do nothing. Thread.Abort is normally called by Crystal Reports in background 
            ' threads when the "Close" button is clicked on the Print Preview window.
            Throw
        Catch ex As Exception
            ' Being thrown as a new exception to preserve the the stack trace.
            Throw New ApplicationException("clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try

        ' tblData is assigned on every path that reaches this line, because any failure before
        ' Fill leaves through a Throw.
        Return tblData
    End Function

    '''
    ''' Returns a strongly typed DataSet.
    ''' 
    ''' <remarks>
    ''' Table "xErrorLogging" does not have a primary key.
    ''' </remarks>
    Friend Shared Function GetDataSet() As clsDsxErrorLogging

        Dim dsData As clsDsxErrorLogging

        Try
            ' There is no WHERE or ORDER BY, so every row is read, in whatever order the database
            ' returns them.
            Dim strSQL As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Create and fill the DataSet
                        dsData = New clsDsxErrorLogging
                        ' Fill puts the rows into the DataSet table named "xErrorLogging". If the
                        ' typed DataSet's table had another name, Fill would add a new untyped
                        ' table and leave the typed one empty.
                        sdaAdapter.Fill(dsData, "xErrorLogging")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Do nothing. Thread.Abort is normally called by Crystal Reports in background 
            ' threads when the "Close" button is clicked on the Print Preview window.
            Throw
        Catch ex As Exception
            ' Being thrown as a new exception to preserve the the stack trace.
            Throw New ApplicationException("clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

    '''
    ''' Returns a strongly typed DataSet.
    ''' 
    ''' <remarks>
    ''' Table "xErrorLogging" does not have a primary key.
    ''' </remarks>
    Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsxErrorLogging

        Dim dsData As clsDsxErrorLogging

        Try
            ' strOrderBy is appended as written, for example "[LogDate] DESC". An empty string or
            ' Nothing leaves out ORDER BY.
            Dim strSQL As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Create and fill the DataSet
                        dsData = New clsDsxErrorLogging
                        sdaAdapter.Fill(dsData, "xErrorLogging")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Do nothing. Thread.Abort is normally called by Crystal Reports in background 
            ' threads when the "Close" button is clicked on the Print Preview window.
            Throw
        Catch ex As Exception
            ' Being thrown as a new exception to preserve the the stack trace.
            Throw New ApplicationException("clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

    '''
    ''' Returns a strongly typed DataSet based on a SQL statement.
    ''' 
    ''' <param name="aspParams">
    ''' Parameters are treated as optional. If one or more parameters
    ''' are not supplied, then the DataRow value for the column 
    ''' corresponding to the parameter will be DBNull.Value.
    ''' </param>
    ''' <remarks>
    ''' Table "xErrorLogging" does not have a primary key.
    ''' </remarks>
    Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDsxErrorLogging

        Dim dsData As clsDsxErrorLogging

        Try
            Dim lstrSQL As New List(Of String)
            Dim strSQL As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            ' Each parameter both names a column and binds a value. "@LogUser" becomes "[LogUser]
            ' = @LogUser", so the name without its '@' must match a column of xErrorLogging. With
            ' no parameters the loop adds nothing, and every row in the table is returned.
            For Each spParam As SqlParameter In aspParams
                ' The name check runs before the connection is opened, so a bad name fails without
                ' a round trip. The ApplicationException thrown here is caught by the general
                ' Catch below and reaches the caller wrapped inside a second ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A parameter whose Value is DBNull.Value produces "= @Name". Under the default
                ' ANSI_NULLS setting that is never true, so the parameter excludes every row
                ' rather than matching NULLs.
                lstrSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstrSQL.Count > 0 Then
                ' Conditions are joined with AND, so every condition must hold for a row to be
                ' returned. Two parameters give "WHERE [LogUser] = @LogUser AND [LogId] = @LogId".
                strSQL &= " WHERE " & Join(lstrSQL.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' A SqlParameter can belong to only one SqlParameterCollection. The instances
                    ' passed in stay attached to this command and can't be handed unchanged to
                    ' another command.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Create and fill the DataSet
                        dsData = New clsDsxErrorLogging
                        sdaAdapter.Fill(dsData, "xErrorLogging")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Do nothing. Thread.Abort is normally called by Crystal Reports in background 
            ' threads when the "Close" button is clicked on the Print Preview window.
            Throw
        Catch ex As Exception
            ' Being thrown as a new exception to preserve the the stack trace.
            Throw New ApplicationException("clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

    '''
    ''' Returns a strongly typed DataSet based on a SQL statement.
    ''' 
    ''' <param name="strOrderBy">ORDER BY statement</param>
    ''' <param name="aspParams">
    ''' Parameters are treated as optional. If one or more parameters
    ''' are not supplied, then the DataRow value for the column 
    ''' corresponding to the parameter will be DBNull.Value.
    ''' </param>
    ''' <remarks>
    ''' Table "xErrorLogging" does not have a primary key.
    ''' </remarks>
    Friend Shared Function GetDataSetSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsxErrorLogging

        Dim dsData As clsDsxErrorLogging

        Try
            Dim lstrSQL As New List(Of String)
            ' This uses the same column-from-parameter-name filter as GetDataSet. ORDER BY is
            ' added only after the WHERE clause is complete.
            Dim strSQL As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstrSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrSQL.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE in SQL, so it is appended after the filter. strOrderBy is
            ' inserted exactly as written, for example "[LogDate] DESC". An empty string or
            ' Nothing leaves out ORDER BY.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Create and fill the DataSet
                        dsData = New clsDsxErrorLogging
                        sdaAdapter.Fill(dsData, "xErrorLogging")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Do nothing. Thread.Abort is normally called by Crystal Reports in background 
            ' threads when the "Close" button is clicked on the Print Preview window.
            Throw
        Catch ex As Exception
            ' Being thrown as a new exception to preserve the the stack trace.
            Throw New ApplicationException("clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

    '''
    ''' Returns a strongly typed DataSet based on a SQL statement
    ''' with wildcard comparison.
    ''' 
    ''' <param name="aspParams">
    ''' Parameters are treated as optional. If one or more parameters
    ''' are not supplied, then the DataRow value for the column 
    ''' corresponding to the parameter will be DBNull.Value.
    ''' </param>
    ''' <remarks>
    ''' Table "xErrorLogging" does not have a primary key.
    ''' String columns use "LIKE" and all other columns use "=" in the WHERE clause.
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlParameter) As clsDsxErrorLogging

        Dim dsData As clsDsxErrorLogging

        Try
            Dim lstrSQL As New List(Of String)
            ' This has the same rules as GetDataSet, except that string values are compared with
            ' LIKE.
            Dim strSQL As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' LIKE or "=" is chosen from the runtime type of Value, not from the parameter's
                ' SqlDbType. The caller supplies any wildcards: "adm%" matches values starting
                ' with "adm", while a string without '%' or '_' behaves much like equality. DBNull
                ' and all non-string values use "=".
                If TypeOf spParam.Value Is String Then
                    lstrSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrSQL.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Create and fill the DataSet
                        dsData = New clsDsxErrorLogging
                        sdaAdapter.Fill(dsData, "xErrorLogging")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Do nothing. Thread.Abort is normally called by Crystal Reports in background 
            ' threads when the "Close" button is clicked on the Print Preview window.
            Throw
        Catch ex As Exception
            ' Being thrown as a new exception to preserve the the stack trace.
            Throw New ApplicationException("clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

    '''
    ''' Returns a strongly typed DataSet based on a SQL statement
    ''' with wildcard comparison.
    ''' 
    ''' <param name="strOrderBy">ORDER BY statement</param>
    ''' <param name="aspParams">
    ''' Parameters are treated as optional. If one or more parameters
    ''' are not supplied, then the DataRow value for the column 
    ''' corresponding to the parameter will be DBNull.Value.
    ''' </param>
    ''' <remarks>
    ''' Table "xErrorLogging" does not have a primary key.
    ''' String columns use "LIKE" and all other columns use "=" in the WHERE clause.
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsxErrorLogging

        Dim dsData As clsDsxErrorLogging

        Try
            Dim lstrSQL As New List(Of String)
            ' This is the LIKE filter of GetDataSetLike, followed by the caller's ORDER BY text.
            Dim strSQL As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstrSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrSQL.ToArray, " AND ")
            End If
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Create and fill the DataSet
                        dsData = New clsDsxErrorLogging
                        sdaAdapter.Fill(dsData, "xErrorLogging")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Do nothing. Thread.Abort is normally called by Crystal Reports in background 
            ' threads when the "Close" button is clicked on the Print Preview window.
            Throw
        Catch ex As Exception
            ' Being thrown as a new exception to preserve the the stack trace.
            Throw New ApplicationException("clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

    '''
    ''' Fills and returns a strongly typed DataSet based on a foreign key.
    ''' 
    ''' <param name="lngLogId">Fill by value for LogId</param>
    Friend Shared Function GetDataSet(ByVal lngLogId As Long) As clsDsxErrorLogging

        Dim dsData As clsDsxErrorLogging

        Try
            ' This is the same query as GetRecord(Long). It returns every row whose LogId matches,
            ' possibly none.
            Dim strSQL As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging] WHERE [LogId] = @LogId"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@LogId", lngLogId)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Create and fill the DataSet
                        dsData = New clsDsxErrorLogging
                        sdaAdapter.Fill(dsData, "xErrorLogging")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Do nothing. Thread.Abort is normally called by Crystal Reports in background 
            ' threads when the "Close" button is clicked on the Print Preview window.
            Throw
        Catch ex As Exception
            ' Being thrown as a new exception to preserve the the stack trace.
            Throw New ApplicationException("clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

    '''
    ''' Fills and returns a strongly typed DataSet based on a foreign key.
    ''' 
    ''' <param name="strOrderBy">ORDER BY statement</param>
    ''' <param name="lngLogId">Fill by value for LogId</param>
    Friend Shared Function GetDataSetSort(strOrderBy As String, lngLogId As Long) As clsDsxErrorLogging

        Dim dsData As clsDsxErrorLogging

        Try
            ' strOrderBy is appended after the LogId filter exactly as written. An empty value
            ' leaves out ORDER BY.
            Dim strSQL As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging] WHERE [LogId] = @LogId" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@LogId", lngLogId)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Create and fill the DataSet
                        dsData = New clsDsxErrorLogging
                        sdaAdapter.Fill(dsData, "xErrorLogging")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Do nothing. Thread.Abort is normally called by Crystal Reports in background 
            ' threads when the "Close" button is clicked on the Print Preview window.
            Throw
        Catch ex As Exception
            ' Being thrown as a new exception to preserve the the stack trace.
            Throw New ApplicationException("clsDbxErrorLogging.GetDataSet: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

    '''
    ''' Returns a strongly typed DataSet for a single record
    ''' based on the primary key.
    ''' 
    ''' <param name="lngLogId">Get by value for LogId</param>
    Friend Shared Function GetRecord(ByVal lngLogId As Long) As clsDsxErrorLogging

        Dim dsData As clsDsxErrorLogging

        Try
            ' Nothing here makes LogId unique, so this can return zero or several rows. Callers
            ' should check the row count rather than assume exactly one.
            Dim strSQL As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging] WHERE [LogId] = @LogId"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@LogId", lngLogId)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Create and fill the DataSet
                        dsData = New clsDsxErrorLogging
                        sdaAdapter.Fill(dsData, "xErrorLogging")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Do nothing. Thread.Abort is normally called by Crystal Reports in background 
            ' threads when the "Close" button is clicked on the Print Preview window.
            Throw
        Catch ex As Exception
            ' Being thrown as a new exception to preserve the the stack trace.
            Throw New ApplicationException("clsDbxErrorLogging.GetRecord: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

    '''
    ''' Returns a strongly typed DataSet based on a SQL statement
    ''' which should return a single record.
    ''' 
    ''' <param name="aspParams">
    ''' Parameters are treated as optional. If one or more parameters
    ''' are not supplied, then the DataRow value for the column 
    ''' corresponding to the parameter will be DBNull.Value.
    ''' </param>
    ''' <remarks>
    ''' Table "xErrorLogging" does not have a primary key.
    ''' </remarks>
    Friend Shared Function GetRecord(ParamArray aspParams() As SqlParameter) As clsDsxErrorLogging

        Dim dsData As clsDsxErrorLogging

        Try
            Dim lstrSQL As New List(Of String)
            ' Only the parameters limit the result to a single record; no single-row rule is
            ' enforced, and all matching rows are returned.
            Dim strSQL As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstrSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrSQL.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Create and fill the DataSet
                        dsData = New clsDsxErrorLogging
                        sdaAdapter.Fill(dsData, "xErrorLogging")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Do nothing. Thread.Abort is normally called by Crystal Reports in background 
            ' threads when the "Close" button is clicked on the Print Preview window.
            Throw
        Catch ex As Exception
            ' Being thrown as a new exception to preserve the the stack trace.
            Throw New ApplicationException("clsDbxErrorLogging.GetRecord: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

    '''
    ''' Returns a strongly typed DataSet based on a SQL statement
    ''' which should return a single record, using wildcard comparison.
    ''' 
    ''' <param name="aspParams">
    ''' Parameters are treated as optional. If one or more parameters
    ''' are not supplied, then the DataRow value for the column 
    ''' corresponding to the parameter will be DBNull.Value.
    ''' </param>
    ''' <remarks>
    ''' Table "xErrorLogging" does not have a primary key.
    ''' String columns use "LIKE" and all other columns use "=" in the WHERE clause.
    ''' </remarks>
    Friend Shared Function GetRecordLike(ParamArray aspParams() As SqlParameter) As clsDsxErrorLogging

        Dim dsData As clsDsxErrorLogging

        Try
            Dim lstrSQL As New List(Of String)
            ' A wildcard pattern can easily match many rows. All of them end up in the DataSet,
            ' not just one.
            Dim strSQL As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstrSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrSQL.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Create and fill the DataSet
                        dsData = New clsDsxErrorLogging
                        sdaAdapter.Fill(dsData, "xErrorLogging")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Do nothing. Thread.Abort is normally called by Crystal Reports in background 
            ' threads when the "Close" button is clicked on the Print Preview window.
            Throw
        Catch ex As Exception
            ' Being thrown as a new exception to preserve the the stack trace.
            Throw New ApplicationException("clsDbxErrorLogging.GetRecord: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

    ''' 
    ''' Fills and returns a strongly typed DataRow. Returns Nothing if no row is found.
    ''' 
    ''' <param name="scConnection">Must be valid and open.</param>
    ''' <remarks>
    ''' Table "xErrorLogging" does not have a primary key.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrxErrorLogging

        Dim drData As clsDrxErrorLogging = Nothing

        Try
            ' The caller owns scConnection; it is never closed or disposed here. Fill opens a
            ' closed connection and closes it again afterwards, and leaves an already open
            ' connection open.
            Dim strSQL As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using tblData As New clsDtxErrorLogging
                        ' Every row the query returns is read into memory, even though only the
                        ' first is kept.
                        sdaAdapter.Fill(tblData)
                        ' Only the first row is returned and any other matches are dropped.
                        ' Without ORDER BY, the database decides which row comes first.
                        If tblData.Rows.Count > 0 Then
                            ' The cast succeeds only if clsDtxErrorLogging creates rows of type
                            ' clsDrxErrorLogging. An InvalidCastException would be wrapped like
                            ' any other failure. Disposing tblData does not clear its rows, so the
                            ' returned row stays readable.
                            drData = CType(tblData.Rows(0), clsDrxErrorLogging)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Do nothing. Thread.Abort is normally called by Crystal Reports in background 
            ' threads when the "Close" button is clicked on the Print Preview window.
            Throw
        Catch ex As Exception
            ' Being thrown as a new exception to preserve the the stack trace.
            Throw New ApplicationException("clsDbxErrorLogging.GetDataRow: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try

        Return drData
    End Function

    ''' 
    ''' Fills and returns a strongly typed DataRow based on a SQL statement. Returns
    ''' Nothing if no row is found.
    ''' 
    ''' <param name="scConnection">Must be valid and open.</param>
    ''' <param name="aspParams">
    ''' Parameters are treated as optional. If one or more parameters
    ''' are not supplied, then the DataRow value for the column 
    ''' corresponding to the parameter will be DBNull.Value.
    ''' </param>
    ''' <remarks>
    ''' Table "xErrorLogging" does not have a primary key.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDrxErrorLogging

        Dim drData As clsDrxErrorLogging = Nothing

        Try
            Dim lstrSQL As New List(Of String)
            Dim strSQL As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            ' These are the same filter rules as GetDataSet. Only the first matching row is
            ' returned.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstrSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrSQL.ToArray, " AND ")
            End If

            ' The command runs on the caller's connection, so its state is left as Fill finds or
            ' restores it.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using tblData As New clsDtxErrorLogging
                        sdaAdapter.Fill(tblData)
                        If tblData.Rows.Count > 0 Then
                            drData = CType(tblData.Rows(0), clsDrxErrorLogging)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Do nothing. Thread.Abort is normally called by Crystal Reports in background 
            ' threads when the "Close" button is clicked on the Print Preview window.
            Throw
        Catch ex As Exception
            ' Being thrown as a new exception to preserve the the stack trace.
            Throw New ApplicationException("clsDbxErrorLogging.GetDataRow: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try

        Return drData
    End Function

    ''' 
    ''' Fills and returns a strongly typed DataRow based on a SQL statement
    ''' with wildcard comparison. Returns Nothing if no row is found.
    ''' 
    ''' <param name="scConnection">Must be valid and open.</param>
    ''' <param name="aspParams">
    ''' Parameters are treated as optional. If one or more parameters
    ''' are not supplied, then the DataRow value for the column 
    ''' corresponding to the parameter will be DBNull.Value.
    ''' </param>
    ''' <remarks>
    ''' Table "xErrorLogging" does not have a primary key.
    ''' String columns use "LIKE" and all other columns use "=" in the WHERE clause.
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDrxErrorLogging

        Dim drData As clsDrxErrorLogging = Nothing

        Try
            Dim lstrSQL As New List(Of String)
            Dim strSQL As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
            ' String values use LIKE and others use "="; the caller supplies the wildcards.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstrSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrSQL.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using tblData As New clsDtxErrorLogging
                        sdaAdapter.Fill(tblData)
                        ' A pattern can match many rows, and only the first is returned. With no
                        ' ORDER BY, which row that is is not fixed.
                        If tblData.Rows.Count > 0 Then
                            drData = CType(tblData.Rows(0), clsDrxErrorLogging)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Do nothing. Thread.Abort is normally called by Crystal Reports in background 
            ' threads when the "Close" button is clicked on the Print Preview window.
            Throw
        Catch ex As Exception
            ' Being thrown as a new exception to preserve the the stack trace.
            Throw New ApplicationException("clsDbxErrorLogging.GetDataRow: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try

        Return drData
    End Function

    ''' 
    ''' Fills and returns a strongly typed DataRow based on a foreign key. Returns
    ''' Nothing if no row is found.
    ''' 
    ''' <param name="scConnection">Must be valid and open.</param>
    ''' <param name="lngLogId">Fill by value for LogId</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngLogId As Long) As clsDrxErrorLogging

        Dim drData As clsDrxErrorLogging = Nothing

        Try
            ' LogId is not enforced as unique here. If several rows share it, only the first one
            ' read is returned.
            Dim strSQL As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging] WHERE [LogId] = @LogId"
            ' The caller's connection is used and left open or closed as Fill leaves it. It is not
            ' disposed.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@LogId", lngLogId)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using tblData As New clsDtxErrorLogging
                        sdaAdapter.Fill(tblData)
                        If tblData.Rows.Count > 0 Then
                            drData = CType(tblData.Rows(0), clsDrxErrorLogging)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Do nothing. Thread.Abort is normally called by Crystal Reports in background 
            ' threads when the "Close" button is clicked on the Print Preview window.
            Throw
        Catch ex As Exception
            ' Being thrown as a new exception to preserve the the stack trace.
            Throw New ApplicationException("clsDbxErrorLogging.GetDataRow: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try

        Return drData
    End Function

#End Region

End Class
