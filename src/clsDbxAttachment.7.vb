' Reads rows of the xAttachment table into a caller's DataSet, under the table name "xAttachment",
' and deletes rows from that table. The Fill, FillSort, FillLike and FillLikeSort overloads differ
' in four ways: whether they filter by one AttachmentID or by a set of SqlParameters, whether
' string parameters compare with LIKE, whether a caller-supplied sort passes through
' ValidatedOrderBy into an ORDER BY, and whether the command joins a SqlTransaction. The
' parameter-driven overloads turn each parameter name, such as "@ForeignID", into a column test,
' so the names must match columns of the table. The Delete overloads either use the caller's open
' connection or open their own from g_strConnectionString. Every failure except
' ThreadAbortException reaches the caller as an ApplicationException that wraps the original.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxAttachment

#Region "Fill"

    ''' <summary>
    ''' Fill the DataTable "xAttachment"
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill</param>
    ''' <param name="strOrderBy">The String to sort OrderBy by</param>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        ' The Try also covers building the query. An ArgumentException from ValidatedOrderBy for a
        ' bad or empty sort string therefore reaches the caller as an ApplicationException whose
        ' message starts "clsDbxAttachment.Fill:" and whose InnerException holds the original.
        Try
            ' The sort text is spliced in only after ValidatedOrderBy has rebuilt it from known
            ' column names and ASC/DESC, so "foreignid desc" becomes "ORDER BY [ForeignID] DESC".
            Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] " & _
                    "FROM [xAttachment] " & _
                    "ORDER BY " & ValidatedOrderBy(strOrderBy)

            ' No transaction is attached here, so ADO.NET rejects the command if the caller's
            ' connection has a pending SqlTransaction; the stTransaction overloads cover that
            ' case.
            Using cmdCommand As New SqlCommand(strSql, scConnection)
                ' After thirty seconds the command is abandoned with a SqlException, which the
                ' Catch below then wraps.
                cmdCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    ' SqlDataAdapter.Fill opens a closed connection and closes it again
                    ' afterwards, and leaves an already open one open. Rows are appended to an
                    ' existing "xAttachment" table, or merged by key if that table has a primary
                    ' key, so calling twice without clearing can duplicate rows.
                    daDataAdapter.Fill(dsDataSet, "xAttachment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' The abort is rethrown unchanged so it is not turned into a data error; the runtime
            ' would raise it again at the end of the Catch in any case.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the DataTable "xAttachment"
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill</param>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Each parameter both supplies a value and names the column it tests, so passing no
        ' parameters returns the whole table.
        Try
            Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] " & _
                    "FROM [xAttachment]"

            Dim strWheres As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' Without the leading '@' the clause would read "[ForeignID] = ForeignID" and
                ' compare the column with itself rather than with a value. The
                ' ApplicationException raised here is caught below and wrapped a second time.
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A parameter named "@ForeignID" yields "[ForeignID] = @ForeignID". Trim strips
                ' '@' from both ends of the name, and the bracketed result goes into the SQL as
                ' written, so it must match an xAttachment column or the server reports an invalid
                ' column name.
                strWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Clauses are joined with AND, so @ForeignID = 5 with @AttachmentTypeID = 2 gives
            ' "WHERE [ForeignID] = @ForeignID AND [AttachmentTypeID] = @AttachmentTypeID" and
            ' matches only rows meeting both. With zero parameters the WHERE is left out.
            If strWheres.Count > 0 Then strSql &= " WHERE " & Join(strWheres.ToArray(), " AND ")

            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached to this command. ADO.NET
                ' rejects with an ArgumentException any parameter that already belongs to another
                ' command's collection.
                cmdCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xAttachment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the DataTable "xAttachment"
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill</param>
    ''' <param name="strOrderBy">The String to sort OrderBy by</param>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Builds the same filter as Fill with parameters, then appends the validated ORDER BY. The
        ' WHERE has to come before the ORDER BY for the statement to parse.
        Try
            Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] " & _
                    "FROM [xAttachment]"

            Dim strWheres As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strWheres.Count > 0 Then strSql &= " WHERE " & Join(strWheres.ToArray(), " AND ")

            ' An empty or Nothing strOrderBy throws here, so callers that want no ordering use the
            ' non-Sort overloads.
            strSql &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xAttachment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message prefix reads "clsDbxAttachment.Fill" in the sort variants too, so the
            ' stack trace, not the message, identifies which overload failed.
            Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the DataTable "xAttachment"
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill</param>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    ''' <remarks>Performs a LIKE lookup on string values</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Works like Fill with parameters, except that each parameter whose Value is a String is
        ' compared with LIKE. The value must carry its own wildcards: "%.pdf" matches file names
        ' ending in ".pdf", while a plain "report" matches only that text.
        Try
            Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] " & _
                    "FROM [xAttachment]"

            Dim strWheres As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TypeOf returns False for Nothing and for DBNull.Value, so those parameters fall
                ' through to an equality test, as numeric ones do.
                If TypeOf spParam.Value Is String Then
                    strWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strWheres.Count > 0 Then strSql &= " WHERE " & Join(strWheres.ToArray(), " AND ")

            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xAttachment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the DataTable "xAttachment"
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill</param>
    ''' <param name="strOrderBy">The String to sort OrderBy by</param>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    ''' <remarks>Performs a LIKE lookup on string values</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Applies the LIKE-on-strings filter of FillLike and then the validated ORDER BY of
        ' FillSort, in that order.
        Try
            Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] " & _
                    "FROM [xAttachment]"

            Dim strWheres As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on SqlDbType, so a
                ' parameter declared as NVarChar whose Value is still unset gets "=" rather than
                ' LIKE.
                If TypeOf spParam.Value Is String Then
                    strWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strWheres.Count > 0 Then strSql &= " WHERE " & Join(strWheres.ToArray(), " AND ")

            strSql &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xAttachment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the DataTable "xAttachment" based on the Primary Key(s)
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill</param>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngAttachmentID As Long)
        ' Looks up a single AttachmentID. An ID with no matching row adds nothing and raises no
        ' error, so callers detect a miss by checking the row count of the "xAttachment" table.
        Try
            Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] " & _
                    "FROM [xAttachment] " & _
                    "WHERE [AttachmentID] = @AttachmentID"

            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, which gives a bigint parameter.
                cmdCommand.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xAttachment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the DataTable "xAttachment" based on the Primary Key(s)
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill</param>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngAttachmentID As Long)
        ' Even a lookup by key needs a valid sort string; an empty one fails in ValidatedOrderBy
        ' before any query is sent.
        Try
            Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] " & _
                    "FROM [xAttachment] " & _
                    "WHERE [AttachmentID] = @AttachmentID ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xAttachment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the DataTable "xAttachment"
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill</param>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    ''' <param name="stTransaction">The SqlTransaction to enroll when updating the Database</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' Reads every row of the table within the given transaction, so rows written earlier in
        ' the same uncommitted transaction are visible here.
        Try
            Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] " & _
                    "FROM [xAttachment]"

            ' The transaction must belong to scConnection, or ADO.NET rejects the command. Passing
            ' Nothing works only while the connection has no pending transaction.
            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    ' Fill neither commits nor rolls back, so ending the transaction stays with
                    ' the caller.
                    daDataAdapter.Fill(dsDataSet, "xAttachment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the DataTable "xAttachment"
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill</param>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    ''' <param name="stTransaction">The SqlTransaction to enroll when updating the Database</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' Reads the whole table inside the transaction, sorted through ValidatedOrderBy.
        Try
            Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] " & _
                    "FROM [xAttachment] " & _
                    "ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xAttachment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the DataTable "xAttachment"
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill</param>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    ''' <param name="stTransaction">The SqlTransaction to enroll when updating the Database</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Reads rows filtered by the parameters, enrolled in stTransaction; the WHERE construction
        ' matches the non-transaction overload.
        Try
            Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] " & _
                    "FROM [xAttachment]"

            Dim strWheres As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strWheres.Count > 0 Then strSql &= " WHERE " & Join(strWheres.ToArray(), " AND ")

            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xAttachment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the DataTable "xAttachment"
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill</param>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    ''' <param name="stTransaction">The SqlTransaction to enroll when updating the Database</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Runs the parameter filter and then the validated ORDER BY, both within stTransaction.
        Try
            Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] " & _
                    "FROM [xAttachment]"

            Dim strWheres As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strWheres.Count > 0 Then strSql &= " WHERE " & Join(strWheres.ToArray(), " AND ")

            strSql &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xAttachment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the DataTable "xAttachment"
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill</param>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    ''' <param name="stTransaction">The SqlTransaction to enroll when updating the Database</param>
    ''' <remarks>Performs a LIKE lookup on string values</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Applies the FillLike rules inside stTransaction: LIKE for String values and "=" for all
        ' others.
        Try
            Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] " & _
                    "FROM [xAttachment]"

            Dim strWheres As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    strWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strWheres.Count > 0 Then strSql &= " WHERE " & Join(strWheres.ToArray(), " AND ")

            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xAttachment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the DataTable "xAttachment"
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill</param>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    ''' <param name="stTransaction">The SqlTransaction to enroll when updating the Database</param>
    ''' <remarks>Performs a LIKE lookup on string values</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Combines the LIKE filter, the validated sort and the transaction; it is the most general
        ' of the read overloads.
        Try
            Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] " & _
                    "FROM [xAttachment]"

            Dim strWheres As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    strWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strWheres.Count > 0 Then strSql &= " WHERE " & Join(strWheres.ToArray(), " AND ")

            strSql &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xAttachment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the DataTable "xAttachment" based on the Primary Key(s)
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill</param>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    ''' <param name="stTransaction">The SqlTransaction to enroll when updating the Database</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngAttachmentID As Long)
        ' Looks up one AttachmentID inside stTransaction, so it sees that transaction's
        ' uncommitted inserts and deletes.
        Try
            Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] " & _
                    "FROM [xAttachment] " & _
                    "WHERE [AttachmentID] = @AttachmentID"

            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "xAttachment")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the ORDER BY list from the columns of "xAttachment", each optionally followed by ASC or DESC
    ''' </summary>
    ''' <param name="strOrderBy">The String to sort OrderBy by</param>
    Private Shared Function ValidatedOrderBy(ByVal strOrderBy As String) As String
        ' This list holds the same four columns as the SELECT lists. A column added to those lists
        ' must also be added here before it can be sorted on.
        Dim astrColumns() As String = {"AttachmentID", "ForeignID", "AttachmentFileName", "AttachmentTypeID"}
        Dim strTerms As New List(Of String)
        ' Nothing becomes an empty string, which Split returns as one empty term. Both Nothing and
        ' "" therefore end in the "Invalid sort expression" error rather than an empty ORDER BY,
        ' and a trailing comma, as in "ForeignID,", fails the same way.
        For Each strTerm As String In If(strOrderBy, String.Empty).Split(","c)
            ' Splitting on spaces, tabs and line breaks, with empty entries dropped, reduces "
            ' ForeignID <tab> DESC " to exactly two parts. Three or more parts, such as "ForeignID
            ' DESC X", are rejected next.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            Dim strColumn As String = astrParts(0)
            ' Brackets are removed only when something lies between them, so "[ForeignID]" becomes
            ' "ForeignID", while "[]" stays as it is and fails the column lookup.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            ' The match ignores case, and the SQL uses the spelling from astrColumns rather than
            ' the caller's, so "foreignid" is emitted as "[ForeignID]". Array.Find returns Nothing
            ' when no column matches.
            Dim strMatch As String = Array.Find(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then Throw New ArgumentException("Invalid sort column: " & astrParts(0))
            ' Each emitted term is rebuilt from the fixed column list plus at most ASC or DESC, so
            ' no other caller text reaches the statement.
            Dim strTermSql As String = "[" & strMatch & "]"
            If astrParts.Length = 2 Then
                ' ToUpperInvariant turns "desc" into "DESC" the same way under any culture, so the
                ' comparison that follows does not depend on the current locale.
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New ArgumentException("Invalid sort direction: " & astrParts(1))
                strTermSql &= " " & strDirection
            End If
            strTerms.Add(strTermSql)
        Next
        ' For example, "[foreignid] desc, AttachmentID" gives the terms "[ForeignID] DESC" and
        ' "[AttachmentID]", which are returned as "[ForeignID] DESC, [AttachmentID]".
        Return Join(strTerms.ToArray(), ", ")
    End Function

#End Region

#Region "Delete"

    ''' <summary>
    ''' Deletes data from the Database table "xAttachment" based on criteria passed in
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngAttachmentID As Long)
        ' Opens and closes its own connection from g_strConnectionString, so the delete runs
        ' outside any caller transaction and takes effect at once.
        Try
            Dim strSql As String = "DELETE FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID"

            Using cnDatabase As New SqlConnection(g_strConnectionString)
                cnDatabase.Open()

                Using cmdDelete As New SqlCommand(strSql, cnDatabase)
                    cmdDelete.CommandTimeout = 30
                    cmdDelete.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)

                    ' The affected-row count is discarded, so deleting an AttachmentID that does
                    ' not exist completes without error.
                    cmdDelete.ExecuteNonQuery()
                End Using

                ' If an exception occurs before this Close, the Using disposal alone closes the
                ' connection.
                cnDatabase.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Delete: Error deleting data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes data from the Database table "xAttachment" based on criteria passed in
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        ' With no parameters the statement stays "DELETE FROM [xAttachment]" and removes every row
        ' of the table. At least one parameter is needed to restrict it.
        Try
            Dim strSql As String = "DELETE FROM [xAttachment]"

            Dim strWheres As New List(Of String)

            Using cnDatabase As New SqlConnection(g_strConnectionString)
                ' The connection is opened before the parameter names are checked, so a name
                ' without '@' fails after the open; the Using still closes the connection.
                cnDatabase.Open()

                For Each spParam As SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    ' The clauses follow the same pattern as the reads: "@AttachmentTypeID" gives
                    ' "[AttachmentTypeID] = @AttachmentTypeID", and several are joined with AND.
                    strWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next
                If strWheres.Count > 0 Then strSql &= " WHERE " & Join(strWheres.ToArray(), " AND ")

                Using cmdDelete As New SqlCommand(strSql, cnDatabase)
                    cmdDelete.CommandTimeout = 30
                    cmdDelete.Parameters.AddRange(aspParams)

                    cmdDelete.ExecuteNonQuery()
                End Using

                cnDatabase.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Delete: Error deleting data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes data from the Database table "xAttachment" based on Primary Key(s)
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngAttachmentID As Long)
        ' Uses the caller's connection, which must already be open, because ExecuteNonQuery does
        ' not open it the way SqlDataAdapter.Fill does. The connection is left open afterwards.
        Try
            Dim strSql As String = "DELETE FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID"
            Using cmdDelete As New SqlCommand(strSql, scConnection)
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)

                cmdDelete.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Delete: Error deleting data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes data from the Database table "xAttachment" based on criteria passed in
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Deletes by the parameters on the caller's open connection. Zero parameters again delete
        ' every row.
        Try
            Dim strSql As String = "DELETE FROM [xAttachment]"

            Dim strWheres As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strWheres.Count > 0 Then strSql &= " WHERE " & Join(strWheres.ToArray(), " AND ")

            Using cmdDelete As New SqlCommand(strSql, scConnection)
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddRange(aspParams)

                cmdDelete.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Delete: Error deleting data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes data from the Database table "xAttachment" based on Primary Key(s)
    ''' </summary>
    ''' <param name="scConnection">The active SqlConnection to execute Sql statements on</param>
    ''' <param name="stTransaction">The SqlTransaction to enroll when updating the Database</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngAttachmentID As Long)
        ' Enrolls the delete in stTransaction, so it takes effect only when the caller commits and
        ' is undone by a rollback.
        Try
            Dim strSql As String = "DELETE FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID"
            Using cmdDelete As New SqlCommand(strSql, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)

                ' Zero affected rows is not an error here either, and the transaction stays open
                ' for further commands.
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAttachment.Delete: Error deleting data from table ""xAttachment"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
