' Reads rows of the xDefaults table, with the columns DefaultID, DefaultKey and DefaultValue, into
' a new dataset, a new table or a single row. The filtered variants turn each SqlParameter into a
' WHERE condition on the column named by the parameter minus its '@', and join the conditions with
' AND. The Like variants use LIKE for string values, and the Sort variants append an ORDER BY only
' after ValidateOrderByClause accepts it. Dataset-returning methods open and dispose their own
' connection built from g_strConnectionString, while the DataRow and DataTable methods run on a
' connection the caller supplies and keeps. Every failure except a thread abort is rethrown as an
' ApplicationException that keeps the original as its inner exception.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxDefaults

#Region "Methods"

    ''' <summary>
    ''' Returns all rows whose columns equal every given parameter; called with no parameters the
    ''' ParamArray is empty, the WHERE is left out and the whole table comes back.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsxDefaults
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParamNames As New List(Of String)

            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            For Each spParam In aspParams
                ' The '@' check matters because one name serves as both the SQL placeholder and,
                ' once trimmed, the column name; a parameter failing it stops the query before any
                ' connection is opened.
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim strips '@' from both ends of the name, so "@DefaultKey" yields the
                    ' condition "[DefaultKey] = @DefaultKey".
                    lstParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Parameters @DefaultKey and @DefaultValue give "... FROM [xDefaults] WHERE
            ' [DefaultKey] = @DefaultKey AND [DefaultValue] = @DefaultValue"; an empty list leaves
            ' the statement unfiltered.
            If (lstParamNames.Count > 0) Then strSQL = strSQL & " WHERE " & Join(lstParamNames.ToArray, " AND ")

            ' This method owns the connection; leaving the Using disposes it even when Open or
            ' Fill throws.
            Using cnData As New SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmSQL As New SqlCommand(strSQL, cnData)
                    cmSQL.CommandTimeout = 30
                    ' The caller's parameter objects are attached as they are, so their values and
                    ' types go to the server unchanged and their names must match the placeholders
                    ' built above.
                    cmSQL.Parameters.AddRange(aspParams)

                    Using daData As New SqlDataAdapter(cmSQL)

                        GetDataSet = New clsDsxDefaults
                        ' Rows are loaded into the dataset's table named "xDefaults"; a query with
                        ' no matches leaves that table empty instead of returning Nothing.
                        daData.Fill(GetDataSet, "xDefaults")

                    End Using

                End Using

                cnData.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged so it is not wrapped in the
            ' ApplicationException below.
            Throw 'ignore

        Catch excError As Exception

            ' Every other failure is wrapped here, including the missing '@' check, connection
            ' errors and SQL errors, with the original message appended and the exception kept as
            ' inner.
            Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & excError.Message, excError)
        End Try
    End Function

    'Get the data from the entire table and assign the sort order
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsxDefaults
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParamNames As New List(Of String)

            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstParamNames.Count > 0) Then strSQL = strSQL & " WHERE " & Join(lstParamNames.ToArray, " AND ")
            ' The order text is pasted into the SQL rather than sent as a parameter, so it must
            ' pass ValidateOrderByClause first; "DefaultKey DESC" becomes "... WHERE ... ORDER BY
            ' DefaultKey DESC", placed after any WHERE as SQL requires. A blank or Nothing order
            ' leaves row order to the server.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & ValidateOrderByClause(strOrderBy)

            Using cnData As New SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmSQL As New SqlCommand(strSQL, cnData)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddRange(aspParams)

                    Using daData As New SqlDataAdapter(cmSQL)

                        GetDataSetSort = New clsDsxDefaults
                        daData.Fill(GetDataSetSort, "xDefaults")

                    End Using

                End Using

                cnData.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw 'ignore

        Catch excError As Exception

            ' A rejected sort order also arrives here and is wrapped a second time, so its message
            ' appears inside this one.
            Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & excError.Message, excError)
        End Try
    End Function

    'Get the data from the entire table that is like the data in the list
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsxDefaults
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParamNames As New List(Of String)

            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Only a Value of type String selects LIKE, so any wildcard such as % must be
                    ' inside the value itself; numbers, DBNull and Nothing fall back to equality.
                    ' For example @DefaultKey = "Mail%" gives "[DefaultKey] LIKE @DefaultKey",
                    ' while @DefaultID = 7L gives "[DefaultID] = @DefaultID".
                    If TypeOf (spParam.Value) Is String Then
                        lstParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If (lstParamNames.Count > 0) Then strSQL = strSQL & " WHERE " & Join(lstParamNames.ToArray, " AND ")

            Using cnData As New SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmSQL As New SqlCommand(strSQL, cnData)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddRange(aspParams)

                    Using daData As New SqlDataAdapter(cmSQL)

                        GetDataSetLike = New clsDsxDefaults
                        daData.Fill(GetDataSetLike, "xDefaults")

                    End Using

                End Using

                cnData.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw 'ignore

        Catch excError As Exception

            Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & excError.Message, excError)
        End Try
    End Function

    'Get the data from the entire table that is like the data in the list and assign the sort order
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsxDefaults
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParamNames As New List(Of String)

            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf (spParam.Value) Is String Then
                        lstParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If (lstParamNames.Count > 0) Then strSQL = strSQL & " WHERE " & Join(lstParamNames.ToArray, " AND ")
            ' The ORDER BY is appended only after the WHERE has been built, so the clauses come
            ' out in the order SQL needs.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & ValidateOrderByClause(strOrderBy)

            Using cnData As New SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmSQL As New SqlCommand(strSQL, cnData)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddRange(aspParams)

                    Using daData As New SqlDataAdapter(cmSQL)

                        GetDataSetLikeSort = New clsDsxDefaults
                        daData.Fill(GetDataSetLikeSort, "xDefaults")

                    End Using

                End Using

                cnData.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw 'ignore

        Catch excError As Exception

            Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & excError.Message, excError)
        End Try
    End Function

    'Get the data from the entire table by lngDefaultID
    Friend Shared Function GetDataSet( _
        ByVal lngDefaultID As Long _
    ) As clsDsxDefaults
        Try
            Dim strSQL As String
            ' The query text is fixed and the ID always travels as a parameter, so no caller input
            ' is pasted into the SQL.
            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] WHERE [DefaultID] = @DefaultID"
            Using cnData As New SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmSQL As New SqlCommand(strSQL, cnData)
                    cmSQL.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, so the ID is sent
                    ' as a bigint.
                    cmSQL.Parameters.AddWithValue("@DefaultID", lngDefaultID)

                    Using daData As New SqlDataAdapter(cmSQL)

                        GetDataSet = New clsDsxDefaults
                        daData.Fill(GetDataSet, "xDefaults")

                    End Using

                End Using

                cnData.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw 'ignore

        Catch excError As Exception

            Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & excError.Message, excError)
        End Try
    End Function

    'Get the data from the entire table by lngDefaultID and assign the sort order
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal lngDefaultID As Long _
    ) As clsDsxDefaults
        Try
            Dim strSQL As String
            ' The If operator evaluates only the chosen branch, so ValidateOrderByClause runs only
            ' for a non-blank order; a rejected order throws inside the Try and is wrapped below.
            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] WHERE [DefaultID] = @DefaultID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & ValidateOrderByClause(strOrderBy))
            Using cnData As New SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmSQL As New SqlCommand(strSQL, cnData)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddWithValue("@DefaultID", lngDefaultID)

                    Using daData As New SqlDataAdapter(cmSQL)

                        GetDataSetSort = New clsDsxDefaults
                        daData.Fill(GetDataSetSort, "xDefaults")

                    End Using

                End Using

                cnData.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw 'ignore

        Catch excError As Exception

            Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & excError.Message, excError)
        End Try
    End Function

    'Get the data from the entire table by lngDefaultID
    Friend Shared Function GetRecord( _
        ByVal lngDefaultID As Long _
    ) As clsDsxDefaults
        ' Runs the same query by ID as GetDataSet and returns the same kind of dataset; only the
        ' method named in the error message differs.
        Try
            Dim strSQL As String
            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] WHERE [DefaultID] = @DefaultID"
            Using cnData As New SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmSQL As New SqlCommand(strSQL, cnData)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddWithValue("@DefaultID", lngDefaultID)

                    Using daData As New SqlDataAdapter(cmSQL)

                        GetRecord = New clsDsxDefaults
                        ' Zero matching rows still returns a dataset, with an empty "xDefaults"
                        ' table.
                        daData.Fill(GetRecord, "xDefaults")

                    End Using

                End Using

                cnData.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw 'ignore

        Catch excError As Exception

            Throw New ApplicationException("clsDbxDefaults.GetRecord: Error retrieving data from table ""xDefaults"": " & excError.Message, excError)
        End Try
    End Function

    'Get the data from the entire table based on the Where clause
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsxDefaults
        ' Filters by equality on every parameter, exactly as the ParamArray GetDataSet does.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParamNames As New List(Of String)

            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' "@DefaultValue" becomes "[DefaultValue] = @DefaultValue"; a name that is not
                    ' a real column only fails when the server runs the statement.
                    lstParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstParamNames.Count > 0) Then strSQL = strSQL & " WHERE " & Join(lstParamNames.ToArray, " AND ")

            Using cnData As New SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmSQL As New SqlCommand(strSQL, cnData)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddRange(aspParams)

                    Using daData As New SqlDataAdapter(cmSQL)

                        GetRecord = New clsDsxDefaults
                        daData.Fill(GetRecord, "xDefaults")

                    End Using

                End Using

                cnData.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw 'ignore

        Catch excError As Exception

            Throw New ApplicationException("clsDbxDefaults.GetRecord: Error retrieving data from table ""xDefaults"": " & excError.Message, excError)
        End Try
    End Function

    'Get the data from the entire table based on the Where clause
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsxDefaults
        ' Uses LIKE for string-valued parameters and equality for all other values, the same way
        ' GetDataSetLike does.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParamNames As New List(Of String)

            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The choice depends on the Value's runtime type, not on the parameter's
                    ' declared SqlDbType.
                    If TypeOf (spParam.Value) Is String Then
                        lstParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If (lstParamNames.Count > 0) Then strSQL = strSQL & " WHERE " & Join(lstParamNames.ToArray, " AND ")

            Using cnData As New SqlConnection(g_strConnectionString)
                cnData.Open()
                Using cmSQL As New SqlCommand(strSQL, cnData)
                    cmSQL.CommandTimeout = 30
                    cmSQL.Parameters.AddRange(aspParams)

                    Using daData As New SqlDataAdapter(cmSQL)

                        GetRecordLike = New clsDsxDefaults
                        daData.Fill(GetRecordLike, "xDefaults")

                    End Using

                End Using

                cnData.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw 'ignore

        Catch excError As Exception

            Throw New ApplicationException("clsDbxDefaults.GetRecord: Error retrieving data from table ""xDefaults"": " & excError.Message, excError)
        End Try
    End Function

    'Get the data from the table in the DataRow format
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection _
    ) As clsDbxDefaults.clsDrxDefaults
        ' Starts as Nothing so that an empty result returns Nothing rather than a row.
        Dim drData As clsDbxDefaults.clsDrxDefaults = Nothing
        Try
            Dim strSQL As String
            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            ' The caller's connection is never opened, closed or disposed here; if it is passed in
            ' closed, SqlDataAdapter.Fill opens it for the call and closes it again afterwards.
            Using cmSQL As New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30

                Using daData As New SqlDataAdapter(cmSQL)

                    Using dtData As New clsDbxDefaults.clsDtxDefaults
                        daData.Fill(dtData)
                        If (dtData.Rows.Count > 0) Then
                            ' Only the first row is kept; this query has no ORDER BY, so which row
                            ' comes first is left to the server.
                            drData = CType(dtData.Rows(0), clsDbxDefaults.clsDrxDefaults)
                        End If

                    End Using

                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw 'ignore

        Catch excError As Exception

            Throw New ApplicationException("clsDbxDefaults.GetDataRow: Error retrieving data from table ""xDefaults"": " & excError.Message, excError)
        End Try

        ' Reached only when no exception was thrown; the value is either the first row or Nothing.
        Return drData
    End Function

    'Get the data from the table based on the Where clause in the DataRow format
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDbxDefaults.clsDrxDefaults
        ' Returns the first row matching all parameters by equality, or Nothing when none match;
        ' with no parameters it behaves like the overload above.
        Dim drData As clsDbxDefaults.clsDrxDefaults = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParamNames As New List(Of String)

            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Each condition is built from the parameter name the same way as in
                    ' GetDataSet, so "@DefaultKey" becomes "[DefaultKey] = @DefaultKey".
                    lstParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstParamNames.Count > 0) Then strSQL = strSQL & " WHERE " & Join(lstParamNames.ToArray, " AND ")

            Using cmSQL As New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.AddRange(aspParams)

                Using daData As New SqlDataAdapter(cmSQL)

                    Using dtData As New clsDbxDefaults.clsDtxDefaults
                        daData.Fill(dtData)
                        If (dtData.Rows.Count > 0) Then
                            ' When several rows match, all are fetched but only the first is
                            ' returned.
                            drData = CType(dtData.Rows(0), clsDbxDefaults.clsDrxDefaults)
                        End If

                    End Using

                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw 'ignore

        Catch excError As Exception

            Throw New ApplicationException("clsDbxDefaults.GetDataRow: Error retrieving data from table ""xDefaults"": " & excError.Message, excError)
        End Try

        Return drData
    End Function

    'Get the data from the table based on the Where clause in the DataRow format
    Friend Shared Function GetDataRowLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDbxDefaults.clsDrxDefaults
        ' Returns the first row matched with LIKE for string values and equality for the rest, or
        ' Nothing when nothing matches.
        Dim drData As clsDbxDefaults.clsDrxDefaults = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParamNames As New List(Of String)

            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' A string value with no wildcard still goes through LIKE, so the value must
                    ' contain % or _ to match more than one key pattern.
                    If TypeOf (spParam.Value) Is String Then
                        lstParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If (lstParamNames.Count > 0) Then strSQL = strSQL & " WHERE " & Join(lstParamNames.ToArray, " AND ")

            Using cmSQL As New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.AddRange(aspParams)

                Using daData As New SqlDataAdapter(cmSQL)

                    Using dtData As New clsDbxDefaults.clsDtxDefaults
                        daData.Fill(dtData)
                        If (dtData.Rows.Count > 0) Then
                            drData = CType(dtData.Rows(0), clsDbxDefaults.clsDrxDefaults)
                        End If

                    End Using

                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw 'ignore

        Catch excError As Exception

            Throw New ApplicationException("clsDbxDefaults.GetDataRow: Error retrieving data from table ""xDefaults"": " & excError.Message, excError)
        End Try

        Return drData
    End Function

    'Get the data from the table by DefaultID in the DataRow format
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal lngDefaultID As Long _
    ) As clsDbxDefaults.clsDrxDefaults
        ' Returns the row with the given DefaultID, or Nothing when no row has that ID.
        Dim drData As clsDbxDefaults.clsDrxDefaults = Nothing
        Try
            Dim strSQL As String
            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] WHERE [DefaultID] = @DefaultID"
            Using cmSQL As New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                ' The ID is bound as a parameter, so the fixed query text never changes between
                ' calls.
                cmSQL.Parameters.AddWithValue("@DefaultID", lngDefaultID)

                Using daData As New SqlDataAdapter(cmSQL)

                    Using dtData As New clsDbxDefaults.clsDtxDefaults
                        daData.Fill(dtData)
                        If (dtData.Rows.Count > 0) Then
                            drData = CType(dtData.Rows(0), clsDbxDefaults.clsDrxDefaults)
                        End If

                    End Using

                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw 'ignore

        Catch excError As Exception

            Throw New ApplicationException("clsDbxDefaults.GetDataRow: Error retrieving data from table ""xDefaults"": " & excError.Message, excError)
        End Try

        Return drData
    End Function

    'Get the data from the table in the DataTable format
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection _
    ) As clsDbxDefaults.clsDtxDefaults
        ' Returns the whole table as a new typed table filled on the caller's connection; an empty
        ' table yields zero rows, not Nothing.
        Try
            Dim strSQL As String
            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            ' As with the DataRow methods, the caller owns the connection's state and lifetime.
            Using cmSQL As New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30

                Using daData As New SqlDataAdapter(cmSQL)
                    GetDataTable = New clsDbxDefaults.clsDtxDefaults
                    ' Fill loads the rows straight into the table object, with no dataset wrapped
                    ' around it.
                    daData.Fill(GetDataTable)

                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw 'ignore

        Catch excError As Exception

            Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & excError.Message, excError)
        End Try
    End Function

    'Get the data from the table in the DataTable format and assign the sort order
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection _
    ) As clsDbxDefaults.clsDtxDefaults
        Try
            Dim strSQL As String
            ' A blank order leaves the SQL unsorted; any other order must pass
            ' ValidateOrderByClause, and a rejection is wrapped by the Catch below.
            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & ValidateOrderByClause(strOrderBy))
            Using cmSQL As New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30

                Using daData As New SqlDataAdapter(cmSQL)
                    GetDataTableSort = New clsDbxDefaults.clsDtxDefaults
                    daData.Fill(GetDataTableSort)

                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw 'ignore

        Catch excError As Exception

            Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & excError.Message, excError)
        End Try
    End Function

    'Get the data from the table based on the Where clause in the DataTable format
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDbxDefaults.clsDtxDefaults
        ' Returns a table of all rows matching every parameter by equality; with no parameters it
        ' returns the whole table.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParamNames As New List(Of String)

            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            For Each spParam In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' A parameter missing its leading '@' throws before the command is created, so
                    ' the caller's connection is not touched.
                    lstParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstParamNames.Count > 0) Then strSQL = strSQL & " WHERE " & Join(lstParamNames.ToArray, " AND ")

            Using cmSQL As New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                ' Parameter names must match the placeholders added to the WHERE text above, which
                ' holds because both come from the same ParameterName.
                cmSQL.Parameters.AddRange(aspParams)

                Using daData As New SqlDataAdapter(cmSQL)
                    GetDataTable = New clsDbxDefaults.clsDtxDefaults
                    daData.Fill(GetDataTable)

                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            Throw 'ignore

        Catch excError As Exception

            Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & excError.Message, excError)
        End Try
    End Function

    'Accept only sort clauses made of the table's columns, each optionally followed by ASC or DESC
    Private Shared Function ValidateOrderByClause(ByVal strOrderBy As String) As String
        ' Blank or Nothing input is passed back as is, though every caller has already skipped
        ' blank orders.
        If (String.IsNullOrWhiteSpace(strOrderBy)) Then Return strOrderBy

        ' Only these three column names are accepted, whether or not they are bracketed.
        Const strColumn As String = "(?:DefaultID|DefaultKey|DefaultValue)"
        ' An optional table qualifier, written bracketed or plain, with spaces allowed around the
        ' dot, as in "[xDefaults] . DefaultKey".
        Const strTable As String = "(?:\[xDefaults\]|xDefaults)\s*\.\s*"
        ' The pattern is anchored at both ends, so an item must consist of nothing but one
        ' optional qualifier, one column and one optional direction, with surrounding spaces
        ' allowed.
        Dim strPattern As String = "^\s*(?:" & strTable & ")?(?:\[" & strColumn & "\]|" & strColumn & ")(?:\s+(?:ASC|DESC))?\s*$"

        ' Each comma-separated item is tested on its own: "DefaultKey DESC, xDefaults.[DefaultID]"
        ' passes as two items, while "DefaultKey," fails because its empty second item matches no
        ' column.
        For Each strItem As String In strOrderBy.Split(","c)
            ' IgnoreCase lets "defaultkey asc" pass, and CultureInvariant keeps that case folding
            ' the same under every culture setting.
            If (Not Regex.IsMatch(strItem, strPattern, RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant)) Then
                ' The message quotes the whole input rather than just the failing item.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The input is returned exactly as given, with its original spacing and case, because the
        ' checks above have already confirmed each item.
        Return strOrderBy
    End Function

#End Region

End Class
