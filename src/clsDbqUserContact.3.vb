' Reads rows with the columns UserContactID, ContactID and UserID from [qUserContact] into a typed
' clsDsqUserContact dataset, a clsDtqUserContact table or a single clsDrqUserContact row. Each
' query method builds a SELECT string. It may add a WHERE clause made from the names of the
' SqlParameter objects passed in, and an ORDER BY list that GetOrderByClause checks against the
' three known columns before it is appended. The dataset methods create and dispose their own
' connection from g_strConnectionString, while the row and table methods run on a connection the
' caller supplies and keeps. Any failure other than ThreadAbortException is rethrown as an
' ApplicationException that keeps the original error as its InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqUserContact
#Region "Data retrieval methods"
    ''' <summary>
    ''' Return a clsDsqUserContact object filled with all records.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsqUserContact
        Try
            ' GetOrderByClause turns the caller's text into a list of bracketed, known column
            ' names, so "userid desc" becomes "[UserID] DESC". It runs before any SQL is built or
            ' any connection opened, so a bad sort string fails without touching the database, and
            ' the Catch below wraps that error too.
            strOrderBy = GetOrderByClause(strOrderBy)
            Dim strWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            ' Each parameter adds one equality test whose column is the parameter name without its
            ' '@'. The caller's parameter names must therefore be column names of qUserContact.
            ' With no parameters the loop adds nothing and every row is read.
            For Each spCurrent As SqlParameter In aspParams

                ' The same name serves both as the SQL placeholder and, once trimmed, as the
                ' column name, so it needs the '@' prefix to be read as a placeholder after the
                ' "=".
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name, so "@UserID" yields the test
                ' "[UserID] = @UserID".
                strWhere.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
            Next

            ' With @ContactID and @UserID passed, this appends " WHERE [ContactID] = @ContactID
            ' AND [UserID] = @UserID", with terms in array order. The Count test keeps an empty
            ' WHERE out of the SQL when no parameters were given.
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' ORDER BY must follow WHERE. strOrderBy is already the checked list, so only known
            ' column names and ASC or DESC reach the command text.
            strSQL &= " ORDER BY " & strOrderBy

            Dim dstDataSet As clsDsqUserContact = Nothing

            ' The connection is created and disposed inside this method, so the caller needs no
            ' connection of its own. The returned dataset keeps its rows after the connection is
            ' gone.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The query may run for up to thirty seconds. A timeout raises a SqlException,
                    ' which the Catch below wraps like any other error.
                    scCommand.CommandTimeout = 30
                    ' The parameter objects named in the WHERE text also supply the values. A
                    ' SqlParameter can belong to only one parameter collection at a time, so
                    ' objects still attached to another command make AddRange throw.
                    scCommand.Parameters.AddRange(aspParams)

                    Using dapAdapter As New SqlDataAdapter(scCommand)
                        dstDataSet = New clsDsqUserContact()
                        ' Fill loads the dataset's table named "qUserContact". When nothing
                        ' matches, the dataset still comes back, holding an empty table rather
                        ' than Nothing.
                        dapAdapter.Fill(dstDataSet, "qUserContact")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dstDataSet
        Catch eCurrent As Threading.ThreadAbortException
            ' ThreadAbortException passes through unchanged so it is not wrapped like other
            ' errors.
            Throw
        Catch eCurrent As Exception
            ' Every other failure, including the '@' and sort checks thrown above, becomes an
            ' ApplicationException whose message names the source table and whose InnerException
            ' keeps the original error.
            Throw New ApplicationException(String.Concat("clsDbqUserContact.GetDataSet: Error retrieving data from table ""qUserContact"": ", eCurrent.Message), eCurrent)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsqUserContact object filled with all records.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsqUserContact
        ' This follows the same flow as the unsorted parameter query, except that each parameter's
        ' value type picks the operator. No ORDER BY is added, so row order is whatever the server
        ' returns.
        Try
            Dim strWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spCurrent As SqlParameter In aspParams

                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' A String value selects LIKE, and any other value, including Nothing or DBNull,
                ' selects "=". LIKE adds no wildcards, so the value "12%" matches text starting
                ' with "12", while a string with no % or _ behaves like an exact match.
                If TypeOf spCurrent.Value Is String Then
                    strWhere.Add("[" & spCurrent.ParameterName.Trim("@") & "] LIKE " & spCurrent.ParameterName)
                Else
                    strWhere.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
                End If
            Next

            ' With @UserID = 3 (Integer) and @ContactID = "4%", the SQL gains " WHERE [UserID] =
            ' @UserID AND [ContactID] LIKE @ContactID".
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Dim dstDataSet As clsDsqUserContact = Nothing

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The operator was chosen from each value when the text was built, so changing
                    ' a parameter's Value after this point does not change the operator in the
                    ' SQL.
                    scCommand.Parameters.AddRange(aspParams)

                    Using dapAdapter As New SqlDataAdapter(scCommand)
                        dstDataSet = New clsDsqUserContact()
                        ' Fill creates no new table name; it loads the same "qUserContact" table
                        ' that the other dataset methods use.
                        dapAdapter.Fill(dstDataSet, "qUserContact")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dstDataSet
        Catch eCurrent As Threading.ThreadAbortException
            Throw
        Catch eCurrent As Exception
            Throw New ApplicationException(String.Concat("clsDbqUserContact.GetDataSet: Error retrieving data from table ""qUserContact"": ", eCurrent.Message), eCurrent)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsqUserContact object filled with all records.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsqUserContact
        Try
            ' The sort text is checked before the parameters are examined, so an invalid sort
            ' fails first, even when a parameter name also lacks its '@'.
            strOrderBy = GetOrderByClause(strOrderBy)
            Dim strWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spCurrent As SqlParameter In aspParams

                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' The operator is chosen by the same rule as in GetDataSetLike: LIKE for String
                ' values and "=" for everything else.
                If TypeOf spCurrent.Value Is String Then
                    strWhere.Add("[" & spCurrent.ParameterName.Trim("@") & "] LIKE " & spCurrent.ParameterName)
                Else
                    strWhere.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Example: strOrderBy "contactid" with @UserID = 3 gives "... WHERE [UserID] = @UserID
            ' ORDER BY [ContactID]". Without parameters the ORDER BY follows the FROM clause
            ' directly.
            strSQL &= " ORDER BY " & strOrderBy

            Dim dstDataSet As clsDsqUserContact = Nothing

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using dapAdapter As New SqlDataAdapter(scCommand)
                        dstDataSet = New clsDsqUserContact()
                        dapAdapter.Fill(dstDataSet, "qUserContact")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dstDataSet
        Catch eCurrent As Threading.ThreadAbortException
            Throw
        Catch eCurrent As Exception
            Throw New ApplicationException(String.Concat("clsDbqUserContact.GetDataSet: Error retrieving data from table ""qUserContact"": ", eCurrent.Message), eCurrent)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsqUserContact object filled with data read from the database.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal lngUserContactID As Long) As clsDsqUserContact
        Try
            ' The key is bound as @UserContactID and never pasted into the text. The dataset's
            ' table holds the rows whose UserContactID equals the argument, or no rows when
            ' nothing matches.
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] WHERE [UserContactID] = @UserContactID"
            Dim dstDataSet As clsDsqUserContact = Nothing

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue takes the parameter type from the Long argument, which maps to
                    ' SQL Server bigint.
                    scCommand.Parameters.AddWithValue("@UserContactID", lngUserContactID)

                    Using dapAdapter As New SqlDataAdapter(scCommand)
                        dstDataSet = New clsDsqUserContact()
                        dapAdapter.Fill(dstDataSet, "qUserContact")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dstDataSet
        Catch eCurrent As Threading.ThreadAbortException
            Throw
        Catch eCurrent As Exception
            Throw New ApplicationException(String.Concat("clsDbqUserContact.GetDataSet: Error retrieving data from table ""qUserContact"": ", eCurrent.Message), eCurrent)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsqUserContact object filled with data read from the database.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngUserContactID As Long) As clsDsqUserContact
        Try
            strOrderBy = GetOrderByClause(strOrderBy)
            ' The ORDER BY text comes from GetOrderByClause, so it holds only bracketed known
            ' columns. It affects the result only when more than one row shares the requested
            ' UserContactID.
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] WHERE [UserContactID] = @UserContactID ORDER BY " & strOrderBy
            Dim dstDataSet As clsDsqUserContact = Nothing

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The ID is bound as a parameter here, while the ORDER BY list is the only
                    ' part concatenated into the SQL.
                    scCommand.Parameters.AddWithValue("@UserContactID", lngUserContactID)

                    Using dapAdapter As New SqlDataAdapter(scCommand)
                        dstDataSet = New clsDsqUserContact()
                        dapAdapter.Fill(dstDataSet, "qUserContact")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dstDataSet
        Catch eCurrent As Threading.ThreadAbortException
            Throw
        Catch eCurrent As Exception
            Throw New ApplicationException(String.Concat("clsDbqUserContact.GetDataSet: Error retrieving data from table ""qUserContact"": ", eCurrent.Message), eCurrent)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsqUserContact object filled with data read from the database.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal lngUserContactID As Long) As clsDsqUserContact
        Try
            ' This runs the same query as GetDataSet(Long) and returns the same dataset shape;
            ' only the error message prefix in the Catch differs.
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] WHERE [UserContactID] = @UserContactID"
            Dim dstDataSet As clsDsqUserContact = Nothing

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The ID travels as a bigint parameter, just as in GetDataSet(Long).
                    scCommand.Parameters.AddWithValue("@UserContactID", lngUserContactID)

                    Using dapAdapter As New SqlDataAdapter(scCommand)
                        dstDataSet = New clsDsqUserContact()
                        dapAdapter.Fill(dstDataSet, "qUserContact")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dstDataSet
        Catch eCurrent As Threading.ThreadAbortException
            Throw
        Catch eCurrent As Exception
            Throw New ApplicationException(String.Concat("clsDbqUserContact.GetRecord: Error retrieving data from table ""qUserContact"": ", eCurrent.Message), eCurrent)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsqUserContact object filled with all records using the specified WHERE criteria.
    ''' </summary>
    ''' <param name="aspParams">All SqlParameter objects get placed into a WHERE clause</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsqUserContact
        Try
            Dim strWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            ' This overload keeps every term an equality test, even for String values, unlike
            ' GetRecordLike.
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spCurrent As SqlParameter In aspParams

                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                strWhere.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
            Next

            If strWhere.Count > 0 Then
                ' When no parameters are passed, the SQL has no WHERE clause and every row of
                ' qUserContact is returned.
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Dim dstDataSet As clsDsqUserContact = Nothing

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The parameters bound here must be the same objects whose names built the
                    ' WHERE text, or the placeholders would have no values.
                    scCommand.Parameters.AddRange(aspParams)

                    Using dapAdapter As New SqlDataAdapter(scCommand)
                        dstDataSet = New clsDsqUserContact()
                        dapAdapter.Fill(dstDataSet, "qUserContact")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dstDataSet
        Catch eCurrent As Threading.ThreadAbortException
            Throw
        Catch eCurrent As Exception
            Throw New ApplicationException(String.Concat("clsDbqUserContact.GetRecord: Error retrieving data from table ""qUserContact"": ", eCurrent.Message), eCurrent)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsqUserContact object filled with all records using the specified WHERE criteria with the LIKE operator.
    ''' </summary>
    ''' <param name="aspParams">All SqlParameter objects get placed into a WHERE clause</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsqUserContact
        Try
            Dim strWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spCurrent As SqlParameter In aspParams

                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' A String value yields LIKE and any other value yields "=", so the caller must
                ' put % or _ into string values to get pattern matching.
                If TypeOf spCurrent.Value Is String Then
                    strWhere.Add("[" & spCurrent.ParameterName.Trim("@") & "] LIKE " & spCurrent.ParameterName)
                Else
                    strWhere.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                ' The terms are joined with AND, so a row must satisfy every parameter to be
                ' returned.
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Dim dstDataSet As clsDsqUserContact = Nothing

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using dapAdapter As New SqlDataAdapter(scCommand)
                        dstDataSet = New clsDsqUserContact()
                        dapAdapter.Fill(dstDataSet, "qUserContact")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dstDataSet
        Catch eCurrent As Threading.ThreadAbortException
            Throw
        Catch eCurrent As Exception
            Throw New ApplicationException(String.Concat("clsDbqUserContact.GetRecord: Error retrieving data from table ""qUserContact"": ", eCurrent.Message), eCurrent)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDrqUserContact object filled with data read from the database.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbqUserContact.clsDrqUserContact
        ' The method runs on the caller's connection and never opens, closes or disposes it, so
        ' the connection's ownership and lifetime stay with the caller.
        Try
            Dim drqUserContact As clsDrqUserContact = Nothing
            ' There is no WHERE clause, so every row is read into the table and all but the first
            ' are then discarded.
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using dapDataAdapter As New SqlDataAdapter(scCommand)

                    Using dttDataTable As New clsDbqUserContact.clsDtqUserContact()
                        ' Fill opens a closed connection for the duration of the call and closes
                        ' it again; a connection that is already open is left open.
                        dapDataAdapter.Fill(dttDataTable)

                        ' The first filled row is cast to the typed row class. With zero rows the
                        ' result stays Nothing, so callers must check for Nothing. Without ORDER
                        ' BY, which row counts as first depends on the server.
                        If dttDataTable.Rows.Count > 0 Then drqUserContact = dttDataTable.Rows(0)
                    End Using
                End Using
            End Using

            Return drqUserContact
        Catch eCurrent As Threading.ThreadAbortException
            Throw
        Catch eCurrent As Exception
            Throw New ApplicationException(String.Concat("clsDbqUserContact.GetDataRow: Error retrieving data from table ""qUserContact"": ", eCurrent.Message), eCurrent)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDrqUserContact object filled with the first record found when using the specified WHERE criteria (params).
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbqUserContact.clsDrqUserContact
        Try
            Dim drqUserContact As clsDrqUserContact = Nothing
            Dim strWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spCurrent As SqlParameter In aspParams

                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' Only equality terms are built here; string patterns need GetDataRowLike.
                strWhere.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using dapDataAdapter As New SqlDataAdapter(scCommand)

                    Using dttDataTable As New clsDbqUserContact.clsDtqUserContact()
                        dapDataAdapter.Fill(dttDataTable)

                        ' Only the first matching row is returned, even when the filter matches
                        ' several; zero matches give Nothing.
                        If dttDataTable.Rows.Count > 0 Then drqUserContact = dttDataTable.Rows(0)
                    End Using
                End Using
            End Using

            Return drqUserContact
        Catch eCurrent As Threading.ThreadAbortException
            Throw
        Catch eCurrent As Exception
            Throw New ApplicationException(String.Concat("clsDbqUserContact.GetDataRow: Error retrieving data from table ""qUserContact"": ", eCurrent.Message), eCurrent)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDrqUserContact object filled with the first record found when using the specified WHERE criteria (params) with the LIKE operator.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbqUserContact.clsDrqUserContact
        Try
            Dim drqUserContact As clsDrqUserContact = Nothing
            Dim strWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spCurrent As SqlParameter In aspParams

                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' The operator follows the value type as in the other Like methods: a String gets
                ' LIKE, and any other type gets "=".
                If TypeOf spCurrent.Value Is String Then
                    strWhere.Add("[" & spCurrent.ParameterName.Trim("@") & "] LIKE " & spCurrent.ParameterName)
                Else
                    strWhere.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using dapDataAdapter As New SqlDataAdapter(scCommand)

                    Using dttDataTable As New clsDbqUserContact.clsDtqUserContact()
                        dapDataAdapter.Fill(dttDataTable)

                        ' As in the other row methods, zero matches leave the result as Nothing
                        ' and the rest of the matching rows are discarded.
                        If dttDataTable.Rows.Count > 0 Then drqUserContact = dttDataTable.Rows(0)
                    End Using
                End Using
            End Using

            Return drqUserContact
        Catch eCurrent As Threading.ThreadAbortException
            Throw
        Catch eCurrent As Exception
            Throw New ApplicationException(String.Concat("clsDbqUserContact.GetDataRow: Error retrieving data from table ""qUserContact"": ", eCurrent.Message), eCurrent)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDrqUserContact object filled with data read from the database.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngUserContactID As Long) As clsDbqUserContact.clsDrqUserContact
        Try
            Dim drqUserContact As clsDrqUserContact = Nothing
            ' At most the first row with this UserContactID is returned, and Nothing when the ID
            ' does not exist.
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] WHERE [UserContactID] = @UserContactID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@UserContactID", lngUserContactID)

                Using dapDataAdapter As New SqlDataAdapter(scCommand)

                    Using dttDataTable As New clsDbqUserContact.clsDtqUserContact()
                        dapDataAdapter.Fill(dttDataTable)

                        ' Rows(0) is read only after the count check, so an empty result never
                        ' raises an index error here.
                        If dttDataTable.Rows.Count > 0 Then drqUserContact = dttDataTable.Rows(0)
                    End Using
                End Using
            End Using

            Return drqUserContact
        Catch eCurrent As Threading.ThreadAbortException
            Throw
        Catch eCurrent As Exception
            Throw New ApplicationException(String.Concat("clsDbqUserContact.GetDataRow: Error retrieving data from table ""qUserContact"": ", eCurrent.Message), eCurrent)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDtqUserContact object filled with data read from the database.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDbqUserContact.clsDtqUserContact
        Try
            Dim dttDataTable As clsDtqUserContact = Nothing
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using dapDataAdapter As New SqlDataAdapter(scCommand)
                    ' The table is created only after the command and adapter exist, so if their
                    ' construction fails, the method throws rather than returning Nothing.
                    dttDataTable = New clsDbqUserContact.clsDtqUserContact()
                    ' Every row of qUserContact is loaded. An empty source yields an empty table,
                    ' not Nothing.
                    dapDataAdapter.Fill(dttDataTable)
                End Using
            End Using

            Return dttDataTable
        Catch eCurrent As Threading.ThreadAbortException
            Throw
        Catch eCurrent As Exception
            Throw New ApplicationException(String.Concat("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": ", eCurrent.Message), eCurrent)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDtqUserContact object filled with data read from the database.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDbqUserContact.clsDtqUserContact
        Try
            ' The sort is checked before the command is created, so a bad sort string fails before
            ' the caller's connection is used.
            strOrderBy = GetOrderByClause(strOrderBy)
            Dim dttDataTable As clsDtqUserContact = Nothing
            ' Only the checked list is appended, for example "ORDER BY [UserID] DESC,
            ' [ContactID]".
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using dapDataAdapter As New SqlDataAdapter(scCommand)
                    dttDataTable = New clsDbqUserContact.clsDtqUserContact()
                    dapDataAdapter.Fill(dttDataTable)
                End Using
            End Using

            Return dttDataTable
        Catch eCurrent As Threading.ThreadAbortException
            Throw
        Catch eCurrent As Exception
            Throw New ApplicationException(String.Concat("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": ", eCurrent.Message), eCurrent)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDtqUserContact object filled with data read from the database.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbqUserContact.clsDtqUserContact
        Try
            Dim dttDataTable As clsDtqUserContact = Nothing
            Dim strWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spCurrent As SqlParameter In aspParams

                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' Each parameter name supplies both the column and the placeholder, so
                ' "@ContactID" produces "[ContactID] = @ContactID".
                strWhere.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using dapDataAdapter As New SqlDataAdapter(scCommand)
                    dttDataTable = New clsDbqUserContact.clsDtqUserContact()
                    ' The table holds every matching row, possibly none, and is returned to the
                    ' caller, who then owns it.
                    dapDataAdapter.Fill(dttDataTable)
                End Using
            End Using

            Return dttDataTable
        Catch eCurrent As Threading.ThreadAbortException
            Throw
        Catch eCurrent As Exception
            Throw New ApplicationException(String.Concat("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": ", eCurrent.Message), eCurrent)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDtqUserContact object filled with data read from the database.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbqUserContact.clsDtqUserContact
        Try
            ' The sort text is checked first, before the parameter names are examined or the
            ' connection is used.
            strOrderBy = GetOrderByClause(strOrderBy)
            Dim dttDataTable As clsDtqUserContact = Nothing
            Dim strWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

            For Each spCurrent As SqlParameter In aspParams

                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                strWhere.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' This is appended after the optional WHERE, so with no parameters the SQL reads
            ' "SELECT ... FROM [qUserContact] ORDER BY ...".
            strSQL &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using dapDataAdapter As New SqlDataAdapter(scCommand)
                    dttDataTable = New clsDbqUserContact.clsDtqUserContact()
                    dapDataAdapter.Fill(dttDataTable)
                End Using
            End Using

            Return dttDataTable
        Catch eCurrent As Threading.ThreadAbortException
            Throw
        Catch eCurrent As Exception
            Throw New ApplicationException(String.Concat("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": ", eCurrent.Message), eCurrent)
        End Try
    End Function

    ''' <summary>
    ''' Builds an ORDER BY list from columns of [qUserContact], each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String
        ' These are the only accepted names, in canonical casing. The output always uses these
        ' spellings, so "userid" comes out as [UserID].
        Dim astrColumns() As String = {"UserContactID", "ContactID", "UserID"}
        Dim lstTerms As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)

        ' Each comma-separated item is one sort term. A Nothing argument fails here with a
        ' NullReferenceException, which the calling methods wrap in an ApplicationException.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splitting on spaces and tabs with RemoveEmptyEntries tolerates extra whitespace, so
            ' "  UserID   desc " yields exactly two parts.
            Dim astrParts() As String = strItem.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)

            ' Zero parts means an empty item, as from "" or the trailing comma in "UserID,", and
            ' three or more means extra words, as in "UserID DESC x". Both are rejected, so only a
            ' column and an optional direction get through.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            Dim strColumn As String = astrParts(0)
            ' Enclosing brackets are stripped so "[ContactID]" and "ContactID" are treated alike.
            ' "[ContactID" keeps its bracket and then fails the column lookup.
            If strColumn.Length > 1 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            ' Names are compared ordinally and without regard to case. Array.Find returns Nothing
            ' when no name matches.
            Dim strMatch As String = Array.Find(astrColumns, Function(strName) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid sort column: " & astrParts(0))
            End If

            ' The bracketed name is rebuilt from the list entry rather than from the input, so the
            ' caller's text never reaches the SQL directly.
            Dim strTerm As String = "[" & strMatch & "]"
            If astrParts.Length = 2 Then
                ' Only ASC or DESC is accepted, in any casing, and is written in upper case. A
                ' term with no direction gets the server's default ascending order.
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strTerm &= " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
                End If
            End If

            lstTerms.Add(strTerm)
        Next

        ' Example: "contactid desc, [userid]" becomes "[ContactID] DESC, [UserID]", which the
        ' callers append after " ORDER BY ".
        Return Join(lstTerms.ToArray, ", ")
    End Function
#End Region

End Class
