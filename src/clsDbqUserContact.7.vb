' Reads and deletes rows of the qUserContact source (columns UserContactID, ContactID and UserID)
' through ADO.NET, and filters rows already loaded into the nested typed table. Callers build
' typed SqlParameter objects with the Param functions and pass them to the Fill, FillLike, Delete
' or Lookup overloads. Those overloads strip the leading '@' from each parameter name to get a
' bracketed column name, and join the conditions with AND into a WHERE clause or a DataTable
' filter. The sorted overloads pass the caller's ORDER BY text through SafeOrderBy, which rebuilds
' it from the three known columns only. The Fill overloads let SqlDataAdapter open a closed
' connection, and Delete overloads given a connection need it already open; the two Delete
' overloads without one open and dispose their own from g_strConnectionString. Exceptions from the
' Fill, Delete and Lookup methods, other than a thread abort, reach the caller wrapped in an
' ApplicationException that keeps the original as its inner exception.
Option Explicit On
Option Infer Off
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbqUserContact
#Region "Select Statement"
    ''' <summary>
    ''' Loads the rows whose UserContactID equals the given value, sorted by strOrderBy, into the
    ''' DataSet table named qUserContact; unlike the other Fill overloads it takes no transaction
    ''' argument.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngUserContactID As Long)
        Try
            ' The sort text cannot be sent as a parameter because SQL Server does not accept
            ' parameters for ORDER BY columns, so SafeOrderBy checks it and throws before any
            ' command is built if it names anything but the three columns.
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] " & _
            "FROM [qUserContact] WHERE [UserContactID] = @UserContactID ORDER BY " & SafeOrderBy(strOrderBy)
            Using scSelect As New SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds; a query that runs longer raises a SqlException, which
                ' the catch below wraps.
                scSelect.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long value, which gives a bigint
                ' parameter, the same type ParamUserContactID sets explicitly.
                scSelect.Parameters.AddWithValue("@UserContactID", lngUserContactID)
                Using daAdapter As New SqlDataAdapter(scSelect)
                    ' Fill opens the connection itself if it is closed and closes it again
                    ' afterwards. It adds rows to an existing qUserContact table in the DataSet,
                    ' or creates that table, so rows from earlier calls stay unless the caller
                    ' clears them; if the table has a primary key, rows with a matching key are
                    ' refreshed instead of added.
                    daAdapter.Fill(dsDataSet, "qUserContact")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged with Throw, which keeps its stack trace, so the
            ' general handler below does not wrap it.
            Throw
        Catch ex As Exception
            ' Wraps any other failure, including the ApplicationException from SafeOrderBy, adding
            ' the source name to the message and keeping the original exception as InnerException.
            Throw New ApplicationException("clsDbqUserContact.Fill: " & _
                "Error retrieving data from table ""qUserContact"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row of qUserContact, unfiltered and unsorted, using the caller's transaction,
    ''' which must belong to scConnection when one is given.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] " & _
            "FROM [qUserContact]"
            Using scSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scSelect)
                    daAdapter.Fill(dsDataSet, "qUserContact")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Fill: " & _
                "Error retrieving data from table ""qUserContact"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the unfiltered Fill but with the caller's sort appended. An empty or Nothing
    ''' strOrderBy is rejected by SafeOrderBy, so callers that want no ordering use Fill instead.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] " & _
            "FROM [qUserContact] ORDER BY " & SafeOrderBy(strOrderBy)
            Using scSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scSelect)
                    daAdapter.Fill(dsDataSet, "qUserContact")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Fill: " & _
                "Error retrieving data from table ""qUserContact"": " & _
                ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstFields As New List(Of String)
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] " & _
            "FROM [qUserContact]"
            For Each spParam As SqlParameter In aspParams
                ' The check runs before the command is created, so nothing is sent to the server
                ' when a name is malformed.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so '@UserID' becomes the column
                ' [UserID], which is compared against the placeholder @UserID itself. A DBNull
                ' value yields = NULL, which under SQL Server's default ANSI_NULLS setting matches
                ' no row.
                lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstFields.Count > 0 Then
                ' Join is the Visual Basic string function; because every condition is ANDed,
                ' adding a parameter can only narrow the result.
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If
            Using scSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scSelect.CommandTimeout = 30
                ' The parameter objects passed in are attached to this command. An SqlParameter
                ' can belong to only one parameter collection at a time, so callers should pass
                ' fresh objects, such as those from the Param functions, on each call.
                scSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scSelect)
                    daAdapter.Fill(dsDataSet, "qUserContact")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Fill: " & _
                "Error retrieving data from table ""qUserContact"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the parameter filter of Fill with the sort of FillSort; the ORDER BY is appended
    ''' only after the WHERE clause is complete, as SQL requires.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstFields As New List(Of String)
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] " & _
            "FROM [qUserContact]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If
            ' This runs after the loop, so a bad sort is reported only after every parameter name
            ' has passed its check.
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)
            Using scSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scSelect.CommandTimeout = 30
                scSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scSelect)
                    daAdapter.Fill(dsDataSet, "qUserContact")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Fill: " & _
                "Error retrieving data from table ""qUserContact"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the parameter Fill, except that a string-valued parameter is compared with LIKE
    ''' instead of =, so any wildcards in the caller's value apply. For example, a value of 'Sm%'
    ''' matches every string that begins with Sm. Non-string values, including numbers and DBNull,
    ''' still use equality.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstFields As New List(Of String)
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] " & _
            "FROM [qUserContact]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test looks at the runtime type of Value, not at SqlDbType, so a parameter
                ' that holds a number gets = whatever SqlDbType it carries.
                If TypeOf (spParam.Value) Is String Then
                    lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If
            Using scSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scSelect.CommandTimeout = 30
                scSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scSelect)
                    daAdapter.Fill(dsDataSet, "qUserContact")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Fill: " & _
                "Error retrieving data from table ""qUserContact"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' FillLike with the caller's sort appended after the WHERE clause; SafeOrderBy runs once all
    ''' the parameter names have passed their check.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstFields As New List(Of String)
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] " & _
            "FROM [qUserContact]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)
            Using scSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scSelect.CommandTimeout = 30
                scSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scSelect)
                    daAdapter.Fill(dsDataSet, "qUserContact")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Fill: " & _
                "Error retrieving data from table ""qUserContact"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows whose UserContactID equals the given value, unsorted, using the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngUserContactID As Long)
        Try
            Dim strSQL As String = "SELECT [UserContactID], [ContactID], [UserID] " & _
            "FROM [qUserContact] WHERE [UserContactID] = @UserContactID"
            Using scSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scSelect.CommandTimeout = 30
                scSelect.Parameters.AddWithValue("@UserContactID", lngUserContactID)
                Using daAdapter As New SqlDataAdapter(scSelect)
                    daAdapter.Fill(dsDataSet, "qUserContact")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Fill: " & _
                "Error retrieving data from table ""qUserContact"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds a caller's ORDER BY text from known parts only, so that the result can be joined
    ''' into SQL. Each comma-separated item must be one of the three column names, optionally
    ''' bracketed and in any letter case, optionally followed by ASC or DESC. For example,
    ''' 'contactid desc, [UserID]' becomes '[ContactID] DESC, [UserID]', while 'Name' or 'UserID
    ''' DOWN' throws.
    ''' </summary>
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        Dim astrColumns() As String = New String() {"UserContactID", "ContactID", "UserID"}
        Dim lstParts As New List(Of String)
        ' Nothing is treated as empty text. An empty string still splits into one empty item,
        ' which has no words and so throws below; a trailing comma, as in 'UserID,', throws the
        ' same way.
        For Each strPart As String In If(strOrderBy, "").Split(","c)
            ' Splitting on spaces and tabs with empty entries removed tolerates extra whitespace,
            ' so ' UserID   ASC ' gives exactly two words.
            Dim astrWords() As String = strPart.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            Dim strColumn As String = Nothing
            ' Items with no words or with more than two leave strColumn as Nothing and are
            ' rejected, so 'UserID ASC x' cannot pass.
            If astrWords.Length = 1 OrElse astrWords.Length = 2 Then
                For Each strName As String In astrColumns
                    ' Brackets are trimmed from both ends before the case-insensitive compare, and
                    ' the name from the list is kept, so the casing of the output never depends on
                    ' the input.
                    If String.Equals(strName, astrWords(0).Trim(New Char() {"["c, "]"c}), StringComparison.OrdinalIgnoreCase) Then
                        strColumn = strName
                    End If
                Next
            End If
            ' One check covers both failures: an unknown column, or a second word that is neither
            ' ASC nor DESC in any letter case.
            If strColumn Is Nothing OrElse (astrWords.Length = 2 AndAlso _
                Not astrWords(1).Equals("ASC", StringComparison.OrdinalIgnoreCase) AndAlso _
                Not astrWords(1).Equals("DESC", StringComparison.OrdinalIgnoreCase)) Then
                Throw New ApplicationException("Invalid sort column or direction.")
            End If
            If astrWords.Length = 2 Then
                ' The direction is upper-cased, so 'desc' is written out as DESC.
                lstParts.Add("[" & strColumn & "] " & astrWords(1).ToUpperInvariant())
            Else
                lstParts.Add("[" & strColumn & "]")
            End If
        Next
        ' The items are rejoined with a comma and a space, keeping the caller's order of sort
        ' keys.
        Return String.Join(", ", lstParts.ToArray)
    End Function
#End Region

#Region "Delete Statement"

    ''' <summary>
    ''' Deletes the rows whose UserContactID equals the value. It uses a connection that it opens
    ''' and disposes itself, built from the shared g_strConnectionString, so the delete is not part
    ''' of any caller's transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngUserContactID As Long)
        Try
            Dim strSQL As String = "DELETE FROM [qUserContact] " & _
            "WHERE [UserContactID] = @UserContactID"
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scDelete As New SqlCommand(strSQL, scConnection)
                    scDelete.CommandTimeout = 30
                    scDelete.Parameters.AddWithValue("@UserContactID", lngUserContactID)
                    scDelete.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Delete: " & _
                "Error deleting data from table ""qUserContact"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows that match every parameter by equality, on its own connection. With no
    ''' parameters, no WHERE clause is added and every row in qUserContact is deleted, so callers
    ''' must pass at least one parameter to limit the delete.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstFields As New List(Of String)
            Dim strSQL As String = "DELETE FROM [qUserContact]"
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                ' The names are checked after the connection has opened; if one lacks its '@', the
                ' exception leaves the Using block, which disposes the connection before any
                ' command runs.
                For Each spParam As SqlParameter In aspParams
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next
                If lstFields.Count > 0 Then
                    strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
                End If
                Using scDelete As New SqlCommand(strSQL, scConnection)
                    scDelete.CommandTimeout = 30
                    scDelete.Parameters.AddRange(aspParams)
                    scDelete.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Delete: " & _
                "Error deleting data from table ""qUserContact"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by UserContactID on the caller's connection, which must already be open because
    ''' ExecuteNonQuery does not open it; no transaction is attached.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngUserContactID As Long)
        Try
            Dim strSQL As String = "DELETE FROM [qUserContact] " & _
            "WHERE [UserContactID] = @UserContactID"
            Using scDelete As New SqlCommand(strSQL, scConnection)
                scDelete.CommandTimeout = 30
                scDelete.Parameters.AddWithValue("@UserContactID", lngUserContactID)
                scDelete.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Delete: " & _
                "Error deleting data from table ""qUserContact"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by parameters on the caller's open connection; as in the other parameter overloads,
    ''' an empty parameter list removes all rows.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstFields As New List(Of String)
            Dim strSQL As String = "DELETE FROM [qUserContact]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If
            Using scDelete As New SqlCommand(strSQL, scConnection)
                scDelete.CommandTimeout = 30
                scDelete.Parameters.AddRange(aspParams)
                scDelete.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Delete: " & _
                "Error deleting data from table ""qUserContact"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by UserContactID within the caller's transaction, so the delete commits or rolls
    ''' back with it; the connection must be open and the transaction must belong to it.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngUserContactID As Long)
        Try
            Dim strSQL As String = "DELETE FROM [qUserContact] " & _
            "WHERE [UserContactID] = @UserContactID"
            Using scDelete As New SqlCommand(strSQL, scConnection, stTransaction)
                scDelete.CommandTimeout = 30
                scDelete.Parameters.AddWithValue("@UserContactID", lngUserContactID)
                scDelete.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Delete: " & _
                "Error deleting data from table ""qUserContact"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by parameters inside the caller's transaction; each parameter adds an ANDed equality
    ''' on the column named by the parameter without its '@'.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstFields As New List(Of String)
            Dim strSQL As String = "DELETE FROM [qUserContact]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If
            Using scDelete As New SqlCommand(strSQL, scConnection, stTransaction)
                scDelete.CommandTimeout = 30
                scDelete.Parameters.AddRange(aspParams)
                scDelete.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.Delete: " & _
                "Error deleting data from table ""qUserContact"": " & _
                ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Table Functions"

    ''' <summary>
    ''' Searches rows already in memory rather than the database, turning each parameter into a term
    ''' of a DataTable filter expression. It returns the first matching row, or Nothing when no row
    ''' matches. Unlike the SQL overloads, which need only a name, this method must write each value
    ''' as literal filter text, so the value's type decides the format.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtqUserContact, ByVal ParamArray aspParams() As SqlParameter) As clsDrqUserContact
        Dim lstFilter As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only the runtime type of Value is consulted; SqlDbType plays no part here.
                If TypeOf (spParam.Value) Is String Then
                    ' Substring(1) drops only the first character, the '@' that was just checked.
                    ' Strings are quoted and each single quote is doubled, so O'Neil becomes
                    ' 'O''Neil' in the filter.
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (spParam.Value) Is Boolean Then
                    ' CStr of a Boolean gives True or False, which the filter syntax accepts
                    ' unquoted.
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf (spParam.Value) Is Date Then
                    ' The invariant culture keeps the date literal inside #...# independent of the
                    ' current thread culture, so the filter text is the same whatever the
                    ' machine's regional settings.
                    lstFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' This test comes after the String branch, because IsNumeric would also accept
                    ' numeric text. Numbers are written with the invariant number format, so
                    ' decimals use a dot; for example, ParamUserID(7) gives UserID = 7.
                    lstFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf (spParam.Value) Is System.Guid Then
                    ' Guid values are written as quoted text in their default hyphenated form.
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other type, DBNull included, is rejected with the field name, and the
                    ' catch below wraps this message again.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & _
                    "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the joined filter is empty, and DataTable.Select then returns
            ' every row, so the method returns the table's first row.
            Dim drResults() As clsDbqUserContact.clsDrqUserContact = _
            CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray)), clsDbqUserContact.clsDrqUserContact())
            If drResults Is Nothing OrElse drResults.Length = 0 Then
                Return Nothing
            End If
            ' Only the first match is returned, and any further matches are ignored.
            Return drResults(0)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.LookupDataRowFromTable: " & _
            "Error filtering data in table ""qUserContact"": " & _
            ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same filter as LookupDataRowFromTable, but copies every matching row into a new
    ''' clsDtqUserContact that is not part of any DataSet. The new table is returned empty when
    ''' nothing matches.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtqUserContact, ByVal ParamArray aspParams() As SqlParameter) As clsDtqUserContact
        Dim lstFilter As New List(Of String)
        Dim spParam As SqlParameter
        Dim drResults() As clsDrqUserContact
        Dim drResult As clsDrqUserContact
        Dim dtResults As clsDtqUserContact
        Try
            dtResults = New clsDtqUserContact
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (spParam.Value) Is Boolean Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf (spParam.Value) Is Date Then
                    lstFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf (spParam.Value) Is System.Guid Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & _
                    "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            drResults = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray)), clsDbqUserContact.clsDrqUserContact())
            If Not drResults Is Nothing Then
                For Each drResult In drResults
                    ' ImportRow copies the row's values and row state into dtResults, so later
                    ' edits to the returned table do not change the source rows.
                    dtResults.ImportRow(drResult)
                Next
            End If
            Return dtResults
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqUserContact.LookupDataTableFromTable: " & _
            "Error filtering data in table ""qUserContact"": " & _
            ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Field Parameter"

    ''' <summary>
    ''' Builds the parameter that the Fill, Delete and Lookup overloads turn into a UserContactID
    ''' condition; those methods check for the '@' prefix and strip it to get the column name.
    ''' </summary>
    Friend Shared Function ParamUserContactID(ByVal lngUserContactID As Long) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@UserContactID"
        spReturn.SqlDbType = SqlDbType.BigInt
        spReturn.Value = lngUserContactID
        Return spReturn
    End Function

    Friend Shared Function ParamContactID(ByVal lngContactID As Long) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@ContactID"
        spReturn.SqlDbType = SqlDbType.BigInt
        spReturn.Value = lngContactID
        Return spReturn
    End Function

    ''' <summary>
    ''' Same pattern for UserID, typed as BigInt to match a Long value.
    ''' </summary>
    Friend Shared Function ParamUserID(ByVal lngUserID As Long) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@UserID"
        spReturn.SqlDbType = SqlDbType.BigInt
        spReturn.Value = lngUserID
        Return spReturn
    End Function

#End Region

    Partial Friend Class clsDtqUserContact
        Inherits System.Data.TypedTableBase(Of clsDrqUserContact)

        ''' <summary>
        ''' Backing field for UserContactIDColumn; the column properties below return these fields
        ''' as they stand, without creating columns.
        ''' </summary>
        Private m_dcUserContactID As System.Data.DataColumn

        Private m_dcContactID As System.Data.DataColumn

        Private m_dcUserID As System.Data.DataColumn

        ''' <summary>
        ''' Creates a table named qUserContact; BeginInit and EndInit bracket InitClass, so that its
        ''' setup is applied as one initialization.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            TableName = "qUserContact"
            Me.BeginInit()
            InitClass()
            EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing table. CaseSensitive, Locale and Namespace
        ''' are set only where they differ from the owning DataSet's, so otherwise they keep
        ''' following the DataSet. The source table must belong to a DataSet, since table.DataSet is
        ''' read directly.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)
            MyBase.New()
            TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Used when the table is deserialized: the base constructor restores the table from the
        ''' serialized data, and InitVars runs afterwards.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

#Region "Events"

        Public Event qUserContactRowChanging As qUserContactRowChangeEventHandler

        Public Event qUserContactRowChanged As qUserContactRowChangeEventHandler

        Public Event qUserContactRowDeleting As qUserContactRowChangeEventHandler

        Public Event qUserContactRowDeleted As qUserContactRowChangeEventHandler

#End Region

#Region "ColumnProperty"

        Public ReadOnly Property UserContactIDColumn() As System.Data.DataColumn
            Get
                Return m_dcUserContactID
            End Get
        End Property

        Public ReadOnly Property ContactIDColumn() As System.Data.DataColumn
            Get
                Return m_dcContactID
            End Get
        End Property

        Public ReadOnly Property UserIDColumn() As System.Data.DataColumn
            Get
                Return m_dcUserID
            End Get
        End Property

        ''' <summary>
        ''' Shortcut for Rows.Count, which counts rows in every state, including rows marked Deleted
        ''' whose deletion has not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

#End Region

    End Class

End Class
