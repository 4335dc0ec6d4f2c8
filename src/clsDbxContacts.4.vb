Partial Friend NotInheritable Class clsDbxContacts

    ''' <summary>
    ''' Update the values of a database record in table <c>xContacts</c> using the primary key ContactID
    ''' </summary>
    ''' <param name="aspParams">SqlParameters in the format @<c>ColumnName</c> as the name and column value as the parameter</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngContactID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSql As String
            Dim aqsFields As New List(Of String)

            '//// Build sql string
            For Each pPrm As SqlClient.SqlParameter In aspParams
                ' This throw is inside the Try, so the caller receives it wrapped in the Update
                ' ApplicationException below, with this message as the inner exception.
                If Not pPrm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pPrm.ParameterName)
                Else
                    ' The column name is the parameter name without its leading '@', wrapped in
                    ' brackets. For example, "@ContactEmail" yields "[ContactEmail] =
                    ' @ContactEmail". Each parameter name must therefore match a column of
                    ' xContacts.
                    aqsFields.Add("[" & pPrm.ParameterName.TrimStart("@") & "] = " & pPrm.ParameterName)
                End If
            Next
            ' With no parameters the SET list is empty and the statement cannot run; the server
            ' error comes back through the catch below.
            strSql = "UPDATE [xContacts]" & _
                        " SET " & String.Join(", ", aqsFields.ToArray()) & _
                        " WHERE [ContactID] = @ContactID"

            '//// Execute SQL
            Using scmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' The timeout is in seconds. An expired command raises a SqlException, which the
                ' catch below wraps.
                scmd.CommandTimeout = 30
                ' The key is typed as BigInt to match the Long argument. The WHERE clause above
                ' depends on this exact parameter name.
                scmd.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                ' A SqlParameter can belong to only one parameter collection at a time, so each
                ' call needs parameter objects that are not attached to another command.
                scmd.Parameters.AddRange(aspParams)
                ' The affected row count is discarded, so an unknown ContactID updates nothing and
                ' raises no error.
                scmd.ExecuteNonQuery()
            End Using

        Catch eTA As Threading.ThreadAbortException
            ' This catch is listed before the general one because the first matching Catch wins. A
            ' thread abort therefore propagates without being wrapped in an ApplicationException.
            Throw
            '//// Error
        Catch ex As Exception
            ' The original exception is kept as InnerException, so the server error survives
            ' behind the added method and table prefix.
            Throw New ApplicationException("clsDbxContacts.Update: Error updating record in table ""xContacts"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that an ORDER BY clause holds only column names, brackets, commas, dots and sort keywords
    ''' </summary>
    Private Shared Function IsSafeOrderByClause(ByVal strOrderBy As String) As Boolean
        ' The pattern allows only a comma-separated list of column names, each optionally
        ' bracketed or dotted and optionally followed by ASC or DESC. For example,
        ' "[ContactLastName] DESC, ContactFirstName" passes, while "ContactID-1",
        ' "LEN(ContactCode)" or "ContactID DELETE xContacts" fails. Nothing is
        ' treated as an empty string, and the empty string matches.
        Dim strName As String = "(?:\[[\w\s]+\]|\w+)"
        Dim strItem As String = strName & "(?:\." & strName & ")*(?:\s+(?:ASC|DESC))?"
        Return Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), "^\s*(?:" & strItem & "(?:\s*,\s*" & strItem & ")*)?\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function


#Region " Data Retrieval "

#Region " One Record "

    ''' <summary>
    ''' Get a single record from table <c>xContacts</c>, returns Nothing if no record found.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrxContacts
        Dim drxData As clsDrxContacts = Nothing

        Try
            Dim strSql As String

            ' There is no WHERE or ORDER BY, so the whole table is read and only its first row is
            ' kept; which row comes first is up to the server.
            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                " FROM [xContacts]"

            '//// Execute SQL
            Using scon As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scon.Open()
                Using scmd As New SqlClient.SqlCommand(strSql, scon)
                    scmd.CommandTimeout = 30
                    Using sdad As New SqlClient.SqlDataAdapter(scmd)
                        Using dtbData As New clsDtxContacts
                            sdad.Fill(dtbData)
                            If dtbData.Rows.Count > 0 Then
                                ' Only the first row is returned. It still refers to its
                                ' clsDtxContacts table after the Using block ends.
                                drxData = dtbData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scon.Close()
            End Using

        Catch eTA As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        ' This is Nothing when the query returned no rows.
        Return drxData

    End Function

    ''' <summary>
    ''' Get a single record from <c>xContacts</c>. Returns Nothing if no record found.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxContacts
        Dim drxData As clsDrxContacts = Nothing

        Try
            Dim strSql As String
            Dim aqsFields As New List(Of String)

            '//// Build sql string
            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                " FROM [xContacts]"
            For Each pPrm As SqlClient.SqlParameter In aspParams
                If Not pPrm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pPrm.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name, so "@CompanyID" becomes
                    ' "[CompanyID] = @CompanyID".
                    aqsFields.Add("[" & pPrm.ParameterName.Trim("@") & "] = " & pPrm.ParameterName)
                End If
            Next
            ' Filters are combined with AND. For example, "@CompanyID" and "@ContactIsActive" give
            ' "WHERE [CompanyID] = @CompanyID AND [ContactIsActive] = @ContactIsActive". With no
            ' parameters there is no WHERE, and the first row of the whole table is returned.
            If aqsFields.Count > 0 Then strSql &= " WHERE " & Join(aqsFields.ToArray(), " AND ")

            '//// Execute SQL
            Using scon As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scon.Open()
                Using scmd As New SqlClient.SqlCommand(strSql, scon)
                    scmd.CommandTimeout = 30
                    ' The parameters are attached after the SQL text has been built from their
                    ' names. A DBNull value produces "= NULL", which matches no row under the
                    ' default ANSI_NULLS setting.
                    scmd.Parameters.AddRange(aspParams)
                    Using sdad As New SqlClient.SqlDataAdapter(scmd)
                        Using dtbData As New clsDtxContacts
                            sdad.Fill(dtbData)
                            If dtbData.Rows.Count > 0 Then
                                ' When several rows match there is no ORDER BY, so which one comes
                                ' first is not defined.
                                drxData = dtbData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scon.Close()
            End Using

        Catch eTA As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return drxData

    End Function

    ''' <summary>
    ''' Get a single record from <c>xContacts</c> that achieve a like condition given the <paramref name="aspParams"/>.
    ''' Returns Nothing if no record found.
    ''' </summary>
    ''' <remarks>
    ''' Record(s) are retrieved using equals condition for non-string values and in like condition for string values
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxContacts
        Dim drxData As clsDrxContacts = Nothing

        Try
            Dim strSql As String
            Dim aqsFields As New List(Of String)

            '//// Build sql string
            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                " FROM [xContacts]"
            For Each pPrm As SqlClient.SqlParameter In aspParams
                If Not pPrm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pPrm.ParameterName)
                Else
                    ' Only values whose runtime type is String get LIKE. Nothing, DBNull, numbers,
                    ' dates and booleans all fall through to "=".
                    If TypeOf pPrm.Value Is String Then
                        ' Wildcards come from the caller's value. For example, "Sm%" for
                        ' @ContactLastName matches last names starting with "Sm", while a value
                        ' with no '%' or '_' behaves like an equality test.
                        aqsFields.Add("[" & pPrm.ParameterName.Trim("@") & "] LIKE " & pPrm.ParameterName)
                    Else
                        aqsFields.Add("[" & pPrm.ParameterName.Trim("@") & "] = " & pPrm.ParameterName)
                    End If
                End If
            Next
            ' All conditions must hold, so a LIKE on one column and an equality on another are
            ' both required.
            If aqsFields.Count > 0 Then strSql &= " WHERE " & Join(aqsFields.ToArray(), " AND ")

            '//// Execute SQL
            Using scon As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scon.Open()
                Using scmd As New SqlClient.SqlCommand(strSql, scon)
                    scmd.CommandTimeout = 30
                    scmd.Parameters.AddRange(aspParams)
                    Using sdad As New SqlClient.SqlDataAdapter(scmd)
                        Using dtbData As New clsDtxContacts
                            sdad.Fill(dtbData)
                            If dtbData.Rows.Count > 0 Then
                                drxData = dtbData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scon.Close()
            End Using

        Catch eTA As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return drxData

    End Function

    ''' <summary>
    ''' Get a single record using the integer primary key from table <c>xContacts</c>, returns Nothing if no record found.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngContactID As Long) As clsDrxContacts
        Dim drxData As clsDrxContacts = Nothing

        Try
            Dim strSql As String

            '//// Build sql string
            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                " FROM [xContacts]" & _
                " WHERE [ContactID] = @ContactID"

            '//// Execute SQL
            Using scon As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scon.Open()
                Using scmd As New SqlClient.SqlCommand(strSql, scon)
                    scmd.CommandTimeout = 30
                    ' AddWithValue infers BigInt from the Long argument, matching the explicit
                    ' typing used by Update.
                    scmd.Parameters.AddWithValue("@ContactID", lngContactID)
                    Using sdad As New SqlClient.SqlDataAdapter(scmd)
                        Using dtbData As New clsDtxContacts
                            sdad.Fill(dtbData)
                            If dtbData.Rows.Count > 0 Then
                                ' The filter is on ContactID, described above as the primary key,
                                ' so at most one row is expected.
                                drxData = dtbData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scon.Close()
            End Using

        Catch eTA As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return drxData

    End Function

#End Region

#Region " Multiple Records into a typed DataTable "

    ''' <summary>
    ''' Get multiple records from table <c>xContacts</c>, returned in a custom-built <c>clsDtxContacts</c> DataTable
    ''' </summary>
    ''' <remarks>
    ''' Records are typically not sorted.
    ''' </remarks>
    Friend Shared Function GetDataTable() As clsDtxContacts
        Dim dtbData As clsDtxContacts

        Try
            Dim strSql As String

            '//// Build sql string
            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                " FROM [xContacts]"

            '//// Execute SQL
            Using scon As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scon.Open()
                Using scmd As New SqlClient.SqlCommand(strSql, scon)
                    scmd.CommandTimeout = 30
                    Using sdad As New SqlClient.SqlDataAdapter(scmd)
                        ' Unlike the single-row methods, the table is not disposed here; the
                        ' caller receives it and owns it.
                        dtbData = New clsDtxContacts
                        ' Fill loads rows into clsDtxContacts by column name. An empty xContacts
                        ' table gives an empty table, not Nothing.
                        sdad.Fill(dtbData)
                    End Using
                End Using
                scon.Close()
            End Using

        Catch eTA As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dtbData

    End Function

    ''' <summary>
    ''' Get multiple records from table <c>xContacts</c>, returned in a custom-built <c>clsDtxContacts</c> DataTable
    ''' </summary>
    ''' <param name="strOrderBy"><c>ORDER BY</c> Clause of SQL statement without the words "ORDER BY"</param>
    ''' <remarks>
    ''' Records are sorted base on the sorting criteria in the <paramref name="strOrderBy"/> argument
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtxContacts
        Dim dtbData As clsDtxContacts

        Try
            Dim strSql As String

            ' The check runs before the SQL is built because strOrderBy is concatenated as text
            ' and cannot be passed as a parameter. An empty or Nothing strOrderBy passes the check
            ' and leaves out ORDER BY, so the rows come back unsorted.
            If Not IsSafeOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            '//// Build sql string
            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                " FROM [xContacts]" & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            '//// Execute SQL
            Using scon As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scon.Open()
                Using scmd As New SqlClient.SqlCommand(strSql, scon)
                    scmd.CommandTimeout = 30
                    Using sdad As New SqlClient.SqlDataAdapter(scmd)
                        dtbData = New clsDtxContacts
                        sdad.Fill(dtbData)
                    End Using
                End Using
                scon.Close()
            End Using

        Catch eTA As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dtbData

    End Function

    ''' <summary>
    ''' Get multiple records from in a custom-built <c>clsDtxContacts</c> DataTable
    ''' </summary>
    ''' <remarks>
    ''' Records are typically not sorted
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxContacts
        Dim dtbData As clsDtxContacts

        Try
            Dim strSql As String
            Dim aqsFields As New List(Of String)

            '//// Build sql string
            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                " FROM [xContacts]"
            For Each pPrm As SqlClient.SqlParameter In aspParams
                If Not pPrm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pPrm.ParameterName)
                Else
                    aqsFields.Add("[" & pPrm.ParameterName.Trim("@") & "] = " & pPrm.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE clause, and every row of xContacts is returned,
            ' just as with GetDataTable().
            If aqsFields.Count > 0 Then strSql &= " WHERE " & Join(aqsFields.ToArray(), " AND ")

            '//// Execute SQL
            Using scon As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scon.Open()
                Using scmd As New SqlClient.SqlCommand(strSql, scon)
                    scmd.CommandTimeout = 30
                    ' These are the same parameter objects whose names built the WHERE text, so
                    ' each name must appear there exactly as passed.
                    scmd.Parameters.AddRange(aspParams)
                    Using sdad As New SqlClient.SqlDataAdapter(scmd)
                        dtbData = New clsDtxContacts
                        sdad.Fill(dtbData)
                    End Using
                End Using
                scon.Close()
            End Using

        Catch eTA As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dtbData

    End Function

    ''' <summary>
    ''' Get multiple records from table <c>xContacts</c>, returned in a custom-built <c>clsDtxContacts</c> DataTable
    ''' </summary>
    ''' <param name="strOrderBy"><c>ORDER BY</c> Clause of SQL statement without the words "ORDER BY"</param>
    ''' <remarks>
    ''' Records are sorted base on the sorting criteria in the <paramref name="strOrderBy"/> argument
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxContacts
        Dim dtbData As clsDtxContacts

        Try
            Dim strSql As String
            Dim aqsFields As New List(Of String)

            '//// Build sql string
            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                " FROM [xContacts]"
            For Each pPrm As SqlClient.SqlParameter In aspParams
                If Not pPrm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pPrm.ParameterName)
                Else
                    aqsFields.Add("[" & pPrm.ParameterName.Trim("@") & "] = " & pPrm.ParameterName)
                End If
            Next
            If aqsFields.Count > 0 Then
                strSql &= " WHERE " & Join(aqsFields.ToArray(), " AND ")
            End If
            ' The check runs after the WHERE text is built but before anything is appended or any
            ' connection is opened, so a rejected clause never reaches the server.
            If Not IsSafeOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' For example, strOrderBy "[ContactLastName]" with @CompanyID gives "... WHERE
            ' [CompanyID] = @CompanyID ORDER BY [ContactLastName]".
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            '//// Execute SQL
            Using scon As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scon.Open()
                Using scmd As New SqlClient.SqlCommand(strSql, scon)
                    scmd.CommandTimeout = 30
                    scmd.Parameters.AddRange(aspParams)
                    Using sdad As New SqlClient.SqlDataAdapter(scmd)
                        dtbData = New clsDtxContacts
                        sdad.Fill(dtbData)
                    End Using
                End Using
                scon.Close()
            End Using

        Catch eTA As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dtbData

    End Function

    ''' <summary>
    ''' Get multiple records from in a custom-built <c>clsDtxContacts</c> DataTable that achieve a like condition given the <paramref name="aspParams"/>
    ''' </summary>
    ''' <remarks>
    ''' Records are typically not sorted
    ''' </remarks>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxContacts
        Dim dtbData As clsDtxContacts

        Try
            Dim strSql As String
            Dim aqsFields As New List(Of String)

            '//// Build sql string
            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                " FROM [xContacts]"
            For Each pPrm As SqlClient.SqlParameter In aspParams
                If Not pPrm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pPrm.ParameterName)
                Else
                    ' String values get LIKE and all other values get "=". A DBNull filter value
                    ' therefore gives "= NULL" and returns no rows.
                    If TypeOf pPrm.Value Is String Then
                        aqsFields.Add("[" & pPrm.ParameterName.Trim("@") & "] LIKE " & pPrm.ParameterName)
                    Else
                        aqsFields.Add("[" & pPrm.ParameterName.Trim("@") & "] = " & pPrm.ParameterName)
                    End If
                End If
            Next
            ' With no parameters every row is returned, so calling this without filters matches
            ' GetDataTable().
            If aqsFields.Count > 0 Then strSql &= " WHERE " & Join(aqsFields.ToArray(), " AND ")

            '//// Execute SQL
            Using scon As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scon.Open()
                Using scmd As New SqlClient.SqlCommand(strSql, scon)
                    scmd.CommandTimeout = 30
                    scmd.Parameters.AddRange(aspParams)
                    Using sdad As New SqlClient.SqlDataAdapter(scmd)
                        dtbData = New clsDtxContacts
                        sdad.Fill(dtbData)
                    End Using
                End Using
                scon.Close()
            End Using

        Catch eTA As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dtbData

    End Function

    ''' <summary>
    ''' Get multiple records from table <c>xContacts</c> that achieve a like condition given the <paramref name="aspParams"/>, returned in a custom-built <c>clsDtxContacts</c> DataTable
    ''' </summary>
    ''' <param name="strOrderBy"><c>ORDER BY</c> Clause of SQL statement without the words "ORDER BY"</param>
    ''' <remarks>
    ''' Records are sorted base on the sorting criteria in the <paramref name="strOrderBy"/> argument
    ''' </remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxContacts
        Dim dtbData As clsDtxContacts

        Try
            Dim strSql As String
            Dim aqsFields As New List(Of String)

            '//// Build sql string
            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                " FROM [xContacts]"
            For Each pPrm As SqlClient.SqlParameter In aspParams
                If Not pPrm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pPrm.ParameterName)
                Else
                    If TypeOf pPrm.Value Is String Then
                        aqsFields.Add("[" & pPrm.ParameterName.Trim("@") & "] LIKE " & pPrm.ParameterName)
                    Else
                        aqsFields.Add("[" & pPrm.ParameterName.Trim("@") & "] = " & pPrm.ParameterName)
                    End If
                End If
            Next
            If aqsFields.Count > 0 Then
                strSql &= " WHERE " & Join(aqsFields.ToArray(), " AND ")
            End If
            ' The check runs after the WHERE text is built but before anything is appended or any
            ' connection is opened, so a rejected clause never reaches the server.
            If Not IsSafeOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' For example, "@ContactLastName" = "Sm%" with strOrderBy "ContactFirstName" gives
            ' "... WHERE [ContactLastName] LIKE @ContactLastName ORDER BY ContactFirstName".
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            '//// Execute SQL
            Using scon As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scon.Open()
                Using scmd As New SqlClient.SqlCommand(strSql, scon)
                    scmd.CommandTimeout = 30
                    scmd.Parameters.AddRange(aspParams)
                    Using sdad As New SqlClient.SqlDataAdapter(scmd)
                        dtbData = New clsDtxContacts
                        sdad.Fill(dtbData)
                    End Using
                End Using
                scon.Close()
            End Using

        Catch eTA As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dtbData

    End Function

    ''' <summary>
    ''' Get multiple records from table <c>xContacts</c> using the integer primary key <paramref name="lngContactID"/>, returned in a custom-built <c>clsDtxContacts</c> DataTable
    ''' </summary>
    ''' <remarks>
    ''' Records are typically not sorted
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal lngContactID As Long) As clsDtxContacts
        Dim dtbData As clsDtxContacts

        Try
            Dim strSql As String

            '//// Build sql string
            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                " FROM [xContacts]" & _
                " WHERE [ContactID] = @ContactID"

            '//// Execute SQL
            Using scon As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scon.Open()
                Using scmd As New SqlClient.SqlCommand(strSql, scon)
                    scmd.CommandTimeout = 30
                    ' AddWithValue infers BigInt from the Long argument. No match on the key gives
                    ' an empty table.
                    scmd.Parameters.AddWithValue("@ContactID", lngContactID)
                    Using sdad As New SqlClient.SqlDataAdapter(scmd)
                        dtbData = New clsDtxContacts
                        sdad.Fill(dtbData)
                    End Using
                End Using
                scon.Close()
            End Using

        Catch eTA As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dtbData

    End Function

    ''' <summary>
    ''' Get multiple records from table <c>xContacts</c> using the integer primary key <paramref name="lngContactID"/>, returned in a custom-built <c>clsDtxContacts</c> DataTable
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' <c>ORDER BY</c> Clause of SQL statement without the words "ORDER BY"
    ''' </param>
    ''' <remarks>
    ''' Records are sorted base on the sorting criteria in the <paramref name="strOrderBy"/> argument
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngContactID As Long) As clsDtxContacts
        Dim dtbData As clsDtxContacts

        Try
            Dim strSql As String

            ' The check runs before the SQL is built because strOrderBy is concatenated as text
            ' and cannot be passed as a parameter.
            If Not IsSafeOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            '//// Build sql string
            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                " FROM [xContacts]" & _
                " WHERE [ContactID] = @ContactID" & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            '//// Execute SQL
            Using scon As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scon.Open()
                Using scmd As New SqlClient.SqlCommand(strSql, scon)
                    scmd.CommandTimeout = 30
                    ' The filter is on ContactID, described as the primary key, so at most one row
                    ' is returned and the sort order has little effect.
                    scmd.Parameters.AddWithValue("@ContactID", lngContactID)
                    Using sdad As New SqlClient.SqlDataAdapter(scmd)
                        dtbData = New clsDtxContacts
                        sdad.Fill(dtbData)
                    End Using
                End Using
                scon.Close()
            End Using

        Catch eTA As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dtbData

    End Function

#End Region

#Region " Multiple Records into an untyped DataSet "

    ''' <summary>
    ''' Get multiple records from table <c>xContacts</c> in a DataSet
    ''' </summary>
    ''' <remarks>
    ''' Records are not sorted
    ''' </remarks>
    Friend Shared Function GetDataSet() As clsDsxContacts
        Dim dstData As clsDsxContacts

        Try
            Dim strSql As String

            '//// Build sql string
            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                " FROM [xContacts]"

            '//// Execute SQL
            Using scon As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scon.Open()
                Using scmd As New SqlClient.SqlCommand(strSql, scon)
                    scmd.CommandTimeout = 30
                    Using sdad As New SqlClient.SqlDataAdapter(scmd)
                        dstData = New clsDsxContacts
                        ' Fill with the source table name "xContacts" loads rows into the DataSet
                        ' table of that name, and creates that table if clsDsxContacts does not
                        ' already contain it.
                        sdad.Fill(dstData, "xContacts")
                    End Using
                End Using
                scon.Close()
            End Using

        Catch eTA As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dstData

    End Function

    ''' <summary>
    ''' Get multiple records from table <c>xContacts</c> in a DataSet
    ''' </summary>
    ''' <param name="strOrderBy"><c>ORDER BY</c> Clause of SQL statement without the words "ORDER BY"</param>
    ''' <remarks>
    ''' Records are sorted base on the sorting criteria in the <paramref name="strOrderBy"/> argument
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsxContacts
        Dim dstData As clsDsxContacts

        Try
            Dim strSql As String

            ' The check runs before the SQL is built because strOrderBy is concatenated as text
            ' and cannot be passed as a parameter.
            If Not IsSafeOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            '//// Build sql string
            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]" & _
                " FROM [xContacts]" & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            '//// Execute SQL
            Using scon As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
                scon.Open()
                Using scmd As New SqlClient.SqlCommand(strSql, scon)
                    scmd.CommandTimeout = 30
                    Using sdad As New SqlClient.SqlDataAdapter(scmd)
                        dstData = New clsDsxContacts
                        ' Rows go into the "xContacts" table in the order given by strOrderBy.
                        sdad.Fill(dstData, "xContacts")
                    End Using
                End Using
                scon.Close()
            End Using

        Catch eTA As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dstData

    End Function

#End Region

#End Region

End Class
