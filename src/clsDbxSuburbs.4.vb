Option Explicit On
Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxSuburbs

    ''' <summary>
    ''' Only these spellings ever enter the SQL text as column names. Filter parameter names and
    ''' sort terms are matched against this list, and the listed spelling is used in place of the
    ''' caller's. Adding a column of "xSuburbs" here makes it available for filtering and sorting.
    ''' </summary>
    Private Shared ReadOnly astrSuburbColumns As String() = {"SuburbID", "SuburbName"}

    ' Map a name onto a column of "xSuburbs", or Nothing when there is no such column
    Private Shared Function FindSuburbColumn(ByVal strName As String) As String
        For Each strColumn As String In astrSuburbColumns
            ' This is an ordinal, case-insensitive match, so "suburbname" returns "SuburbName"
            ' while "Suburb Name" returns Nothing.
            If String.Equals(strColumn, strName, StringComparison.OrdinalIgnoreCase) Then
                Return strColumn
            End If
        Next strColumn
        ' Nothing is the caller's signal that the name is not a column; the callers turn it into
        ' an exception.
        Return Nothing
    End Function

    ' Column restricted by a SqlParameter (parameter name without leading "@")
    Private Shared Function GetFilterColumn(ByVal strParameterName As String) As String
        ' Substring(1) drops the first character without checking it, so callers must confirm the
        ' leading "@" first. A bare "@" becomes an empty name, finds no column and throws below.
        Dim strColumn As String = FindSuburbColumn(strParameterName.Substring(1))
        If strColumn Is Nothing Then
            Throw New ApplicationException("Parameter name does not match a column. Parameter: " & strParameterName)
        End If
        Return strColumn
    End Function

    ' Build an ORDER BY list of "xSuburbs" columns, each with optional ASC/DESC
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String
        Dim listTerms As New List(Of String)
        ' Each comma-separated term must be a column name, optionally followed by ASC or DESC.
        ' Example: "suburbname desc, [SuburbID]" becomes "[SuburbName] DESC, [SuburbID]". A
        ' Nothing argument fails here. An empty string or a trailing comma leaves an empty term,
        ' which is rejected below.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Splitting on spaces, tabs and line breaks with empty entries removed lets a term
            ' carry any amount of surrounding whitespace.
            Dim astrParts As String() = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' A term with no tokens, or with three or more such as "SuburbName DESC x", rejects
            ' the whole expression. The message repeats the full expression, not just the bad
            ' term.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            Dim strName As String = astrParts(0)
            ' Brackets are stripped only around a name of at least one character, so "[]" stays as
            ' typed and then fails the column lookup.
            If strName.Length > 2 AndAlso strName.StartsWith("[") AndAlso strName.EndsWith("]") Then
                strName = strName.Substring(1, strName.Length - 2)
            End If
            Dim strColumn As String = FindSuburbColumn(strName)
            If strColumn Is Nothing Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The column is re-bracketed from the list entry, not from the caller's text.
            Dim strTermSql As String = "[" & strColumn & "]"
            If astrParts.Length = 2 Then
                ' Upper-cased with the invariant culture, so "desc" is accepted under any current
                ' culture and written out as "DESC".
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
                End If
                strTermSql &= " " & strDirection
            End If
            listTerms.Add(strTermSql)
        Next strTerm
        ' Terms keep the caller's order, which sets the sort precedence.
        Return Join(listTerms.ToArray, ", ")
    End Function

#Region " Get XSuburbs Table "

    ''' <summary>
    ''' Retrieve records from "xSuburbs" Database table:
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtxSuburbs
        ' Filters on every parameter given, with string values by LIKE and others by "=", combines
        ' the conditions with AND, then sorts by strOrderBy. With no parameters, all rows are
        ' returned, sorted.
        Try
            Dim strSQL As String
            Dim spCurrent As SqlParameter
            Dim listSqlParameterNames As New List(Of String)

            ' SELECT all records
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            ' Add restrictions for each SqlParameter received
            For Each spCurrent In aspParams
                ' Ensure parameter name starts with leading "@"
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' Current field is column name without leading "@" character
                ' Add "LIKE " for string values, "= " for other data types
                If TypeOf spCurrent.Value Is String Then
                    ' Because GetFilterColumn succeeded, ParameterName is "@" plus a listed column
                    ' name in some letter case. That is the only caller text placed in the SQL. A
                    ' string value is used as a LIKE pattern, so any wildcards such as "%" must be
                    ' in the value itself.
                    listSqlParameterNames.Add("[" & GetFilterColumn(spCurrent.ParameterName) & "] " & "LIKE " & spCurrent.ParameterName)
                Else
                    ' A value that is not a String, including Nothing and DBNull, is compared with
                    ' "=".
                    listSqlParameterNames.Add("[" & GetFilterColumn(spCurrent.ParameterName) & "] " & "= " & spCurrent.ParameterName)
                End If
            Next spCurrent

            ' Add WHERE restriction if Parameter names were found
            If listSqlParameterNames.Count > 0 Then
                ' Conditions are ANDed, so a row must satisfy every parameter. The WHERE clause
                ' has to come before the ORDER BY appended next.
                strSQL &= " WHERE " & Join(listSqlParameterNames.ToArray, " AND ")
            End If

            ' An invalid sort expression throws here, before any command is created or the
            ' database is touched.
            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds. A query running longer raises a SqlException, which
                ' is wrapped below like any other error.
                scmCommand.CommandTimeout = 30
                ' These are the caller's own SqlParameter objects, and a SqlParameter can belong
                ' to only one parameter collection at a time.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtxSuburbs As New clsDtxSuburbs
                    ' Fill opens the connection if it is closed and closes it again afterwards. An
                    ' already open connection is left open.
                    sdaAdapter.Fill(dtxSuburbs)
                    Return dtxSuburbs
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            ' A thread abort passes through as it is rather than being wrapped. Every other error
            ' is wrapped once more below, including the ApplicationExceptions raised above for bad
            ' names or sort terms, so the original message sits in InnerException.
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                 "clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function


    ' Retrieve records from "xSuburbs" Database table:
    '   Parameters: SuburbID: NOT NULL [Primary Key]

    ''' <summary>
    ''' Retrieve records from "xSuburbs" Database table:
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngSuburbID As Long) As clsDtxSuburbs
        ' Returns the rows whose SuburbID equals lngSuburbID as a typed table. No match gives an
        ' empty table, not an error.
        Try
            Dim strSQL As String

            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID"

            Using oscmCommand As New SqlCommand(strSQL, scConnection)
                oscmCommand.CommandTimeout = 30
                ' AddWithValue infers the type from the Long argument, so the key is sent as a
                ' bigint.
                oscmCommand.Parameters.AddWithValue("@SuburbID", lngSuburbID)

                Using osdaAdapter As New SqlDataAdapter(oscmCommand)
                    Dim oDtx As New clsDtxSuburbs
                    osdaAdapter.Fill(oDtx)
                    Return oDtx
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                 "clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve records from "xSuburbs" Database table:
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngSuburbID As Long) As clsDtxSuburbs
        Try
            Dim strSQL As String

            ' The sort is validated while this string is built, so a bad strOrderBy throws before
            ' the query runs.
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID" & _
             " ORDER BY " & GetOrderByClause(strOrderBy)

            Using oscmCommand As New SqlCommand(strSQL, scConnection)
                oscmCommand.CommandTimeout = 30
                oscmCommand.Parameters.AddWithValue("@SuburbID", lngSuburbID)

                Using osdaAdapter As New SqlDataAdapter(oscmCommand)
                    Dim oDtx As New clsDtxSuburbs
                    osdaAdapter.Fill(oDtx)
                    Return oDtx
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                 "clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function

#End Region

#Region " Get XSuburbs Dataset "

    ' Retrieve all records from "xSuburbs" Database table:
    '   No parameters (all records)

    ''' <summary>
    ''' Retrieve all records from "xSuburbs" Database table:
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsxSuburbs
        ' Whole table, with no filter and no ORDER BY, so the row order is whatever the server
        ' returns.
        Try
            Dim strSQL As String

            ' SELECT all records
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsxSuburbs As New clsDsxSuburbs
                    ' Rows go into the data set's table named "xSuburbs". A different name here
                    ' would put them in a separate table.
                    sdaAdapter.Fill(dsxSuburbs, "xSuburbs")
                    Return dsxSuburbs
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                 "clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function


    ''' <summary>
    ''' Retrieve all records from "xSuburbs" Database table:
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsxSuburbs
        Try
            Dim strSQL As String

            ' SELECT all records
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsxSuburbs As New clsDsxSuburbs
                    sdaAdapter.Fill(dsxSuburbs, "xSuburbs")
                    Return dsxSuburbs
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                 "clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve all records from "xSuburbs" Database table:
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsxSuburbs
        ' Exact matching only. Every parameter, string or not, is compared with "=", so a "%" in a
        ' string value is matched literally.
        Try
            Dim strSQL As String
            Dim spCurrent As SqlParameter
            Dim listSqlParameterNames As New List(Of String)

            ' SELECT all records
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            ' Add restrictions for each SqlParameter received
            For Each spCurrent In aspParams
                ' Ensure parameter name starts with leading "@"
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' Current field is column name without leading "@" character
                listSqlParameterNames.Add("[" & GetFilterColumn(spCurrent.ParameterName) & "] " & "= " & spCurrent.ParameterName)
            Next spCurrent

            ' Add WHERE restriction if Parameter names were found
            If listSqlParameterNames.Count > 0 Then
                strSQL &= " WHERE " & Join(listSqlParameterNames.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsxSuburbs As New clsDsxSuburbs
                    sdaAdapter.Fill(dsxSuburbs, "xSuburbs")
                    Return dsxSuburbs
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                 "clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function


    ''' <summary>
    ''' Retrieve all records from "xSuburbs" Database table:
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsxSuburbs
        ' Same exact matching as the overload above, plus the sort. The WHERE clause is built
        ' before ORDER BY is appended.
        Try
            Dim strSQL As String
            Dim spCurrent As SqlParameter
            Dim listSqlParameterNames As New List(Of String)

            ' SELECT all records
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            ' Add restrictions for each SqlParameter received
            For Each spCurrent In aspParams
                ' Ensure parameter name starts with leading "@"
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' Current field is column name without leading "@" character
                listSqlParameterNames.Add("[" & GetFilterColumn(spCurrent.ParameterName) & "] " & "= " & spCurrent.ParameterName)
            Next spCurrent

            ' Add WHERE restriction if Parameter names were found
            If listSqlParameterNames.Count > 0 Then
                strSQL &= " WHERE " & Join(listSqlParameterNames.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsxSuburbs As New clsDsxSuburbs
                    sdaAdapter.Fill(dsxSuburbs, "xSuburbs")
                    Return dsxSuburbs
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                 "clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve all records from "xSuburbs" Database table:
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsxSuburbs
        ' Pattern matching as in GetDataTableLikeSort, but with no ORDER BY, so the row order is
        ' not fixed.
        Try
            Dim strSQL As String
            Dim spCurrent As SqlParameter
            Dim listSqlParameterNames As New List(Of String)

            ' SELECT all records
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            ' Add restrictions for each SqlParameter received
            For Each spCurrent In aspParams
                ' Ensure parameter name starts with leading "@"
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' Current field is column name without leading "@" character
                ' Add "LIKE " for string values, "= " for other data types
                If TypeOf spCurrent.Value Is String Then
                    listSqlParameterNames.Add("[" & GetFilterColumn(spCurrent.ParameterName) & "] " & "LIKE " & spCurrent.ParameterName)
                Else
                    listSqlParameterNames.Add("[" & GetFilterColumn(spCurrent.ParameterName) & "] " & "= " & spCurrent.ParameterName)
                End If
            Next spCurrent

            ' Add WHERE restriction if Parameter names were found
            If listSqlParameterNames.Count > 0 Then
                strSQL &= " WHERE " & Join(listSqlParameterNames.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsxSuburbs As New clsDsxSuburbs
                    sdaAdapter.Fill(dsxSuburbs, "xSuburbs")
                    Return dsxSuburbs
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                 "clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function


    ''' <summary>
    ''' Retrieve all records from "xSuburbs" Database table:
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsxSuburbs
        ' Pattern matching for string values, then the validated sort.
        Try
            Dim strSQL As String
            Dim spCurrent As SqlParameter
            Dim listSqlParameterNames As New List(Of String)

            ' SELECT all records
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            ' Add restrictions for each SqlParameter received
            For Each spCurrent In aspParams
                ' Ensure parameter name starts with leading "@"
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' Current field is column name without leading "@" character
                ' Add "LIKE " for string values, "= " for other data types
                If TypeOf spCurrent.Value Is String Then
                    listSqlParameterNames.Add("[" & GetFilterColumn(spCurrent.ParameterName) & "] " & "LIKE " & spCurrent.ParameterName)
                Else
                    listSqlParameterNames.Add("[" & GetFilterColumn(spCurrent.ParameterName) & "] " & "= " & spCurrent.ParameterName)
                End If
            Next spCurrent

            ' Add WHERE restriction if Parameter names were found
            If listSqlParameterNames.Count > 0 Then
                strSQL &= " WHERE " & Join(listSqlParameterNames.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsxSuburbs As New clsDsxSuburbs
                    sdaAdapter.Fill(dsxSuburbs, "xSuburbs")
                    Return dsxSuburbs
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                 "clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function


    ' Retrieve records from "xSuburbs" Database table:
    '   Parameters: SuburbID: NOT NULL [Primary Key]

    ''' <summary>
    ''' Retrieve records from "xSuburbs" Database table:
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngSuburbID As Long) As clsDsxSuburbs
        ' Fills the "xSuburbs" table of a typed data set with the rows for one key. An unknown key
        ' leaves that table empty.
        Try
            Dim strSQL As String

            ' SELECT one record filtered by Primary Key(s)
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@SuburbID", lngSuburbID)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsxSuburbs As New clsDsxSuburbs
                    sdaAdapter.Fill(dsxSuburbs, "xSuburbs")
                    Return dsxSuburbs
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                 "clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function


    ''' <summary>
    ''' Retrieve records from "xSuburbs" Database table:
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngSuburbID As Long) As clsDsxSuburbs
        Try
            Dim strSQL As String

            ' SELECT one record filtered by Primary Key(s)
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID" & _
             " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@SuburbID", lngSuburbID)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsxSuburbs As New clsDsxSuburbs
                    sdaAdapter.Fill(dsxSuburbs, "xSuburbs")
                    Return dsxSuburbs
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                 "clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function


    ' Retrieve single record from "xSuburbs" Database table:
    '   Parameters: SuburbID: NOT NULL [Primary Key]
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngSuburbID As Long) As clsDsxSuburbs
        ' Runs the same query as GetDataSet with a key and returns the whole data set. The caller
        ' reads the row from its "xSuburbs" table.
        Try
            Dim strSQL As String

            ' SELECT one record filtered by Primary Key(s)
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@SuburbID", lngSuburbID)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsxSuburbs As New clsDsxSuburbs
                    sdaAdapter.Fill(dsxSuburbs, "xSuburbs")
                    Return dsxSuburbs
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                 "clsDbxSuburbs.GetRecord: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function


    ''' <summary>
    ''' Retrieve records from "xSuburbs" Database table:
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsxSuburbs
        ' With no parameters there is no WHERE clause, so every row of the table comes back, not a
        ' single record.
        Try
            Dim strSQL As String
            Dim spCurrent As SqlParameter
            Dim listSqlParameterNames As New List(Of String)

            ' SELECT all records
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            ' Add restrictions for each SqlParameter received
            For Each spCurrent In aspParams
                ' Ensure parameter name starts with leading "@"
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' Current field is column name without leading "@" character
                listSqlParameterNames.Add("[" & GetFilterColumn(spCurrent.ParameterName) & "] " & "= " & spCurrent.ParameterName)
            Next spCurrent

            ' Add WHERE restriction if Parameter names were found
            If listSqlParameterNames.Count > 0 Then
                strSQL &= " WHERE " & Join(listSqlParameterNames.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsxSuburbs As New clsDsxSuburbs
                    sdaAdapter.Fill(dsxSuburbs, "xSuburbs")
                    Return dsxSuburbs
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                 "clsDbxSuburbs.GetRecord: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve single record from "xSuburbs" Database table:
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsxSuburbs
        ' String values are LIKE patterns here, so several rows may match, and all of them are
        ' returned.
        Try
            Dim strSQL As String
            Dim spCurrent As SqlParameter
            Dim listSqlParameterNames As New List(Of String)

            ' SELECT all records
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            ' Add restrictions for each SqlParameter received
            For Each spCurrent In aspParams
                ' Ensure parameter name starts with leading "@"
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' Current field is column name without leading "@" character
                ' Add "LIKE " for string values, "= " for other data types
                If TypeOf spCurrent.Value Is String Then
                    listSqlParameterNames.Add("[" & GetFilterColumn(spCurrent.ParameterName) & "] " & "LIKE " & spCurrent.ParameterName)
                Else
                    listSqlParameterNames.Add("[" & GetFilterColumn(spCurrent.ParameterName) & "] " & "= " & spCurrent.ParameterName)
                End If
            Next spCurrent

            ' Add WHERE restriction if Parameter names were found
            If listSqlParameterNames.Count > 0 Then
                strSQL &= " WHERE " & Join(listSqlParameterNames.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsxSuburbs As New clsDsxSuburbs
                    sdaAdapter.Fill(dsxSuburbs, "xSuburbs")
                    Return dsxSuburbs
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                 "clsDbxSuburbs.GetRecord: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function


#End Region

#Region " DataRow "


    ''' <summary>
    ''' Retrieve single record from "xSuburbs" Database table:
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrxSuburbs
        ' Setting the function name up front means every path that finds no row yields Nothing.
        GetDataRow = Nothing

        Try
            Dim strSQL As String

            ' There is no WHERE and no ORDER BY, so the returned row is simply the first the
            ' server sends, and SQL does not fix which one that is.
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            ' Passing stTransaction lets the command run on a connection with a pending local
            ' transaction, which SqlCommand otherwise refuses. Nothing is accepted when there is
            ' no transaction.
            Using oscmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oscmCommand.CommandTimeout = 30

                Using osdaAdapter As New SqlDataAdapter(oscmCommand)
                    Using oDt As New clsDtxSuburbs                          ' Use clsDtxSuburbs instead of clsDsxSuburbs
                        osdaAdapter.Fill(oDt)
                        ' Only the first row is handed back; any further rows are dropped.
                        If oDt.Rows.Count > 0 Then
                            GetDataRow = oDt.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                             "clsDbxSuburbs.GetDataRow: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function


    ''' <summary>
    ''' Retrieve single record from "xSuburbs" Database table:
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDrxSuburbs
        ' With no parameters this behaves like the overload above. With several matching rows,
        ' only the first is returned, in no fixed order.
        GetDataRow = Nothing

        Try
            Dim strSQL As String
            Dim spCurrent As SqlParameter
            Dim listSqlParameterNames As New List(Of String)

            ' SELECT all records
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            ' Add restrictions for each SqlParameter received
            For Each spCurrent In aspParams
                ' Ensure parameter name starts with leading "@"
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' Current field is column name without leading "@" character
                listSqlParameterNames.Add("[" & GetFilterColumn(spCurrent.ParameterName) & "] " & "= " & spCurrent.ParameterName)
            Next spCurrent

            ' Add WHERE restriction if Parameter names were found
            If listSqlParameterNames.Count > 0 Then
                strSQL &= " WHERE " & Join(listSqlParameterNames.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using osdaAdapter As New SqlDataAdapter(scmCommand)
                    Using oDt As New clsDtxSuburbs                          ' Use clsDtxSuburbs instead of clsDsxSuburbs
                        osdaAdapter.Fill(oDt)
                        If oDt.Rows.Count > 0 Then
                            GetDataRow = oDt.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                             "clsDbxSuburbs.GetDataRow: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function


    ''' <summary>
    ''' Retrieve single record from "xSuburbs" Database table:
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDrxSuburbs
        ' String values are LIKE patterns, so one pattern can match many rows, and only the first
        ' of them is returned.
        GetDataRowLike = Nothing

        Try
            Dim strSQL As String
            Dim spCurrent As SqlParameter
            Dim listSqlParameterNames As New List(Of String)

            ' SELECT all records
            strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

            ' Add restrictions for each SqlParameter received
            For Each spCurrent In aspParams
                ' Ensure parameter name starts with leading "@"
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' Current field is column name without leading "@" character
                ' Add "LIKE " for string values, "= " for other data types
                If TypeOf spCurrent.Value Is String Then
                    listSqlParameterNames.Add("[" & GetFilterColumn(spCurrent.ParameterName) & "] " & "LIKE " & spCurrent.ParameterName)
                Else
                    listSqlParameterNames.Add("[" & GetFilterColumn(spCurrent.ParameterName) & "] " & "= " & spCurrent.ParameterName)
                End If
            Next spCurrent

            ' Add WHERE restriction if Parameter names were found
            If listSqlParameterNames.Count > 0 Then
                strSQL &= " WHERE " & Join(listSqlParameterNames.ToArray, " AND ")
            End If

            Using oGetCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oGetCommand.CommandTimeout = 30
                oGetCommand.Parameters.AddRange(aspParams)

                Using oDataAdapter As New SqlDataAdapter(oGetCommand)
                    Using oDt As New clsDtxSuburbs
                        oDataAdapter.Fill(oDt)
                        If oDt.Rows.Count > 0 Then
                            GetDataRowLike = oDt.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch thrTEx As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' An exception has occurred. Wrap the encountered exception
            ' in an ApplicationException and throw.
            Throw New ApplicationException( _
                             "clsDbxSuburbs.GetDataRow: Error retrieving data from table ""xSuburbs"": " & excEx.Message, excEx)
        End Try
    End Function

#End Region

End Class
