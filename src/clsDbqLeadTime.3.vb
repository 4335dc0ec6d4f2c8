' Runs read-only SELECT queries over the three columns of qLeadTime and returns the rows as the
' typed dataset, table or row types clsDsqLeadTime, clsDtqLeadTime and clsDrqLeadTime. The dataset
' methods open and close their own connection from g_strConnectionString. The GetDataRow and
' GetDataTable methods run on a connection the caller passes in. Optional filters come as
' SqlParameter objects, and each parameter's name, minus its "@", is used as a column name in the
' WHERE clause. Optional sort text goes through CheckOrderBy before it is appended as ORDER BY.
' Every failure except a thread abort is rethrown as an ApplicationException that wraps the
' original exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqLeadTime

#Region " Query Methods "

#Region " GetDataSet "

    ''' <summary>
    ''' Returns every row of qLeadTime, unfiltered and in whatever order the server gives, inside a
    ''' new clsDsqLeadTime.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsqLeadTime

        Try

            Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                                   " FROM [qLeadTime]"

            ' Each call opens its own connection, so the method needs no connection from the
            ' caller and keeps none after it returns.
            Using scConn As SqlConnection = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scComm As SqlCommand = New SqlCommand(strSQL, scConn)
                    ' The command waits at most 30 seconds for the server before it fails, and
                    ' that failure is wrapped below.
                    scComm.CommandTimeout = 30
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scComm)
                        GetDataSet = New clsDsqLeadTime
                        ' Rows go into the dataset table named "qLeadTime". The adapter adds a
                        ' table by that name if the dataset does not already have one.
                        sdaAdapter.Fill(GetDataSet, "qLeadTime")
                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped, so callers still see a ThreadAbortException
            ' rather than an ApplicationException.
            Throw
        Catch ex As Exception
            ' Other errors, including connection and SQL failures, become an ApplicationException
            ' whose InnerException holds the original and whose message repeats its text.
            Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same query as GetDataSet(), with caller-supplied ORDER BY text appended after it passes
    ''' CheckOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsqLeadTime

        Try

            ' Validation runs before any SQL is built or any connection opened. A rejected
            ' clause's ApplicationException is caught below and wrapped in a second
            ' ApplicationException.
            CheckOrderBy(strOrderBy)

            ' Nothing, "" or all-whitespace sort text leaves ORDER BY out. "LeadTimeDescription
            ' DESC" gives "... FROM [qLeadTime] ORDER BY LeadTimeDescription DESC".
            Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                                   " FROM [qLeadTime]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scConn As SqlConnection = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scComm As SqlCommand = New SqlCommand(strSQL, scConn)
                    scComm.CommandTimeout = 30
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scComm)
                        GetDataSetSort = New clsDsqLeadTime
                        sdaAdapter.Fill(GetDataSetSort, "qLeadTime")
                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filters by exact match on one column per parameter, joined with AND. With no parameters
    ''' there is no WHERE clause, and every row comes back.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsqLeadTime

        Try

            Dim scParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                     " FROM [qLeadTime]"

            For Each scParameter In aspParams
                ' The "@" prefix is required because the same name is used both as the SQL
                ' placeholder and, without the "@", as the column name.
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
                ' Trim("@") strips "@" from both ends. A parameter named "@LeadTimeIsActive"
                ' yields "[LeadTimeIsActive] = @LeadTimeIsActive". A parameter whose value is
                ' DBNull.Value still yields "=", which under SQL Server's default ANSI_NULLS
                ' matches no row.
                lstWhere.Add("[" & scParameter.ParameterName.Trim("@") & "] = " & scParameter.ParameterName)
            Next

            If (lstWhere.Count > 0) Then
                ' Two parameters, "@LeadTimeID" and "@LeadTimeIsActive", give " WHERE [LeadTimeID]
                ' = @LeadTimeID AND [LeadTimeIsActive] = @LeadTimeIsActive".
                strSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConn As SqlConnection = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scComm As SqlCommand = New SqlCommand(strSQL, scConn)
                    scComm.CommandTimeout = 30
                    ' The caller's SqlParameter objects themselves are bound to the command, so
                    ' their values and types reach the server as parameters, not as SQL text.
                    scComm.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scComm)
                        GetDataSet = New clsDsqLeadTime
                        sdaAdapter.Fill(GetDataSet, "qLeadTime")
                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds the same equality filter as GetDataSet(params), then appends the validated sort text
    ''' after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsqLeadTime

        Try

            Dim scParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                     " FROM [qLeadTime]"

            For Each scParameter In aspParams
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
                lstWhere.Add("[" & scParameter.ParameterName.Trim("@") & "] = " & scParameter.ParameterName)
            Next

            If (lstWhere.Count > 0) Then
                strSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' ORDER BY must follow WHERE in the SQL text. Validation still happens before the
            ' connection is opened, so bad sort text never reaches the server.
            CheckOrderBy(strOrderBy)
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " & strOrderBy

            Using scConn As SqlConnection = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scComm As SqlCommand = New SqlCommand(strSQL, scConn)
                    scComm.CommandTimeout = 30
                    scComm.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scComm)
                        GetDataSetSort = New clsDsqLeadTime
                        sdaAdapter.Fill(GetDataSetSort, "qLeadTime")
                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Like GetDataSet(params), but a parameter whose value is a String is compared with LIKE.
    ''' Wildcards such as % must therefore already be in the value; the method adds none.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsqLeadTime

        Try

            Dim scParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                     " FROM [qLeadTime]"

            For Each scParameter In aspParams
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
                ' Only the runtime type of Value decides the operator. A String "Std%" gives
                ' "[LeadTimeDescription] LIKE @LeadTimeDescription", while a Boolean or Long gives
                ' "=". A String with no wildcard characters matches much as "=" would.
                If TypeOf scParameter.Value Is String Then
                    lstWhere.Add("[" & scParameter.ParameterName.Trim("@") & "] LIKE " & scParameter.ParameterName)
                Else
                    lstWhere.Add("[" & scParameter.ParameterName.Trim("@") & "] = " & scParameter.ParameterName)
                End If
            Next

            If (lstWhere.Count > 0) Then
                strSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConn As SqlConnection = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scComm As SqlCommand = New SqlCommand(strSQL, scConn)
                    scComm.CommandTimeout = 30
                    scComm.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scComm)
                        GetDataSetLike = New clsDsqLeadTime
                        sdaAdapter.Fill(GetDataSetLike, "qLeadTime")
                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equals filter of GetDataSetLike with the validated ORDER BY of the Sort
    ''' methods, in that order.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsqLeadTime

        Try

            Dim scParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                     " FROM [qLeadTime]"

            For Each scParameter In aspParams
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
                If TypeOf scParameter.Value Is String Then
                    lstWhere.Add("[" & scParameter.ParameterName.Trim("@") & "] LIKE " & scParameter.ParameterName)
                Else
                    lstWhere.Add("[" & scParameter.ParameterName.Trim("@") & "] = " & scParameter.ParameterName)
                End If
            Next

            If (lstWhere.Count > 0) Then
                strSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Sort text is checked only after the filter loop, so a parameter missing "@" is
            ' reported before a bad ORDER BY.
            CheckOrderBy(strOrderBy)
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " & strOrderBy

            Using scConn As SqlConnection = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scComm As SqlCommand = New SqlCommand(strSQL, scConn)
                    scComm.CommandTimeout = 30
                    scComm.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scComm)
                        GetDataSetLikeSort = New clsDsqLeadTime
                        sdaAdapter.Fill(GetDataSetLikeSort, "qLeadTime")
                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " GetDataSet - Primary Key "

    ''' <summary>
    ''' Fetches by LeadTimeID. The result is a dataset whose qLeadTime table is empty when no row
    ''' has that ID.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngLeadTimeID As Long) As clsDsqLeadTime

        Try

            Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                                   " FROM [qLeadTime]" & _
                                   " WHERE [LeadTimeID] = @LeadTimeID"

            Using scConn As SqlConnection = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scComm As SqlCommand = New SqlCommand(strSQL, scConn)
                    scComm.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, so @LeadTimeID is
                    ' sent as bigint.
                    scComm.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scComm)
                        GetDataSet = New clsDsqLeadTime
                        sdaAdapter.Fill(GetDataSet, "qLeadTime")
                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngLeadTimeID As Long) As clsDsqLeadTime

        Try

            CheckOrderBy(strOrderBy)

            Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                                   " FROM [qLeadTime]" & _
                                   " WHERE [LeadTimeID] = @LeadTimeID" & _
                                   If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scConn As SqlConnection = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scComm As SqlCommand = New SqlCommand(strSQL, scConn)
                    scComm.CommandTimeout = 30
                    scComm.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scComm)
                        GetDataSetSort = New clsDsqLeadTime
                        sdaAdapter.Fill(GetDataSetSort, "qLeadTime")
                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " GetRecord "

    ''' <summary>
    ''' Builds the same query and result as GetDataSet(Long). Only the method name in the error
    ''' message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngLeadTimeID As Long) As clsDsqLeadTime

        Try

            Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                                   " FROM [qLeadTime]" & _
                                   " WHERE [LeadTimeID] = @LeadTimeID"

            Using scConn As SqlConnection = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scComm As SqlCommand = New SqlCommand(strSQL, scConn)
                    scComm.CommandTimeout = 30
                    scComm.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scComm)
                        GetRecord = New clsDsqLeadTime
                        sdaAdapter.Fill(GetRecord, "qLeadTime")
                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetRecord: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same equality-filter behaviour as GetDataSet(params). No parameters returns all rows, and
    ''' nothing limits the result to one record.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsqLeadTime

        Try

            Dim scParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                     " FROM [qLeadTime]"

            For Each scParameter In aspParams
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
                lstWhere.Add("[" & scParameter.ParameterName.Trim("@") & "] = " & scParameter.ParameterName)
            Next

            If (lstWhere.Count > 0) Then
                strSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConn As SqlConnection = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scComm As SqlCommand = New SqlCommand(strSQL, scConn)
                    scComm.CommandTimeout = 30
                    scComm.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scComm)
                        GetRecord = New clsDsqLeadTime
                        sdaAdapter.Fill(GetRecord, "qLeadTime")
                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetRecord: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same LIKE-for-strings filter as GetDataSetLike, returned as a dataset. Several rows can come
    ''' back when a pattern matches more than one.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsqLeadTime

        Try

            Dim scParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                     " FROM [qLeadTime]"

            For Each scParameter In aspParams
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
                If TypeOf scParameter.Value Is String Then
                    lstWhere.Add("[" & scParameter.ParameterName.Trim("@") & "] LIKE " & scParameter.ParameterName)
                Else
                    lstWhere.Add("[" & scParameter.ParameterName.Trim("@") & "] = " & scParameter.ParameterName)
                End If
            Next

            If (lstWhere.Count > 0) Then
                strSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConn As SqlConnection = New SqlConnection(g_strConnectionString)
                scConn.Open()
                Using scComm As SqlCommand = New SqlCommand(strSQL, scConn)
                    scComm.CommandTimeout = 30
                    scComm.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scComm)
                        GetRecordLike = New clsDsqLeadTime
                        sdaAdapter.Fill(GetRecordLike, "qLeadTime")
                    End Using
                End Using
                scConn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetRecord: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " GetDataRow "

    ''' <summary>
    ''' Returns only the first row of an unfiltered qLeadTime query, run on the caller's connection.
    ''' With no ORDER BY, which row is first is up to the server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrqLeadTime

        ' Stays Nothing when the query finds no rows, so callers must test for Nothing before
        ' using the result.
        GetDataRow = Nothing

        Try

            Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                                   " FROM [qLeadTime]"

            ' The caller owns scConnection. It is neither opened nor closed here, and nothing
            ' disposes it.
            Using scComm As SqlCommand = New SqlCommand(strSQL, scConnection)
                scComm.CommandTimeout = 30
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scComm)
                    Using dt As New clsDtqLeadTime
                        ' Fill opens a closed connection for the query and closes it again. An
                        ' already open connection is left open, which lets callers share one
                        ' connection across several calls.
                        sdaAdapter.Fill(dt)
                        If (dt.Rows.Count > 0) Then
                            ' Only row 0 is kept and any other matched rows are dropped. The row
                            ' still refers to dt even after dt is disposed at End Using.
                            GetDataRow = dt.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataRow: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' First row matching all parameters by equality, built with the same WHERE rule as
    ''' GetDataSet(params), on the caller's connection. It returns Nothing when none match.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrqLeadTime

        GetDataRow = Nothing

        Try

            Dim scParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                     " FROM [qLeadTime]"

            For Each scParameter In aspParams
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
                lstWhere.Add("[" & scParameter.ParameterName.Trim("@") & "] = " & scParameter.ParameterName)
            Next

            If (lstWhere.Count > 0) Then
                strSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scComm As SqlCommand = New SqlCommand(strSQL, scConnection)
                scComm.CommandTimeout = 30
                scComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scComm)
                    Using dt As New clsDtqLeadTime
                        sdaAdapter.Fill(dt)
                        If (dt.Rows.Count > 0) Then
                            ' With several matches, the row returned is the first one the server
                            ' sends, since the query has no ORDER BY.
                            GetDataRow = dt.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataRow: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' First row matching the LIKE-or-equals filter, run on the caller's connection. A broad
    ''' pattern such as "%" can match many rows, but only one comes back.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrqLeadTime

        GetDataRowLike = Nothing

        Try

            Dim scParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                     " FROM [qLeadTime]"

            For Each scParameter In aspParams
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
                ' String values use LIKE and all other values use "=". This is the same rule as
                ' GetDataSetLike, so results differ from GetDataRow only for String parameters.
                If TypeOf scParameter.Value Is String Then
                    lstWhere.Add("[" & scParameter.ParameterName.Trim("@") & "] LIKE " & scParameter.ParameterName)
                Else
                    lstWhere.Add("[" & scParameter.ParameterName.Trim("@") & "] = " & scParameter.ParameterName)
                End If
            Next

            If (lstWhere.Count > 0) Then
                strSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scComm As SqlCommand = New SqlCommand(strSQL, scConnection)
                scComm.CommandTimeout = 30
                scComm.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scComm)
                    Using dt As New clsDtqLeadTime
                        sdaAdapter.Fill(dt)
                        If (dt.Rows.Count > 0) Then
                            GetDataRowLike = dt.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataRow: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " GetDataRow - Primary Key "

    ''' <summary>
    ''' Key lookup on the caller's connection. It returns the row for lngLeadTimeID, or Nothing when
    ''' no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngLeadTimeID As Long) As clsDbqLeadTime.clsDrqLeadTime

        GetDataRow = Nothing

        Try

            Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                                   " FROM [qLeadTime]" & _
                                   " WHERE [LeadTimeID] = @LeadTimeID"

            Using scComm As SqlCommand = New SqlCommand(strSQL, scConnection)
                scComm.CommandTimeout = 30
                ' The Long argument is sent as a bigint parameter, so the ID is bound as data, not
                ' spliced into the SQL text.
                scComm.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scComm)
                    Using dt As New clsDtqLeadTime
                        sdaAdapter.Fill(dt)
                        If (dt.Rows.Count > 0) Then
                            GetDataRow = dt.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataRow: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " GetDataTable "

    ''' <summary>
    ''' Returns all rows of qLeadTime as a clsDtqLeadTime, run on the caller's connection. Fill
    ''' leaves that connection open or closed as it found it.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtqLeadTime

        Try

            Dim strSQL As String = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                                   " FROM [qLeadTime]"

            Using scComm As SqlCommand = New SqlCommand(strSQL, scConnection)
                scComm.CommandTimeout = 30
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scComm)
                    GetDataTable = New clsDtqLeadTime
                    ' The table is returned undisposed and is owned by the caller. An empty table,
                    ' not Nothing, means no rows.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataTable: Error retrieving data from table ""qLeadTime"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#End Region

    ''' <summary>
    ''' Rejects any ORDER BY text containing a character other than a letter, digit, space, comma,
    ''' period, underscore or square bracket, and any comma-separated item that is not one column
    ''' name optionally followed by ASC or DESC. For example, "[LeadTimeDescription] DESC, LeadTimeID"
    ''' passes, while "LeadTimeID-1" and "LeadTimeID DESC DROP" throw. Char.IsLetterOrDigit accepts
    ''' any Unicode letter or digit, not only ASCII ones. Nothing and an empty string both return
    ''' without an exception, and the callers then leave out ORDER BY.
    ''' </summary>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)

        ' Nothing returns at once. The callers then test IsNullOrWhiteSpace and leave out ORDER
        ' BY.
        If strOrderBy Is Nothing Then Exit Sub

        For Each chrChar As Char In strOrderBy
            ' The character test runs first, so "LeadTimeID;x" or "LeadTimeID--" throws before any
            ' pattern check. A space, comma, period, underscore or bracket passes this step.
            If Not (Char.IsLetterOrDigit(chrChar) OrElse " ,._[]".IndexOf(chrChar) >= 0) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next

        ' Each comma-separated item must be one column name, optionally followed by ASC or DESC.
        For Each strItem As String In strOrderBy.Split(","c)
            ' The condition tests the whole text, not each item. All-whitespace text therefore
            ' skips the pattern and returns, while "LeadTimeID," splits into "LeadTimeID" and "",
            ' and the empty item fails the pattern and throws. Dotted names such as "q.LeadTimeID
            ' ASC" pass.
            If strOrderBy.Trim().Length > 0 AndAlso Not Regex.IsMatch(strItem, "^\s*(\[[^\[\]]+\]|\w+)(\.(\[[^\[\]]+\]|\w+))*(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next

    End Sub

End Class
