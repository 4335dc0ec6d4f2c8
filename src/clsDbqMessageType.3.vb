' Reads the qMessageType table, with its MessageTypeID and Name columns, into typed DataSet,
' DataTable or single DataRow objects. Every method builds a SELECT text and may add a WHERE
' clause built from the names of caller-supplied SqlParameters and an ORDER BY clause checked by
' SafeOrderBy. It then runs the text through a SqlDataAdapter. GetRecord and GetRecordLike open
' their own connection from g_strConnectionString, while every other method uses the connection
' the caller passes in. The Like variants compare string-valued parameters with LIKE instead of =.
' Any failure other than a thread abort is rethrown as an ApplicationException whose message names
' the class and the table.
Option Explicit On 

Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Partial Friend NotInheritable Class clsDbqMessageType


#Region "SELECT Methods ============================================================"

    ''' <summary>
    ''' Opens its own connection from g_strConnectionString, so the caller needs none. It returns a
    ''' new clsDsqMessageType whose "qMessageType" table holds every row matching all the given
    ''' parameters, or all rows when none are given.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsqMessageType

        Dim rtn As clsDsqMessageType = Nothing

        Try

            ' Each parameter becomes one equality condition that uses its own name, without the
            ' '@', as the column name, and the conditions are joined with AND.
            Dim astrWHERE As New List(Of String)
            Dim strSELECT As String = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"

            For Each spParam As SqlParameter In aspParams
                ' The name must start with '@' because it serves both as the source of the column
                ' name and as the placeholder bound by AddRange. A name such as "Name" throws
                ' here, before any connection is opened.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends, so @MessageTypeID gives "[MessageTypeID] =
                ' @MessageTypeID". Only the name enters the SQL text; the value travels as a bound
                ' parameter.
                astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the WHERE clause is left out and the whole table is read. With
            ' @MessageTypeID and @Name it becomes " WHERE [MessageTypeID] = @MessageTypeID AND
            ' [Name] = @Name".
            If astrWHERE.Count > 0 Then strSELECT &= " WHERE " & Join(astrWHERE.ToArray, " AND ")

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSELECT, scConnection)
                    ' Limits the query to 30 seconds, after which the command raises a timeout
                    ' error that the handler below wraps.
                    scCommand.CommandTimeout = 30
                    ' Attaches the caller's own parameter objects to this command. A SqlParameter
                    ' can belong to only one command's collection at a time, so instances still
                    ' held by another command cause an exception here.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Any failure after this line is rethrown, so a partly filled DataSet
                        ' never reaches the caller.
                        rtn = New clsDsqMessageType()
                        ' Rows go into the DataSet table named "qMessageType", which the adapter
                        ' creates if the set lacks it.
                        sdaAdapter.Fill(rtn, "qMessageType")
                    End Using
                End Using
                ' End Using also disposes the connection, which closes it on an exception path
                ' where this line is skipped.
                scConnection.Close()
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so that they are not turned into the
            ' ApplicationException built for every other error below.
            Throw
        Catch exc As Exception
            ' Keeps the original error as InnerException and copies its message into the text, so
            ' callers can catch a single exception type.
            Throw New ApplicationException("clsDbqMessageType.GetRecord: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

        Return rtn

    End Function

    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsqMessageType

        Dim rtn As clsDsqMessageType = Nothing

        Try

            Dim astrWHERE As New List(Of String)
            Dim strSELECT As String = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice follows the runtime type of Value. An Integer ID or DBNull.Value
                ' still gets '=', while a String gets LIKE, where characters such as % and _ act
                ' as patterns.
                If TypeOf (spParam.Value) Is String Then
                    astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWHERE.Count > 0 Then strSELECT &= " WHERE " & Join(astrWHERE.ToArray, " AND ")

            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Opens a connection separate from any the caller holds, built from the shared
                ' connection string.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSELECT, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        rtn = New clsDsqMessageType()
                        sdaAdapter.Fill(rtn, "qMessageType")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqMessageType.GetRecord: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

        Return rtn

    End Function


    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty, and without
    ''' ORDER BY the server decides which row comes first. The adapter opens the caller's connection
    ''' if it is closed and closes it again afterwards, but it leaves an already open connection
    ''' open.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrqMessageType

        Dim rtn As clsDrqMessageType = Nothing

        Try
            Dim strSelect As String = _
                "SELECT [MessageTypeID], [Name] FROM [qMessageType]"

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Fills a temporary typed table, and the cast below relies on that table
                    ' creating its rows as clsDrqMessageType.
                    Using dtResults As New clsDtqMessageType()
                        sdaAdapter.Fill(dtResults)
                        ' Keeps only row 0 and drops any further matches; an empty result leaves
                        ' rtn as Nothing.
                        If dtResults.Rows.Count > 0 Then rtn = CType(dtResults.Rows(0), clsDrqMessageType)
                    End Using
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataRow: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

        Return rtn

    End Function


    ''' <summary>
    ''' Returns the first row that matches all parameters by equality, with the WHERE clause built
    ''' as in GetRecord, or Nothing when no row matches. With no parameters it behaves like the
    ''' overload above.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDrqMessageType

        Dim rtn As clsDrqMessageType = Nothing

        Try
            Dim astrWHERE As New List(Of String)
            Dim strSELECT As String = _
                "SELECT [MessageTypeID], [Name] FROM [qMessageType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWHERE.Count > 0 Then strSELECT &= " WHERE " & Join(astrWHERE.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                ' Binds the values for the placeholders written into the WHERE text above, so each
                ' placeholder lines up with the parameter of the same name.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtResults As New clsDtqMessageType()
                        sdaAdapter.Fill(dtResults)
                        ' As in every GetDataRow variant, a query that matches several rows still
                        ' yields just the first one.
                        If dtResults.Rows.Count > 0 Then rtn = CType(dtResults.Rows(0), clsDrqMessageType)
                    End Using
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataRow: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

        Return rtn

    End Function


    ''' <summary>
    ''' LIKE version of the filtered GetDataRow: string values act as patterns, other values are
    ''' compared with '=', and the first match or Nothing is returned.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDrqMessageType

        Dim rtn As clsDrqMessageType = Nothing

        Try
            Dim astrWHERE As New List(Of String)
            Dim strSELECT As String = _
                "SELECT [MessageTypeID], [Name] FROM [qMessageType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWHERE.Count > 0 Then strSELECT &= " WHERE " & Join(astrWHERE.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtResults As New clsDtqMessageType()
                        sdaAdapter.Fill(dtResults)
                        ' Because patterns often match many rows, the returned row is whichever of
                        ' them the server sends first.
                        If dtResults.Rows.Count > 0 Then rtn = CType(dtResults.Rows(0), clsDrqMessageType)
                    End Using
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataRow: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

        Return rtn

    End Function


    ''' <summary>
    ''' Looks up one row by MessageTypeID and returns the first match, or Nothing when the ID is
    ''' absent.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal intMessageTypeID As Integer) As clsDrqMessageType

        Dim rtn As clsDrqMessageType = Nothing

        Try
            Dim strSELECT As String = _
               "SELECT [MessageTypeID], [Name] FROM [qMessageType] WHERE [MessageTypeID] = @MessageTypeID"

            Using scCommand As New SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Integer argument.
                scCommand.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtResults As New clsDtqMessageType()
                        sdaAdapter.Fill(dtResults)
                        If dtResults.Rows.Count > 0 Then rtn = CType(dtResults.Rows(0), clsDrqMessageType)
                    End Using
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataRow: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

        Return rtn

    End Function


    ''' <summary>
    ''' Returns every row of qMessageType in a new typed table, with no filter and no defined order.
    ''' An empty source gives a table with zero rows, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtqMessageType

        Try
            Dim strSELECT As String = _
                "SELECT [MessageTypeID], [Name] FROM [qMessageType]"

            Using scCommand As New SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim rtn As New clsDtqMessageType()
                    sdaAdapter.Fill(rtn)
                    ' Returning from inside the Using blocks disposes the command and adapter
                    ' first; the filled table passes to the caller, who then owns it.
                    Return rtn
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataTable: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

    End Function


    ''' <summary>
    ''' Works like the unfiltered GetDataTable but sorts the rows. strOrderBy goes through
    ''' SafeOrderBy, which throws on anything other than the two column names with ASC or DESC, and
    ''' that error is wrapped like any other.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection) As clsDtqMessageType

        Try
            Dim strSELECT As String = _
                "SELECT [MessageTypeID], [Name] FROM [qMessageType] ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim rtn As New clsDtqMessageType()
                    sdaAdapter.Fill(rtn)
                    Return rtn
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataTable: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

    End Function


    ''' <summary>
    ''' Returns all rows that match every parameter by equality, or every row when no parameters are
    ''' passed.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDtqMessageType

        Try
            Dim astrWHERE As New List(Of String)
            Dim strSELECT As String = _
                "SELECT [MessageTypeID], [Name] FROM [qMessageType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWHERE.Count > 0 Then strSELECT &= " WHERE " & Join(astrWHERE.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim rtn As New clsDtqMessageType()
                    sdaAdapter.Fill(rtn)
                    Return rtn
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataTable: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

    End Function


    ''' <summary>
    ''' Builds the WHERE clause as in the filtered GetDataTable and then appends ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDtqMessageType

        Try
            Dim astrWHERE As New List(Of String)
            Dim strSELECT As String = _
                "SELECT [MessageTypeID], [Name] FROM [qMessageType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWHERE.Count > 0 Then strSELECT &= " WHERE " & Join(astrWHERE.ToArray, " AND ")
            ' ORDER BY must follow WHERE in the SQL text. For example, @Name with "MessageTypeID
            ' DESC" gives "... WHERE [Name] = @Name ORDER BY [MessageTypeID] DESC".
            strSELECT &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim rtn As New clsDtqMessageType()
                    sdaAdapter.Fill(rtn)
                    Return rtn
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataTable: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Returns every row matching all parameters, using LIKE for string values and '=' for all
    ''' others, or the whole table when none are given.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDtqMessageType

        Try
            Dim astrWHERE As New List(Of String)
            Dim strSELECT As String = _
                "SELECT [MessageTypeID], [Name] FROM [qMessageType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWHERE.Count > 0 Then strSELECT &= " WHERE " & Join(astrWHERE.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim rtn As New clsDtqMessageType()
                    sdaAdapter.Fill(rtn)
                    Return rtn
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataTable: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE filter of GetDataTableLike with the validated ORDER BY of
    ''' GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDtqMessageType

        Try
            Dim astrWHERE As New List(Of String)
            Dim strSELECT As String = _
                "SELECT [MessageTypeID], [Name] FROM [qMessageType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWHERE.Count > 0 Then strSELECT &= " WHERE " & Join(astrWHERE.ToArray, " AND ")
            ' Appended after the WHERE text, as SQL grammar requires.
            strSELECT &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim rtn As New clsDtqMessageType()
                    sdaAdapter.Fill(rtn)
                    Return rtn
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataTable: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Returns a table of the rows whose MessageTypeID equals the given value. Unlike GetDataRow,
    ''' it gives an empty table rather than Nothing when the ID is absent.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal intMessageTypeID As Integer) As clsDtqMessageType

        Try
            Dim strSELECT As String = _
               "SELECT [MessageTypeID], [Name] FROM [qMessageType] WHERE [MessageTypeID] = @MessageTypeID"

            Using scCommand As New SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim rtn As New clsDtqMessageType()
                    sdaAdapter.Fill(rtn)
                    Return rtn
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataTable: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

    End Function


    ''' <summary>
    ''' Applies the same ID filter as above with a sort added, and the ORDER BY text is still
    ''' validated and can still throw.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal intMessageTypeID As Integer) As clsDtqMessageType

        Try
            Dim strSELECT As String = _
                "SELECT [MessageTypeID], [Name] FROM [qMessageType] " & _
                "WHERE [MessageTypeID] = @MessageTypeID " & _
                "ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim rtn As New clsDtqMessageType()
                    sdaAdapter.Fill(rtn)
                    Return rtn
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataTable: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

    End Function


    ''' <summary>
    ''' Returns the whole table in a new clsDsqMessageType over the caller's connection, whereas
    ''' GetRecord opens its own.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsqMessageType

        Try
            Dim strSELECT As String = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"

            Using scCommand As New SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim rtn As New clsDsqMessageType()
                    sdaAdapter.Fill(rtn, "qMessageType")
                    Return rtn
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataSet: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

    End Function


    ''' <summary>
    ''' DataSet version of GetDataTableSort, placing the sorted rows in the set's "qMessageType"
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection) As clsDsqMessageType

        Try
            Dim strSELECT As String = "SELECT [MessageTypeID], [Name] FROM [qMessageType] ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim rtn As New clsDsqMessageType()
                    sdaAdapter.Fill(rtn, "qMessageType")
                    Return rtn
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataSet: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' DataSet version of the filtered GetDataTable. It matches GetRecord except that the caller
    ''' supplies the connection.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsqMessageType

        Try
            Dim astrWHERE As New List(Of String)
            Dim strSELECT As String = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWHERE.Count > 0 Then strSELECT &= " WHERE " & Join(astrWHERE.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSELECT, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim rtn As New clsDsqMessageType()
                    sdaAdapter.Fill(rtn, "qMessageType")
                    Return rtn
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqMessageType.GetDataSet: " & _
                                           "Error retrieving data from table ""qMessageType"": " & exc.Message, exc)
        End Try

    End Function

    ' Accepts only the table's columns, each optionally followed by ASC or DESC.
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String

        ' Rebuilds the clause from validated pieces instead of passing strOrderBy through, so only
        ' a bracketed known column name and ASC or DESC reach the SQL.
        Dim astrColumns As New List(Of String)

        ' Nothing is treated as an empty string, and splitting that on commas gives one empty part
        ' that fails the word count below. So a missing or empty argument throws instead of
        ' leaving "ORDER BY" with nothing after it.
        For Each strPart As String In If(strOrderBy, "").Split(","c)
            ' Removing empty entries tolerates extra blanks, so "Name   DESC" gives the two words
            ' Name and DESC.
            Dim astrWords() As String = strPart.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' Each comma-separated part must be a column alone or a column plus a direction. An
            ' empty part from a trailing comma ("Name,") or a third word ("Name DESC x") throws.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Surrounding brackets are stripped so that "[Name]" and "Name" are both accepted;
            ' they are added back when the part is rebuilt.
            Dim strColumn As String = astrWords(0).Trim("["c, "]"c)
            ' The column check ignores case but keeps the caller's spelling, so "name" is accepted
            ' and written as "[name]".
            If Not (String.Equals(strColumn, "MessageTypeID", StringComparison.OrdinalIgnoreCase) OrElse _
                    String.Equals(strColumn, "Name", StringComparison.OrdinalIgnoreCase)) Then
                Throw New ApplicationException("Invalid ORDER BY column: " & strColumn)
            End If

            Dim strDirection As String = ""
            If astrWords.Length = 2 Then
                ' Upper-casing before the check lets "desc" pass and be written as DESC.
                strDirection = astrWords(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
                    Throw New ApplicationException("Invalid ORDER BY direction: " & astrWords(1))
                End If
                strDirection = " " & strDirection
            End If

            ' For example, "name desc, [MessageTypeID]" yields "[name] DESC" and then
            ' "[MessageTypeID]" with no direction, which SQL Server sorts ascending.
            astrColumns.Add("[" & strColumn & "]" & strDirection)
        Next

        ' Rejoins the parts with ", " in the caller's order, which sets the sort priority, giving
        ' "[name] DESC, [MessageTypeID]".
        Return Join(astrColumns.ToArray, ", ")

    End Function

#End Region

End Class
