Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data
Imports System.Data.SqlClient

''' <summary>Class for selectively querying records in the 'xStatus' database table.</summary>
''' <remarks>This class is created to be modified. Modifications will not be overwritten.</remarks>
Partial Friend NotInheritable Class clsDbxStatus

    ''' <summary>Gets a 'xStatus' database table into a data table (properly sorted and possibly filtered).</summary>
    ''' <param name="strOrderBy">'ORDER BY' clause.</param>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    ''' <param name="aspParams">SqlParameter array based on database table columns to filter on.</param>
    ''' <remarks> Any 'in' parameters will be used as query arguments. Any parameterized 'string' columns
    ''' will use a wildcard. Only include enough parameters to filter on the desired columns.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection,
                                                ByVal ParamArray aspParams() As SqlParameter) As clsDbxStatus.clsDtxStatus
        Try
            Dim aList As New List(Of String)
            Dim spParam As SqlParameter
            ' Fill matches result columns to the typed table's columns by name, so a renamed
            ' column here or in the typed table changes where the data lands.
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each spParam In aspParams
                ' The same name becomes both the column and the placeholder, so "@StatusName"
                ' yields "[StatusName] LIKE @StatusName". This exception is raised inside the Try,
                ' so callers receive it wrapped in a second ApplicationException by the catch
                ' below.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a String value switches the comparison to LIKE; numbers, dates, Nothing and
                ' DBNull.Value all fall through to '='.
                If TypeOf (spParam.Value) Is String Then
                    ' Trim removes '@' from both ends of the name. The value is sent unchanged, so
                    ' any '%' or '_' wildcard must already be in it: "Op%" matches every name
                    ' starting with "Op", while "Open" matches only "Open".
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the WHERE clause is left out and every row is returned. Several
            ' parameters are joined with AND, so a row must satisfy all of them.
            If aList.Count > 0 Then strCmdText &= " WHERE " & Join(aList.ToArray, " AND ")
            ' strOrderBy is appended after the keyword, so it holds only the column list, such as
            ' "[StatusName] DESC". An empty value leaves out ORDER BY.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strCmdText &= " ORDER BY " & strOrderBy
            Using cmdSelect As New SqlCommand(strCmdText, scConnection)
                ' Thirty seconds, the same as the SqlCommand default. It sets how long the command
                ' waits for the query before the attempt is abandoned with an error.
                cmdSelect.CommandTimeout = 30
                ' A SqlParameter can belong to only one parameter collection, and disposing the
                ' command does not release it. Each call therefore needs newly created parameter
                ' objects, not ones already passed to an earlier call.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dtTable As New clsDbxStatus.clsDtxStatus()
                    ' Fill opens the connection if it is closed and closes it again afterwards. An
                    ' already open connection is left open, so the caller keeps ownership of it.
                    daTable.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the original exception kept as InnerException,
            ' so the SQL error details stay available to callers.
            Throw New ApplicationException("clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Gets a 'xStatus' database table into a data table based on primary key.</summary>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    ''' <param name="lngStatusID">Based on database table column 'StatusID' to filter on.</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection,
                                        ByVal lngStatusID As Long) As clsDbxStatus.clsDtxStatus
        Try
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]" &
                                       " WHERE [StatusID] = @StatusID"
            Using cmdSelect As New SqlCommand(strCmdText, scConnection)
                cmdSelect.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, so the key is sent as bigint.
                cmdSelect.Parameters.AddWithValue("@StatusID", lngStatusID)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dtTable As New clsDbxStatus.clsDtxStatus()
                    daTable.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>Gets a 'xStatus' database table into a data table (properly sorted and filtered on primary key).</summary>
    ''' <param name="strOrderBy">'ORDER BY' clause.</param>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    ''' <param name="lngStatusID">Based on database table column 'StatusID' to filter on.</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection,
                                            ByVal lngStatusID As Long) As clsDbxStatus.clsDtxStatus
        Try
            ' Same key filter as GetDataTable, with the caller's column list appended after ORDER
            ' BY.
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]" &
                                       " WHERE [StatusID] = @StatusID" &
                                       If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cmdSelect As New SqlCommand(strCmdText, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@StatusID", lngStatusID)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dtTable As New clsDbxStatus.clsDtxStatus()
                    daTable.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Gets a 'xStatus' database table into a dataset.</summary>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsxStatus
        Try
            ' No filter: the whole table is read into the dataset.
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            Using cmdSelect As New SqlCommand(strCmdText, scConnection)
                cmdSelect.CommandTimeout = 30
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dsDatabase As New clsDsxStatus()
                    ' Rows go into the dataset's table named "xStatus". An empty result still
                    ' returns the dataset, with that table holding no rows.
                    daTable.Fill(dsDatabase, "xStatus")
                    Return dsDatabase
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Gets a 'xStatus' database table into a dataset (properly sorted).</summary>
    ''' <param name="strOrderBy">'ORDER BY' clause.</param>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsxStatus
        ' Same as GetDataSet without filter, sorted by the caller's column list.
        Try
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]" &
                                       If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cmdSelect As New SqlCommand(strCmdText, scConnection)
                cmdSelect.CommandTimeout = 30
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dsDatabase As New clsDsxStatus()
                    daTable.Fill(dsDatabase, "xStatus")
                    Return dsDatabase
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Gets a 'xStatus' database table into a dataset (possibly filtered).</summary>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    ''' <param name="aspParams">SqlParameter array based on database table columns to filter on.</param>
    ''' <remarks> Any 'in' parameters will be used as query arguments.
    ''' Only include enough parameters to filter on the desired columns.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxStatus
        Try
            Dim aList As New List(Of String)
            Dim spParam As SqlParameter
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            ' Same '@' rule as above: the trimmed name is the column, the full name is the
            ' placeholder.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Unlike the Like variants, String values are also compared with '=', so '%' and
                ' '_' in a value are matched literally.
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aList.Count > 0 Then strCmdText &= " WHERE " & Join(aList.ToArray, " AND ")
            Using cmdSelect As New SqlCommand(strCmdText, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dsTable As New clsDsxStatus()
                    daTable.Fill(dsTable, "xStatus")
                    Return dsTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Gets a 'xStatus' database table into a dataset (properly sorted and possibly filtered).</summary>
    ''' <param name="strOrderBy">'ORDER BY' clause.</param>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    ''' <param name="aspParams">SqlParameter array based on database table columns to filter on.</param>
    ''' <remarks> Any 'in' parameters will be used as query arguments.
    ''' Only include enough parameters to filter on the desired columns.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxStatus
        Try
            Dim aList As New List(Of String)
            Dim spParam As SqlParameter
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            ' Same exact-match filter as the parameter form of GetDataSet, with ORDER BY following
            ' the WHERE clause.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aList.Count > 0 Then strCmdText &= " WHERE " & Join(aList.ToArray, " AND ")
            ' ORDER BY must come after WHERE in the statement, so it is appended only after the
            ' filter is in place.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strCmdText &= " ORDER BY " & strOrderBy
            Using cmdSelect As New SqlCommand(strCmdText, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dsTable As New clsDsxStatus()
                    daTable.Fill(dsTable, "xStatus")
                    Return dsTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Gets a 'xStatus' database table into a dataset (possibly filtered).</summary>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    ''' <param name="aspParams">SqlParameter array based on database table columns to filter on.</param>
    ''' <remarks> Any 'in' parameters will be used as query arguments. Any parameterized 'string' columns
    ''' will use a wildcard. Only include enough parameters to filter on the desired columns.</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection,
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsxStatus
        Try
            Dim aList As New List(Of String)
            Dim spParam As SqlParameter
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            ' Same rule as GetDataTableLikeSort: String values use LIKE, everything else '='.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then strCmdText &= " WHERE " & Join(aList.ToArray, " AND ")
            Using cmdSelect As New SqlCommand(strCmdText, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dsTable As New clsDsxStatus()
                    daTable.Fill(dsTable, "xStatus")
                    Return dsTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Gets a 'xStatus' database table into a dataset (properly sorted and possibly filtered).</summary>
    ''' <param name="strOrderBy">'ORDER BY' clause.</param>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    ''' <param name="aspParams">SqlParameter array based on database table columns to filter on.</param>
    ''' <remarks> Any 'in' parameters will be used as query arguments. Any parameterized 'string' columns
    ''' will use a wildcard. Only include enough parameters to filter on the desired columns.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection,
                                              ByVal ParamArray aspParams() As SqlParameter) As clsDsxStatus
        Try
            Dim aList As New List(Of String)
            Dim spParam As SqlParameter
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            ' Pattern filter as in GetDataSetLike, sorted by the caller's column list.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then strCmdText &= " WHERE " & Join(aList.ToArray, " AND ")
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strCmdText &= " ORDER BY " & strOrderBy
            Using cmdSelect As New SqlCommand(strCmdText, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dsTable As New clsDsxStatus()
                    daTable.Fill(dsTable, "xStatus")
                    Return dsTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Gets a 'xStatus' database table into a dataset based on primary key.</summary>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    ''' <param name="lngStatusID">Based on database table column 'StatusID' to filter on.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection,
                                      ByVal lngStatusID As Long) _
                                      As clsDsxStatus
        Try
            ' Key filter into a dataset; a key that is not found gives an "xStatus" table with no
            ' rows.
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]" &
                                       " WHERE [StatusID] = @StatusID"
            Using cmdSelect As New SqlCommand(strCmdText, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@StatusID", lngStatusID)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dsDatabase As New clsDsxStatus()
                    daTable.Fill(dsDatabase, "xStatus")
                    Return dsDatabase
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Gets a 'xStatus' database table into a dataset (properly sorted and filtered on primary key).</summary>
    ''' <param name="strOrderBy">'ORDER BY' clause.</param>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    ''' <param name="lngStatusID">Based on database table column 'StatusID' to filter on.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection,
                                          ByVal lngStatusID As Long) As clsDsxStatus
        Try
            ' Key filter with the caller's column list appended after ORDER BY.
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]" &
                                       " WHERE [StatusID] = @StatusID" &
                                       If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            Using cmdSelect As New SqlCommand(strCmdText, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@StatusID", lngStatusID)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dsDatabase As New clsDsxStatus()
                    daTable.Fill(dsDatabase, "xStatus")
                    Return dsDatabase
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Gets a 'xStatus' database table into a dataset based on primary key.</summary>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    ''' <param name="lngStatusID">Based on database table column 'StatusID' to filter on.</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection,
                                      ByVal lngStatusID As Long) _
                                      As clsDsxStatus
        Try
            ' Returns a whole dataset, the same as GetDataSet by key, not a single row. Callers
            ' check the "xStatus" table for zero rows when the key is absent.
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]" &
                                       " WHERE [StatusID] = @StatusID"
            Using cmdSelect As New SqlCommand(strCmdText, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@StatusID", lngStatusID)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dsDatabase As New clsDsxStatus()
                    daTable.Fill(dsDatabase, "xStatus")
                    Return dsDatabase
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetRecord: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Gets a 'xStatus' database table into a dataset (possibly filtered).</summary>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    ''' <param name="aspParams">SqlParameter array based on database table columns to filter on.</param>
    ''' <remarks> Any 'in' parameters will be used as query arguments.
    ''' Only include enough parameters to filter on the desired columns.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection,
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsxStatus
        Try
            Dim aList As New List(Of String)
            Dim spParam As SqlParameter
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            ' Exact-match filter as in the parameter form of GetDataSet; String values use '='
            ' here.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aList.Count > 0 Then strCmdText &= " WHERE " & Join(aList.ToArray, " AND ")
            Using cmdSelect As New SqlCommand(strCmdText, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dsDatabase As New clsDsxStatus()
                    daTable.Fill(dsDatabase, "xStatus")
                    Return dsDatabase
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetRecord: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Gets a 'xStatus' database table into a dataset (possibly filtered).</summary>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    ''' <param name="aspParams">SqlParameter array based on database table columns to filter on.</param>
    ''' <remarks> Any 'in' parameters will be used as query arguments. Any parameterized 'string' columns
    ''' will use a wildcard. Only include enough parameters to filter on the desired columns.</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection,
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsxStatus
        Try
            Dim aList As New List(Of String)
            Dim spParam As SqlParameter
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            ' String values use LIKE and everything else '=', as in GetDataSetLike.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then strCmdText &= " WHERE " & Join(aList.ToArray, " AND ")
            Using cmdSelect As New SqlCommand(strCmdText, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Dim dsTable As New clsDsxStatus()
                    daTable.Fill(dsTable, "xStatus")
                    Return dsTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetRecord: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Gets a 'xStatus' database table into a data row.</summary>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    ''' <param name="stTransaction">SqlTransaction object for the table to be queried.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction) _
                                      As clsDbxStatus.clsDrxStatus
        ' Stays Nothing when no row matches, so callers must test the result for Nothing before
        ' reading columns.
        Dim drTable As clsDbxStatus.clsDrxStatus = Nothing
        Try
            ' Reads the whole table with no filter or sort and keeps only the first row the server
            ' returns.
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            ' The transaction is handed to the command because SqlCommand will not execute on a
            ' connection that has a pending local transaction unless the command is enlisted in
            ' it. Nothing is accepted when no transaction is open.
            Using cmdSelect As New SqlCommand(strCmdText, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daTable As New SqlDataAdapter(cmdSelect)
                    ' Disposing the typed table does not clear its rows, so the returned row still
                    ' holds its values after this block ends.
                    Using dtTable As New clsDbxStatus.clsDtxStatus()
                        daTable.Fill(dtTable)
                        ' Only the first row is kept, and with no ORDER BY the server decides
                        ' which matching row comes first. The cast relies on the typed table
                        ' creating clsDrxStatus rows.
                        If dtTable.Rows.Count > 0 Then drTable = CType(dtTable.Rows(0), clsDbxStatus.clsDrxStatus)
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetDataRow: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
        Return drTable
    End Function

    ''' <summary>Gets a 'xStatus' database table into a data row based on arbitrary column arguments.</summary>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    ''' <param name="stTransaction">SqlTransaction object for the table to be queried.</param>
    ''' <param name="aspParams">SqlParameter array based on database table columns to filter on.</param>
    ''' <remarks> Any 'in' parameters will be used as query arguments.
    ''' Only include enough parameters to filter on the desired columns. Returns first matching record.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction,
                                      ByVal ParamArray aspParams() As SqlParameter) _
                                      As clsDbxStatus.clsDrxStatus
        ' Stays Nothing when the filter matches no row.
        Dim drTable As clsDbxStatus.clsDrxStatus = Nothing
        Try
            Dim aList As New List(Of String)
            Dim spParam As SqlParameter
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Exact match for every value, including strings. When several rows match, all but
                ' the first are dropped.
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aList.Count > 0 Then strCmdText &= " WHERE " & Join(aList.ToArray, " AND ")
            Using cmdSelect As New SqlCommand(strCmdText, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Using dtTable As New clsDbxStatus.clsDtxStatus()
                        daTable.Fill(dtTable)
                        ' Only the first matching row is returned, in server order, because no
                        ' ORDER BY is added.
                        If dtTable.Rows.Count > 0 Then drTable = CType(dtTable.Rows(0), clsDbxStatus.clsDrxStatus)
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetDataRow: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
        Return drTable
    End Function

    ''' <summary>Gets a 'xStatus' database table into a data row based on arbitrary column arguments.</summary>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    ''' <param name="stTransaction">SqlTransaction object for the table to be queried.</param>
    ''' <param name="aspParams">SqlParameter array based on database table columns to filter on.</param>
    ''' <remarks> Any 'in' parameters will be used as query arguments. Any parameterized 'string' columns
    ''' will use a wildcard. Only include enough parameters to filter on the desired columns. Returns first matching record.</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection,
                                          ByVal stTransaction As SqlTransaction,
                                          ByVal ParamArray aspParams() As SqlParameter) _
                                          As clsDbxStatus.clsDrxStatus
        Dim drTable As clsDbxStatus.clsDrxStatus = Nothing
        Try
            ' Parameter names follow the same '@' rule as the other filtered methods.
            Dim aList As New List(Of String)
            Dim spParam As SqlParameter
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values use LIKE here, so a pattern such as "Op%" returns the first row
                ' whose name matches it.
                If TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then strCmdText &= " WHERE " & Join(aList.ToArray, " AND ")
            Using cmdSelect As New SqlCommand(strCmdText, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Using dtTable As New clsDbxStatus.clsDtxStatus()
                        daTable.Fill(dtTable)
                        ' A pattern can match many rows; only the first in server order is
                        ' returned.
                        If dtTable.Rows.Count > 0 Then drTable = CType(dtTable.Rows(0), clsDbxStatus.clsDrxStatus)
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetDataRow: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
        Return drTable
    End Function

    ''' <summary>Gets a 'xStatus' database table into a data row based on primary key.</summary>
    ''' <param name="scConnection">SqlConnection object for the table to be queried.</param>
    ''' <param name="stTransaction">SqlTransaction object for the table to be queried.</param>
    ''' <param name="lngStatusID">Based on database table column 'StatusID' to filter on.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction,
                                      ByVal lngStatusID As Long) _
                                      As clsDbxStatus.clsDrxStatus
        ' Stays Nothing when the key is not found.
        Dim drTable As clsDbxStatus.clsDrxStatus = Nothing
        Try
            Dim strCmdText As String = "SELECT [StatusID], [StatusName] FROM [xStatus]" &
                                       " WHERE [StatusID] = @StatusID"
            ' Same key filter as GetDataTable, run inside the caller's transaction when one is
            ' given.
            Using cmdSelect As New SqlCommand(strCmdText, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@StatusID", lngStatusID)
                Using daTable As New SqlDataAdapter(cmdSelect)
                    Using dtTable As New clsDbxStatus.clsDtxStatus()
                        daTable.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then drTable = CType(dtTable.Rows(0), clsDbxStatus.clsDrxStatus)
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxStatus.GetDataRow: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
        End Try
        Return drTable
    End Function


End Class
