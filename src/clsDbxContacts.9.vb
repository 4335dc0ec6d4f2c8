Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxContacts

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '                                                                     '
    ' FILL                                                                '
    '                                                                     '
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

#Region "Contact.Fill"

    ''' <summary>
    ''' Fills or refills the <see cref="DataSet"/> with values from the <c>xContacts</c> table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="DataSet"/> to fill or refill.</param>
    ''' <param name="aspParams">An <see cref="Array"/> of start with '@' sign and named like the columns they represent.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Filter on a connection of its own. Each parameter is named "@Column" after a column in
        ' xContacts and becomes one condition; the loop decides between LIKE and =.
        Try
            '// Build SQL Select statement
            Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName]," & _
                         " [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile]," & _
                         " [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " & _
                         "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"
            ' One condition per parameter, kept in the order the parameters were given.
            Dim aList As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Checked before Substring(1), which also keeps an empty parameter name from
                ' reaching that call.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Validating Substring(1) rejects a name with a second leading '@' or a trailing
                ' '@'. The Trim below therefore always yields exactly the validated column name.
                If Not IsContactColumn(spParam.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Unknown column for parameter: " & spParam.ParameterName)
                End If
                ' A String value is compared with LIKE, so the caller supplies the wildcards.
                ' "Sm%" finds every value starting with Sm, while "Smith" with no wildcard matches
                ' only Smith, and any % or _ inside the value is read as a wildcard. Every other
                ' type, DBNull included, goes to the = branch, and under the default ANSI_NULLS
                ' setting = NULL matches no row.
                If TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next
            ' Conditions are joined with AND, so a row must satisfy every parameter. With no
            ' parameters the WHERE is left out and the whole table is loaded.
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

            ' This overload opens and owns its connection. End Using closes it even when Fill
            ' throws.
            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()
                '// Create the command object from the SQL statement and the connection 
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    ' Seconds; a slower query fails and is reported through the wrapping catch
                    ' below.
                    scCommand.CommandTimeout = 30
                    ' A SqlParameter can sit in only one parameter collection at a time. The
                    ' objects passed in become tied to this command, so callers should build new
                    ' ones for each call.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Fill adds rows to the table named xContacts and creates it if it is
                        ' absent. Existing rows are updated in place only when that table has a
                        ' primary key that matches. Without a key, a second fill appends another
                        ' copy of each row.
                        sdaAdapter.Fill(dsDataSet, "xContacts")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not wrapped in an ApplicationException
            ' like the failures below.
            Throw
        Catch ex As Exception
            ' Every other failure becomes an ApplicationException with the original as
            ' InnerException. That includes a bad parameter name or sort item thrown above and a
            ' command timeout.
            Throw New ApplicationException( _
                "clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Fills or refills the <see cref="DataSet"/> with values from the <c>xContacts</c> table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="DataSet"/> to fill or refill.</param>
    ''' <param name="strOrderBy">The SQL <c>ORDER BY</c> statement. You dont need to incluse the words &quot;<c><b>ORDER BY </b></c>&quot;</param>
    ''' <param name="aspParams">An <see cref="Array"/> of start with '@' sign and named like the columns they represent.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Same filtering as FillLike above, then a validated ORDER BY; an invalid sort string
        ' throws before the database is contacted.
        Try
            '// Build SQL Select statement
            Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName]," & _
                         " [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile]," & _
                         " [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " & _
                         "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"
            Dim aList As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsContactColumn(spParam.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Unknown column for parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

            ' ORDER BY must follow the WHERE clause. BuildOrderBy throws for an empty or invalid
            ' sort string before any connection is opened.
            strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()
                '// Create the command object from the SQL statement and the connection 
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "xContacts")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Fills or refills the <see cref="DataSet"/> with a row from the <c>xContacts</c> table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="DataSet"/> to fill or refill.</param>
    ''' <param name="lngContactID">The "where" clause for retrieving the data.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal lngContactID As Long)

        ' Loads the rows whose ContactID equals the given value, on a connection of its own.
        Try
            '// Build SQL Select statement
            Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName]," & _
                         " [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile]," & _
                         " [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " & _
                         "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                         " FROM [xContacts] WHERE [ContactID] = @ContactID"
            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()
                '// Create the command object from the SQL statement and the connection 
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    scCommand.CommandTimeout = 30
                    ' A Long value is sent as a bigint parameter, so the ID never enters the SQL
                    ' text.
                    scCommand.Parameters.AddWithValue("@ContactID", lngContactID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "xContacts")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Fills or refills the <see cref="DataSet"/> with a row from the <c>xContacts</c> table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="DataSet"/> to fill or refill.</param>
    ''' <param name="strOrderBy">The SQL <c>ORDER BY</c> statement. You dont need to incluse the words &quot;<c><b>ORDER BY </b></c>&quot;</param>
    ''' <param name="lngContactID">The "where" clause for retrieving the data.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal lngContactID As Long)

        ' The sort text is still validated by BuildOrderBy, although it only orders the rows that
        ' share the one ContactID.
        Try
            '// Build SQL Select statement
            Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName]," & _
                         " [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile]," & _
                         " [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " & _
                         "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                         " FROM [xContacts] WHERE [ContactID] = @ContactID" & _
                          " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scConn As New SqlClient.SqlConnection(g_strConnectionString)
                scConn.Open()
                '// Create the command object from the SQL statement and the connection 
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConn)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@ContactID", lngContactID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "xContacts")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Fills or refills the <see cref="DataSet"/> with values from the <c>xContacts</c> table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="DataSet"/> to fill or refill.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection)

        ' Runs on the caller's connection, which this method never disposes. SqlDataAdapter.Fill
        ' opens a closed connection and closes it again afterwards, and it leaves an open one
        ' open. If the connection has a pending local transaction, the command fails because it is
        ' not enlisted; use the overloads that take the SqlTransaction.
        Try
            '// Build SQL Select statement
            Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName]," & _
                         " [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile]," & _
                         " [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " & _
                         "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                         " FROM [xContacts]"
            '// Create the command object from the SQL statement and the connection 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xContacts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Fills or refills the <see cref="DataSet"/> with values from the <c>xContacts</c> table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="DataSet"/> to fill or refill.</param>
    ''' <param name="strOrderBy">The SQL <c>ORDER BY</c> statement. You dont need to incluse the words &quot;<c><b>ORDER BY </b></c>&quot;</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection)

        ' Unfiltered load on the caller's connection, ordered by the validated sort text.
        ' Connection handling is as in the Fill overload above.
        Try
            '// Build SQL Select statement
            Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName]," & _
                         " [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile]," & _
                         " [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " & _
                         "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                         " FROM [xContacts]" & _
                         " ORDER BY " & BuildOrderBy(strOrderBy)
            '// Create the command object from the SQL statement and the connection 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xContacts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Fills or refills the <see cref="DataSet"/> with values from the <c>xContacts</c> table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="DataSet"/> to fill or refill.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use.</param>
    ''' <param name="aspParams">An <see cref="Array"/> of start with '@' sign and named like the columns they represent.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Exact-match filter on the caller's connection. The connection is used as passed and left
        ' to the caller to close.
        Try
            '// Build SQL Select statement
            Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName]," & _
                         " [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile]," & _
                         " [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " & _
                         "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"
            Dim aList As New List(Of String)
            ' Every parameter is compared with =, strings included, so % and _ in a value are
            ' matched literally and no partial match is possible. The FillLike overloads give
            ' pattern matching.
            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsContactColumn(spParam.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Unknown column for parameter: " & spParam.ParameterName)
                End If
                ' Trimming the '@' gives the name validated above, so the bracketed identifier is
                ' always one of the whitelisted columns.
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

            '// Create the command object from the SQL statement and the connection 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xContacts")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills or refills the <see cref="DataSet"/> with values from the <c>xContacts</c> table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="DataSet"/> to fill or refill.</param>
    ''' <param name="strOrderBy">The SQL <c>ORDER BY</c> statement. You dont need to incluse the words &quot;<c><b>ORDER BY </b></c>&quot;</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use.</param>
    ''' <param name="aspParams">An <see cref="Array"/> of start with '@' sign and named like the columns they represent.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Exact-match filter plus validated sort on the caller's connection. The WHERE clause is
        ' built before ORDER BY is appended.
        Try
            '// Build SQL Select statement
            Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName]," & _
                         " [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile]," & _
                         " [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " & _
                         "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"
            Dim aList As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsContactColumn(spParam.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Unknown column for parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

            ' Appended only after the WHERE clause is complete, which SQL syntax requires.
            strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)
            '// Create the command object from the SQL statement and the connection 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xContacts")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills or refills the <see cref="DataSet"/> with values from the <c>xContacts</c> table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="DataSet"/> to fill or refill.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use.</param>
    ''' <param name="aspParams">An <see cref="Array"/> of start with '@' sign and named like the columns they represent.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Pattern filter on the caller's connection. String values use LIKE, every other value
        ' uses =.
        Try
            '// Build SQL Select statement
            Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName]," & _
                         " [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile]," & _
                         " [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " & _
                         "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"
            Dim aList As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsContactColumn(spParam.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Unknown column for parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

            '// Create the command object from the SQL statement and the connection 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xContacts")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills or refills the <see cref="DataSet"/> with values from the <c>xContacts</c> table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="DataSet"/> to fill or refill.</param>
    ''' <param name="strOrderBy">The SQL <c>ORDER BY</c> statement. You dont need to incluse the words &quot;<c><b>ORDER BY </b></c>&quot;</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use.</param>
    ''' <param name="aspParams">An <see cref="Array"/> of start with '@' sign and named like the columns they represent.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Pattern filter plus validated sort on the caller's connection.
        Try
            '// Build SQL Select statement
            Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName]," & _
                         " [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile]," & _
                         " [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " & _
                         "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"
            Dim aList As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsContactColumn(spParam.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Unknown column for parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

            strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)
            '// Create the command object from the SQL statement and the connection 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xContacts")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills or refills the <see cref="DataSet"/> with a row from the <c>xContacts</c> table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="DataSet"/> to fill or refill.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use.</param>
    ''' <param name="lngContactID">The "where" clause for retrieving the data.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal lngContactID As Long)

        ' Single-ID load on the caller's connection. No transaction is attached, so a connection
        ' with a pending transaction makes this fail.
        Try
            '// Build SQL Select statement
            Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName]," & _
                         " [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile]," & _
                         " [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " & _
                         "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts] WHERE [ContactID] = @ContactID"
            '// Create the command object from the SQL statement and the connection 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@ContactID", lngContactID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xContacts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Fills or refills the <see cref="DataSet"/> with a row from the <c>xContacts</c> table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="DataSet"/> to fill or refill.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal lngContactID As Long)

        ' Single-ID load with a validated sort on the caller's connection.
        Try
            '// Build SQL Select statement
            Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName]," & _
                         " [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile]," & _
                         " [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " & _
                         "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts] WHERE [ContactID] = @ContactID ORDER BY " & BuildOrderBy(strOrderBy)
            '// Create the command object from the SQL statement and the connection 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@ContactID", lngContactID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xContacts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Fills or refills the <see cref="DataSet"/> with values from the <c>xContacts</c> table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="DataSet"/> to fill or refill.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use.</param>
    ''' <param name="stTransaction">The <see cref="SqlTransaction"/> to use.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)

        ' The command is created with the transaction because SqlClient rejects a command on a
        ' connection with a pending local transaction unless its Transaction is set. The
        ' connection must be the one that began the transaction and must still be open. The rows
        ' read can include changes not yet committed in it.
        Try
            '// Build SQL Select statement
            Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName]," & _
                         " [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile]," & _
                         " [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " & _
                         "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"
            '// Create the command object from the SQL statement and the connection 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xContacts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Fills or refills the <see cref="DataSet"/> with values from the <c>xContacts</c> table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="DataSet"/> to fill or refill.</param>
    ''' <param name="strOrderBy">The SQL <c>ORDER BY</c> statement. You dont need to incluse the words &quot;<c><b>ORDER BY </b></c>&quot;</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use.</param>
    ''' <param name="stTransaction">The <see cref="SqlTransaction"/> to use.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)

        ' Unfiltered, sorted load inside the caller's transaction. An invalid sort string throws
        ' before the command is created, leaving the transaction untouched.
        Try
            '// Build SQL Select statement
            Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName]," & _
                         " [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile]," & _
                         " [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " & _
                         "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts] ORDER BY " & BuildOrderBy(strOrderBy)
            '// Create the command object from the SQL statement and the connection 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xContacts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Fills or refills the <see cref="DataSet"/> with values from the <c>xContacts</c> table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="DataSet"/> to fill or refill.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use.</param>
    ''' <param name="stTransaction">The <see cref="SqlTransaction"/> to use.</param>
    ''' <param name="aspParams">An <see cref="Array"/> of start with '@' sign and named like the columns they represent.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Exact-match filter inside the caller's transaction. Parameters follow the same naming
        ' rules as the other overloads.
        Try
            '// Build SQL Select statement
            Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName]," & _
                         " [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile]," & _
                         " [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " & _
                         "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"
            Dim aList As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsContactColumn(spParam.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Unknown column for parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

            '// Create the command object from the SQL statement and the connection 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xContacts")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills or refills the <see cref="DataSet"/> with values from the <c>xContacts</c> table.
    ''' </summary>
    ''' <param name="dsDataSet">The <see cref="DataSet"/> to fill or refill.</param>
    ''' <param name="strOrderBy">The SQL <c>ORDER BY</c> statement. You dont need to incluse the words &quot;<c><b>ORDER BY </b></c>&quot;</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use.</param>
    ''' <param name="stTransaction">The <see cref="SqlTransaction"/> to use.</param>
    ''' <param name="aspParams">An <see cref="Array"/> of start with '@' sign and named like the columns they represent.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Exact-match filter and validated sort inside the caller's transaction.
        Try
            '// Build SQL Select statement
            Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName]," & _
                         " [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile]," & _
                         " [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " & _
                         "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"
            Dim aList As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsContactColumn(spParam.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Unknown column for parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next
            If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

            strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)
            '// Create the command object from the SQL statement and the connection 
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "xContacts")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxContacts.Fill: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Whitelist of the columns in the SELECT list. Parameter names and ORDER BY items are pasted
    ''' into the SQL text as identifiers, so only names found here get that far; values always
    ''' travel as SqlParameter objects. The match ignores case, so "contactid" passes and is emitted
    ''' in the caller's casing.
    ''' </summary>
    Private Shared Function IsContactColumn(ByVal strName As String) As Boolean
        ' Keep this list in step with the SELECT lists above. A column added there but not here
        ' can be selected but never filtered or sorted on.
        Dim astrColumns() As String = {"ContactID", "ContactCode", "ContactPosition", "ContactFirstName", _
            "ContactLastName", "ContactInitials", "ContactPhone1", "ContactPhone2", "ContactMobile", _
            "ContactFax", "ContactEmail", "ContactNote", "ContactIsActive", _
            "SalutationID", "CompanyID", "DepartmentID", "ContactPicture"}
        Return Array.Exists(astrColumns, Function(strColumn) String.Equals(strColumn, strName, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' Rebuilds the caller's sort text from validated pieces. Each comma-separated item must be one
    ''' column name, optionally in brackets, plus an optional ASC or DESC in any case; anything else
    ''' throws. For example, "ContactLastName desc, [ContactFirstName]" becomes "[ContactLastName]
    ''' DESC, [ContactFirstName]".
    ''' </summary>
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
        Dim aList As New List(Of String)
        ' An empty string, or a trailing or doubled comma, yields an item with no tokens and
        ' throws. The sort text must therefore name at least one column. Nothing fails here with a
        ' NullReferenceException, which the caller's Try wraps.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Tabs and line breaks count as separators, so sort text spread over several lines
            ' still parses.
            Dim astrTokens() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrTokens.Length < 1 OrElse astrTokens.Length > 2 Then
                Throw New ApplicationException("Invalid ORDER BY item: " & strItem)
            End If
            Dim strColumn As String = astrTokens(0)
            ' Only a matching outer pair of brackets is removed. "[]" becomes empty and
            ' "[ContactID" keeps its bracket, and both then fail the column check.
            If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            If Not IsContactColumn(strColumn) Then
                Throw New ApplicationException("Invalid ORDER BY item: " & strItem)
            End If
            Dim strDirection As String = ""
            If astrTokens.Length = 2 Then
                If String.Equals(astrTokens(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf String.Equals(astrTokens(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    Throw New ApplicationException("Invalid ORDER BY item: " & strItem)
                End If
            End If
            ' The column is re-bracketed and the direction written from fixed text. Apart from a
            ' whitelisted name, none of the caller's characters reach the ORDER BY clause.
            aList.Add("[" & strColumn & "]" & strDirection)
        Next
        Return Join(aList.ToArray(), ", ")
    End Function

#End Region


End Class ' clsDbxContacts
