' Loads the three columns of qLeadTime into a DataSet table named "qLeadTime", either by returning
' a new clsDsqLeadTime or by filling a DataSet the caller supplies. Filters are built from
' SqlParameter names: each "@Name" becomes "[Name] = @Name", and the conditions are joined with
' AND. The Like variants use LIKE instead of "=" when the value is a String. Sort variants append
' the caller's text after ORDER BY once CheckOrderBy6 has accepted it. Methods given a connection
' run on it, while Fill and FillSort without one open and dispose their own from
' g_strConnectionString.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbqLeadTime

#Region " Private Members "

    ''' <summary>
    ''' Accepts only a comma-separated list of column references and returns it unchanged, so
    ''' callers can paste it after ORDER BY. Each reference is a name of word characters or a
    ''' bracketed name, optionally dotted and optionally followed by ASC or DESC. For example
    ''' "[LeadTimeDescription] DESC, LeadTimeID" passes. "LeadTimeID + 1" and
    ''' "LEN(LeadTimeDescription)" fail, because "+" and parentheses fall outside the pattern.
    ''' </summary>
    Private Shared Function CheckOrderBy6(ByVal strOrderBy As String) As String
        ' The ^ and $ anchors make the whole string match, not just a prefix. A bracketed part may
        ' hold any character except "]", so "[Lead Time]" is accepted, while an unbracketed part
        ' cannot contain spaces.
        Const strPattern As String = "^\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?\s*(,\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?\s*)*$"
        ' A null or empty expression skips the check and gives "(SELECT NULL)", which keeps the
        ' ORDER BY clause valid without choosing a column. Matching ignores case, so "asc" and
        ' "Desc" are both accepted.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, strPattern, RegexOptions.IgnoreCase) Then
            ' Every caller reaches this inside its own Try, so the message arrives wrapped in a
            ' second ApplicationException carrying the caller's prefix. No SQL has been sent at
            ' this point.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        ' A whitespace-only string is not empty, and the pattern needs at least one name, so such
        ' input was already rejected by the throw above and never reaches this default.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
        Return strOrderBy
    End Function

#End Region	 ' Private Members


#Region " Constructors "
#End Region	 ' Constructors


#Region 	" Public Methods "

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqLeadTime
        Try
            Dim strSql As String
            Dim strParts As New List(Of String)

            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

            For Each spParam As SqlParameter In aspParams
                ' The name serves both as the placeholder and, after stripping "@", as the column
                ' name. A name without "@" could not be bound as a parameter, so it is refused
                ' before any SQL runs.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name, and the rest is only bracketed, not
                ' checked against the view's columns. A name that is not a qLeadTime column fails
                ' at execution and surfaces through the catch below.
                strParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            ' With no parameters no WHERE is added, and every row of qLeadTime is read.
            If strParts.Count > 0 Then
                strSql &= " WHERE " & Join(strParts.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE, so it is appended only after the filter text is
            ' complete.
            strSql &= " ORDER BY " & CheckOrderBy6(strOrderBy)
            ' SqlClient refuses to run a command on a connection with a pending local transaction
            ' unless the command carries that transaction, so it is passed through. Nothing is
            ' accepted when the caller has no transaction.
            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' After thirty seconds the query is cancelled, and the timeout error is wrapped by
                ' the catch below.
                cmdCommand.CommandTimeout = 30
                ' The very parameter objects the caller supplied are bound here, so their names
                ' are exactly the placeholders written into the WHERE text above.
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    GetDataSetSort = New clsDsqLeadTime
                    ' On the caller's connection, Fill opens it if it is closed and closes it
                    ' again afterwards, but leaves an already open connection open. Rows land in a
                    ' table named "qLeadTime" in the new dataset.
                    daAdapter.Fill(GetDataSetSort, "qLeadTime")
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not disguised as a data error by the
            ' general catch below.
            Throw
        Catch excError As Exception
            ' The original exception is kept as InnerException, and its message is also copied
            ' into the new text.
            Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Function

    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqLeadTime
        Try
            Dim strSql As String
            Dim strParts As New List(Of String)

            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice follows the .NET type of Value, not SqlDbType, so a Value of DBNull
                ' or Nothing takes the "=" branch. Under the default ANSI_NULLS setting, "= NULL"
                ' matches no rows.
                If TypeOf spParam.Value Is String Then
                    strParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If strParts.Count > 0 Then
                strSql &= " WHERE " & Join(strParts.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    GetDataSetLike = New clsDsqLeadTime
                    daAdapter.Fill(GetDataSetLike, "qLeadTime")
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE-for-String filter of GetDataSetLike with the validated ORDER BY of
    ''' GetDataSetSort, on the caller's connection and transaction.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqLeadTime
        Try
            Dim strSql As String
            Dim strParts As New List(Of String)

            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If strParts.Count > 0 Then
                strSql &= " WHERE " & Join(strParts.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & CheckOrderBy6(strOrderBy)
            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    GetDataSetLikeSort = New clsDsqLeadTime
                    daAdapter.Fill(GetDataSetLikeSort, "qLeadTime")
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Returns a new clsDsqLeadTime with the rows whose LeadTimeID equals lngLeadTimeID. An ID with
    ''' no row gives an empty result rather than an error.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal lngLeadTimeID As Long) As clsDsqLeadTime
        Try
            Dim strSql As String

            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                " FROM [qLeadTime] WHERE [LeadTimeID] = @LeadTimeID"

            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' AddWithValue infers SqlDbType.BigInt from the Long argument.
                cmdCommand.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)

                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    GetDataSet = New clsDsqLeadTime
                    daAdapter.Fill(GetDataSet, "qLeadTime")
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetDataSet: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Function


    ''' <summary>
    ''' Builds the same query and result as GetDataSet for a single ID; only the prefix of the
    ''' wrapped error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal lngLeadTimeID As Long) As clsDsqLeadTime
        Try
            Dim strSql As String

            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                " FROM [qLeadTime] WHERE [LeadTimeID] = @LeadTimeID"

            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                cmdCommand.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)

                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    GetRecord = New clsDsqLeadTime
                    daAdapter.Fill(GetRecord, "qLeadTime")
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetRecord: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Applies the equality filter over the given parameters, as GetDataSetSort does, but with no
    ''' ORDER BY. With no parameters it returns the whole of qLeadTime.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqLeadTime
        Try
            Dim strSql As String
            Dim strParts As New List(Of String)

            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                " FROM [qLeadTime]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            If strParts.Count > 0 Then
                strSql &= " WHERE " & Join(strParts.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    GetRecord = New clsDsqLeadTime
                    daAdapter.Fill(GetRecord, "qLeadTime")
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetRecord: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Builds the query the same way as GetDataSetLike, with String values matched by LIKE and
    ''' others by "=", and returns the rows unsorted; only the error prefix differs.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqLeadTime
        Try
            Dim strSql As String
            Dim strParts As New List(Of String)

            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                " FROM [qLeadTime]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If strParts.Count > 0 Then
                strSql &= " WHERE " & Join(strParts.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    GetRecordLike = New clsDsqLeadTime
                    daAdapter.Fill(GetRecordLike, "qLeadTime")
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqLeadTime.GetRecord: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Reads all of qLeadTime into the caller's DataSet on a connection of its own. Fill creates
    ''' the "qLeadTime" table if the DataSet lacks it and otherwise adds to it. Calling twice
    ''' therefore appends the rows again, unless that table has a primary key, in which case
    ''' matching rows are updated instead.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSql As String

            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                " FROM [qLeadTime]"

            ' The connection lives only inside this Using, so it is released even when Open or
            ' Fill throws. No transaction is involved.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' Opening first means Fill finds the connection open and leaves it to the Close
                ' below, instead of opening and closing it itself.
                scConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 30
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "qLeadTime")
                    End Using
                End Using
                ' This line is reached only on success; on an exception, End Using still disposes,
                ' and so closes, the connection.
                scConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Works like Fill(dsDataSet) but with the caller's ORDER BY. The sort is checked by
    ''' CheckOrderBy6 before the connection is opened, so a rejected sort costs no round trip.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strSql As String

            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                " FROM [qLeadTime] ORDER BY " & CheckOrderBy6(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 30
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "qLeadTime")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Sub


    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim strParts As New List(Of String)

            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                " FROM [qLeadTime]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            If strParts.Count > 0 Then
                strSql &= " WHERE " & Join(strParts.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 30
                    ' Binds the caller's parameter objects to the placeholders written into the
                    ' WHERE text.
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "qLeadTime")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the equality filter plus a validated sort on a connection of its own. With no
    ''' parameters and an empty strOrderBy, it reads every row ordered by "(SELECT NULL)", that is,
    ''' in no defined order.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim strParts As New List(Of String)

            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                " FROM [qLeadTime]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            If strParts.Count > 0 Then
                strSql &= " WHERE " & Join(strParts.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & CheckOrderBy6(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "qLeadTime")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Own-connection form of GetDataSetLike: String values are compared with LIKE using whatever
    ''' wildcards the caller put in them, other values with "=", and no sort is applied.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim strParts As New List(Of String)

            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                " FROM [qLeadTime]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If strParts.Count > 0 Then
                strSql &= " WHERE " & Join(strParts.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "qLeadTime")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Own-connection form of GetDataSetLikeSort. The ORDER BY text is validated before the
    ''' connection is opened.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim strParts As New List(Of String)

            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                " FROM [qLeadTime]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If strParts.Count > 0 Then
                strSql &= " WHERE " & Join(strParts.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & CheckOrderBy6(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "qLeadTime")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Sub


    ''' <summary>
    ''' Adds to the caller's DataSet the rows whose LeadTimeID equals lngLeadTimeID, using a
    ''' connection of its own. An ID with no match adds no rows and raises no error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngLeadTimeID As Long)
        Try
            Dim strSql As String

            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                " FROM [qLeadTime] WHERE [LeadTimeID] = @LeadTimeID"

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 30

                    cmdCommand.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "qLeadTime")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same key filter with an ORDER BY appended after it. The sort text is still checked
    ''' by CheckOrderBy6, even though it only orders rows sharing one LeadTimeID.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngLeadTimeID As Long)
        Try
            Dim strSql As String

            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                " FROM [qLeadTime] WHERE [LeadTimeID] = @LeadTimeID ORDER BY " & CheckOrderBy6(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 30

                    cmdCommand.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "qLeadTime")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Reads all of qLeadTime through the caller's connection without a transaction. Fill opens a
    ''' closed connection and closes it afterwards, and leaves an open one open. If that connection
    ''' has a pending local transaction, SqlClient rejects the command because none is attached.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim strSql As String

            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                " FROM [qLeadTime]"

            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "qLeadTime")
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Sorted form of the previous method on the caller's connection, with the same transaction
    ''' rule. The sort text is checked before the command is created.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim strSql As String
            strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive]" & _
                " FROM [qLeadTime] ORDER BY " & CheckOrderBy6(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "qLeadTime")
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbqLeadTime.Fill: Error retrieving data from table " & """qLeadTime""" & ": " & excError.Message, excError)
        End Try
    End Sub

#End Region	' Public Methods

End Class	' clsDbqLeadTime
