' Reads StatusID and StatusName rows from the xStatus table through ADO.NET and returns them in
' one of two result types. A clsDtxStatus is filled directly, and a clsDsxStatus is filled under
' the table name "xStatus". Every method follows the same path: it builds the SELECT text and may
' add a WHERE clause, taken either from an id or from SqlParameters the caller supplies. Where a
' sort is given, the method checks it and appends an ORDER BY, then runs the query with a
' SqlDataAdapter on the caller's connection and transaction. No state is kept between calls,
' because each call creates and disposes its own command and adapter. Every failure other than a
' thread abort reaches the caller as an ApplicationException whose InnerException is the original.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxStatus

    ''' <summary>
    ''' Returns every row of xStatus with no filter and no sort, so row order is whatever the server
    ''' produces. Fill opens a closed connection for the call and closes it again, and it leaves an
    ''' already open connection open.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDtxStatus

        Try
            Dim strSQL As String = "SELECT [StatusID], [StatusName] FROM [xStatus]"

            ' Passing stTransaction to the command runs the read inside the caller's transaction,
            ' so it sees that transaction's own uncommitted changes.
            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' the catch below wraps.
                cmSelect.CommandTimeout = 30

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dtResults As New clsDtxStatus
                    ' Fill adds one row per result row. An empty xStatus gives an empty
                    ' clsDtxStatus, not Nothing.
                    daTable.Fill(dtResults)
                    ' Returning inside both Using blocks still disposes the adapter and the
                    ' command. The filled table does not depend on either of them, so it stays
                    ' usable.
                    Return (dtResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged so the general catch below does not
            ' wrap it. A Throw with no argument keeps the original stack trace.
            Throw

        Catch excError As System.Exception
            ' Any other failure, such as a SqlException from the connection or a timeout, is
            ' wrapped in an ApplicationException. The wrapper keeps the original as InnerException
            ' and appends its message to a fixed prefix.
            Throw New System.ApplicationException("clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetDataTable

    ''' <summary>
    ''' Runs the same query as the unfiltered GetDataTable, with strOrderBy appended as an ORDER BY
    ''' once it passes the pattern check below. The sort text goes into the SQL as written, because
    ''' a column name cannot be passed as a parameter value.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDtxStatus

        Try
            ' The pattern allows only a comma-separated list of column names, each optionally
            ' followed by ASC or DESC. So "[StatusName] DESC, StatusID" passes, while text with a
            ' quote, semicolon, parenthesis, dash or further word is refused. Appending "" turns
            ' Nothing into an empty string, and the empty string also matches. An empty or
            ' Nothing sort therefore leaves out ORDER BY.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            ' IsNullOrWhiteSpace also drops a sort made only of spaces, which the pattern accepts.
            ' With "StatusName DESC" the text becomes "SELECT [StatusID], [StatusName] FROM
            ' [xStatus] ORDER BY StatusName DESC".
            Dim strSQL As String = "SELECT [StatusID], [StatusName] FROM [xStatus]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dtResults As New clsDtxStatus
                    daTable.Fill(dtResults)
                    Return (dtResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            ' The ArgumentException from the pattern check is thrown inside this Try. A caller
            ' therefore receives an ApplicationException with that ArgumentException as
            ' InnerException.
            Throw New System.ApplicationException("clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetDataTableSort

    ''' <summary>
    ''' Filters xStatus with one equality test per parameter, joined with AND. The column compared
    ''' is the parameter name without its '@', so a caller chooses columns by naming the parameters
    ''' after them.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtxStatus

        Try
            Dim strSQL As String
            Dim aryWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each spThisParam As System.Data.SqlClient.SqlParameter In aspParams
                ' The name must start with '@' because the same text serves as the placeholder in
                ' the SQL and as the source of the column name. The ApplicationException raised
                ' here is caught below and wrapped a second time.
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                ' Trim strips '@' from both ends of the name, so "@StatusName" produces the term
                ' "[StatusName] = @StatusName".
                aryWhere.Add("[" & spThisParam.ParameterName.Trim(Char.Parse("@")) & "] = " & spThisParam.ParameterName)
            Next spThisParam
            ' With no parameters nothing is added, and every row comes back. With @StatusID and
            ' @StatusName the text ends " WHERE [StatusID] = @StatusID AND [StatusName] =
            ' @StatusName".
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' The parameters bind by the same names used as placeholders above, so each value
                ' reaches the server apart from the SQL text.
                cmSelect.Parameters.AddRange(aspParams)

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dtResults As New clsDtxStatus
                    daTable.Fill(dtResults)
                    Return (dtResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetDataTable

    ''' <summary>
    ''' Combines the parameter filter of the GetDataTable overload above with a checked ORDER BY.
    ''' The WHERE clause is built first so that the ORDER BY lands after it, as SQL requires.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtxStatus

        Try
            Dim strSQL As String
            Dim aryWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each spThisParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                aryWhere.Add("[" & spThisParam.ParameterName.Trim(Char.Parse("@")) & "] = " & spThisParam.ParameterName)
            Next spThisParam
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            ' Here the sort is checked only after the parameter names, so a name without '@' is
            ' reported before a bad sort. "StatusName asc, xStatus.StatusID" passes because the
            ' test ignores case and allows dotted names, while "StatusName ASC DESC" fails.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            ' An empty, Nothing or all-space sort leaves the filtered query unsorted.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dtResults As New clsDtxStatus
                    daTable.Fill(dtResults)
                    Return (dtResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetDataTableSort

    ''' <summary>
    ''' Works like GetDataTable with parameters, except that string values are matched with LIKE.
    ''' The caller puts any wildcards in the value itself, since none are added here: "Op%" matches
    ''' names starting with Op, and "Open" is matched as written.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtxStatus

        Try
            Dim strSQL As String
            Dim aryWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each spThisParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on SqlDbType. A String
                ' selects LIKE, while a Long, a date or DBNull.Value selects =. For @StatusID = 4
                ' and @StatusName = "A%", the clause reads "WHERE [StatusID] = @StatusID AND
                ' [StatusName] LIKE @StatusName".
                If TypeOf spThisParam.Value Is String Then
                    aryWhere.Add("[" & spThisParam.ParameterName.Trim(Char.Parse("@")) & "] LIKE " & spThisParam.ParameterName)
                Else
                    aryWhere.Add("[" & spThisParam.ParameterName.Trim(Char.Parse("@")) & "] = " & spThisParam.ParameterName)
                End If
            Next spThisParam
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dtResults As New clsDtxStatus
                    daTable.Fill(dtResults)
                    Return (dtResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetDataTableLike

    ''' <summary>
    ''' Applies the parameter filter of GetDataTableLike, with LIKE for string values, followed by
    ''' the same checked ORDER BY as GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtxStatus

        Try
            Dim strSQL As String
            Dim aryWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each spThisParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                If TypeOf spThisParam.Value Is String Then
                    aryWhere.Add("[" & spThisParam.ParameterName.Trim(Char.Parse("@")) & "] LIKE " & spThisParam.ParameterName)
                Else
                    aryWhere.Add("[" & spThisParam.ParameterName.Trim(Char.Parse("@")) & "] = " & spThisParam.ParameterName)
                End If
            Next spThisParam
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            ' The sort is checked only once the WHERE text is complete. An invalid sort raises an
            ' ArgumentException, which the catch below wraps.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dtResults As New clsDtxStatus
                    daTable.Fill(dtResults)
                    Return (dtResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetDataTableLikeSort

    ''' <summary>
    ''' Fetches the rows whose StatusID equals the given id. An id with no matching row gives an
    ''' empty table rather than an error, so callers test the row count.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngStatusID As Long) As clsDtxStatus

        Try
            Dim strSQL As String = "SELECT [StatusID], [StatusName] FROM [xStatus] WHERE [StatusID] = @StatusID"

            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the Long, which maps to SQL bigint.
                ' The id never enters the SQL text.
                cmSelect.Parameters.AddWithValue("@StatusID", lngStatusID)

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dtResults As New clsDtxStatus
                    daTable.Fill(dtResults)
                    Return (dtResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetDataTable

    ''' <summary>
    ''' Looks up an id with a sort the caller chooses. The check runs before the SQL is built, and
    ''' the ORDER BY follows the fixed WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngStatusID As Long) As clsDtxStatus

        Try
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            Dim strSQL As String = "SELECT [StatusID], [StatusName] FROM [xStatus] WHERE [StatusID] = @StatusID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddWithValue("@StatusID", lngStatusID)

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dtResults As New clsDtxStatus
                    daTable.Fill(dtResults)
                    Return (dtResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetDataTableSort

    ''' <summary>
    ''' The DataSet counterpart of the unfiltered GetDataTable. It runs the same query and places
    ''' the result in a clsDsxStatus.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDsxStatus

        Try
            Dim strSQL As String = "SELECT [StatusID], [StatusName] FROM [xStatus]"

            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dsResults As New clsDsxStatus
                    ' Fill with a table name puts the rows in the DataSet table called "xStatus"
                    ' and creates that table if the DataSet has none by that name. Callers read
                    ' the results through that name.
                    daTable.Fill(dsResults, "xStatus")
                    Return (dsResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetDataSet

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDsxStatus

        Try
            ' Same pattern as the other sort overloads: an empty or Nothing sort passes here and
            ' leaves out ORDER BY.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            ' For "[StatusName]" the SQL ends " FROM [xStatus] ORDER BY [StatusName]". The
            ' brackets pass the check and are kept as written.
            Dim strSQL As String = "SELECT [StatusID], [StatusName] FROM [xStatus]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dsResults As New clsDsxStatus
                    daTable.Fill(dsResults, "xStatus")
                    Return (dsResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetDataSetSort

    ''' <summary>
    ''' The DataSet counterpart of the equality-filtered GetDataTable. The WHERE clause is built the
    ''' same way, from the parameter names.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxStatus

        Try
            Dim strSQL As String
            Dim aryWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each spThisParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                ' Each name must match an xStatus column once the '@' is removed. Otherwise the
                ' server rejects the query, and the error arrives wrapped in the
                ' ApplicationException below.
                aryWhere.Add("[" & spThisParam.ParameterName.Trim(Char.Parse("@")) & "] = " & spThisParam.ParameterName)
            Next spThisParam
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dsResults As New clsDsxStatus
                    daTable.Fill(dsResults, "xStatus")
                    Return (dsResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetDataSet

    ''' <summary>
    ''' The DataSet counterpart of the filtered and sorted GetDataTableSort, with its steps in the
    ''' same order.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxStatus

        Try
            Dim strSQL As String
            Dim aryWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each spThisParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                aryWhere.Add("[" & spThisParam.ParameterName.Trim(Char.Parse("@")) & "] = " & spThisParam.ParameterName)
            Next spThisParam
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            ' The sort is checked after the WHERE text, so a missing '@' is reported first. Both
            ' failures reach the caller wrapped in an ApplicationException.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dsResults As New clsDsxStatus
                    daTable.Fill(dsResults, "xStatus")
                    Return (dsResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetDataSetSort

    ''' <summary>
    ''' The DataSet counterpart of GetDataTableLike: string values use LIKE and all other values use
    ''' =.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxStatus

        Try
            Dim strSQL As String
            Dim aryWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each spThisParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                ' A parameter created with a String value but meant for an exact match still gets
                ' LIKE here, so any % or _ in that value acts as a wildcard.
                If TypeOf spThisParam.Value Is String Then
                    aryWhere.Add("[" & spThisParam.ParameterName.Trim(Char.Parse("@")) & "] LIKE " & spThisParam.ParameterName)
                Else
                    aryWhere.Add("[" & spThisParam.ParameterName.Trim(Char.Parse("@")) & "] = " & spThisParam.ParameterName)
                End If
            Next spThisParam
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dsResults As New clsDsxStatus
                    daTable.Fill(dsResults, "xStatus")
                    Return (dsResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetDataSetLike

    ''' <summary>
    ''' The DataSet counterpart of GetDataTableLikeSort, pairing the LIKE filter with a checked
    ''' sort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxStatus

        Try
            Dim strSQL As String
            Dim aryWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each spThisParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                If TypeOf spThisParam.Value Is String Then
                    aryWhere.Add("[" & spThisParam.ParameterName.Trim(Char.Parse("@")) & "] LIKE " & spThisParam.ParameterName)
                Else
                    aryWhere.Add("[" & spThisParam.ParameterName.Trim(Char.Parse("@")) & "] = " & spThisParam.ParameterName)
                End If
            Next spThisParam
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            ' Applies the same pattern check as the other sort overloads, after the filter has
            ' been built.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dsResults As New clsDsxStatus
                    daTable.Fill(dsResults, "xStatus")
                    Return (dsResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetDataSetLikeSort

    ''' <summary>
    ''' Looks up an id and returns a clsDsxStatus. An unknown id gives a DataSet whose "xStatus"
    ''' table holds no rows.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngStatusID As Long) As clsDsxStatus

        Try
            Dim strSQL As String = "SELECT [StatusID], [StatusName] FROM [xStatus] WHERE [StatusID] = @StatusID"

            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddWithValue("@StatusID", lngStatusID)

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dsResults As New clsDsxStatus
                    daTable.Fill(dsResults, "xStatus")
                    Return (dsResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetDataSet

    ''' <summary>
    ''' Runs the same query as the id overload of GetDataSet and returns the same kind of result.
    ''' Only its error prefix differs, reading GetRecord.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngStatusID As Long) As clsDsxStatus

        Try
            Dim strSQL As String = "SELECT [StatusID], [StatusName] FROM [xStatus] WHERE [StatusID] = @StatusID"

            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' The id is bound as a parameter, so the statement text is identical for every id.
                cmSelect.Parameters.AddWithValue("@StatusID", lngStatusID)

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dsResults As New clsDsxStatus
                    daTable.Fill(dsResults, "xStatus")
                    Return (dsResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbxStatus.GetRecord: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetRecord

    ''' <summary>
    ''' Behaves like the parameter overload of GetDataSet: equality tests are joined by AND, and
    ''' every row is returned when no parameters are passed.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxStatus

        Try
            Dim strSQL As String
            Dim aryWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [StatusID], [StatusName] FROM [xStatus]"
            For Each spThisParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                aryWhere.Add("[" & spThisParam.ParameterName.Trim(Char.Parse("@")) & "] = " & spThisParam.ParameterName)
            Next spThisParam
            If aryWhere.Count > 0 Then strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")

            Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using daTable As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
                    Dim dsResults As New clsDsxStatus
                    daTable.Fill(dsResults, "xStatus")
                    Return (dsResults)
                End Using 'daTable
            End Using 'cmSelect

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As System.Exception
            ' The wrapped message begins with GetRecord, which separates failures here from
            ' failures in GetDataSet.
            Throw New System.ApplicationException("clsDbxStatus.GetRecord: Error retrieving data from table ""xStatus"": " & excError.Message, excError)

        End Try

    End Function 'GetRecord

End Class 'clsDbxStatus
