' Reads rows of the [xContacts] table into typed DataTable (clsDtxContacts) and DataSet
' (clsDsxContacts) containers through SqlClient. Overloads return all rows, the rows for one
' contact key, or rows filtered by caller-supplied SqlParameter objects using equality or LIKE
' tests. Each method builds one SELECT of the same seventeen columns, optionally adds a WHERE
' built from parameter names and an ORDER BY from GetOrderByClause, and runs it through a
' SqlDataAdapter with a 30-second timeout. Sort text never reaches the SQL directly, because
' GetOrderByClause rebuilds it from the astrSortColumns whitelist. Every query method wraps any
' failure except ThreadAbortException in an ApplicationException, keeping the original as
' InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxContacts

    ''' <summary>
    ''' Whitelist of sortable columns, spelled exactly as in the SELECT lists below.
    ''' GetOrderByClause matches caller text against it case-insensitively and emits the spelling
    ''' stored here. A column added to the queries cannot be sorted on until it is added here as
    ''' well.
    ''' </summary>
    Private Shared ReadOnly astrSortColumns As String() = {"ContactID", "ContactCode", "ContactPosition", "ContactFirstName", "ContactLastName", "ContactInitials", "ContactPhone1", "ContactPhone2", "ContactMobile", "ContactFax", "ContactEmail", "ContactNote", "ContactIsActive", "SalutationID", "CompanyID", "DepartmentID", "ContactPicture"}

    ''' <summary>
    ''' Turns caller sort text into a bracketed ORDER BY list, or throws ArgumentException. Items
    ''' are separated by commas. Each item is a column name, optionally prefixed by xContacts and a
    ''' dot and optionally bracketed, followed by an optional ASC or DESC. Example:
    ''' "xContacts.contactlastname desc, [ContactFirstName]" becomes "[ContactLastName] DESC,
    ''' [ContactFirstName]". An empty string, a trailing comma or Nothing all fail, so every caller
    ''' must name at least one column.
    ''' </summary>
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String
        Dim lstItems As New List(Of String)
        ' Splitting on commas means "a,,b" or "a," yields an empty item, which the length check
        ' below rejects.
        For Each strItem As String In strOrderBy.Split(","c)
            ' An empty separator array makes Split break on whitespace, and RemoveEmptyEntries
            ' drops runs of spaces or tabs. So "ContactID   DESC" gives exactly two parts.
            Dim astrParts As String() = strItem.Split(New Char() {}, StringSplitOptions.RemoveEmptyEntries)
            ' Zero parts means a blank item. Three or more means extra words such as "ContactID
            ' DESC X", which are refused rather than passed through to the SQL.
            If astrParts.Length = 0 OrElse astrParts.Length > 2 Then
                Throw New System.ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            Dim strColumn As String = astrParts(0)
            ' LastIndexOf splits off only the final segment, so in "[xContacts].[ContactID]" the
            ' prefix is "[xContacts]". A longer prefix, such as a schema plus the table, keeps its
            ' inner brackets after trimming and therefore fails the comparison.
            Dim intDot As Integer = strColumn.LastIndexOf("."c)
            If intDot >= 0 Then
                Dim strTable As String = strColumn.Substring(0, intDot).Trim(New Char() {"["c, "]"c})
                ' The qualifier may only name this table, compared ordinally and
                ' case-insensitively after its outer brackets are stripped.
                If Not String.Equals(strTable, "xContacts", StringComparison.OrdinalIgnoreCase) Then
                    Throw New System.ArgumentException("Invalid sort order: " & strOrderBy)
                End If
                strColumn = strColumn.Substring(intDot + 1)
            End If
            ' Brackets are trimmed before matching, so "[ContactID]" and "ContactID" both resolve.
            ' Only leading and trailing bracket characters are removed, not inner ones.
            strColumn = strColumn.Trim(New Char() {"["c, "]"c})
            ' Array.Find returns the whitelist entry itself rather than the caller's text. The
            ' emitted name therefore always has the canonical casing and carries no characters the
            ' caller typed.
            Dim strMatch As String = Array.Find(astrSortColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then
                Throw New System.ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            ' With no direction word the clause gets no suffix, leaving the server's default
            ' ascending order.
            Dim strDirection As String = String.Empty
            If astrParts.Length = 2 Then
                ' Only the two standard keywords are allowed. They are upper-cased, so "desc" is
                ' emitted as " DESC".
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New System.ArgumentException("Invalid sort order: " & strOrderBy)
                End If
            End If
            ' The matched name is re-bracketed here, however the caller wrote it.
            lstItems.Add("[" & strMatch & "]" & strDirection)
        Next
        ' Items keep the caller's order, so the first listed column is the primary sort key.
        ' Duplicate columns are not removed here and go to the server unchanged.
        Return String.Join(", ", lstItems)
    End Function


#Region " GetDataTable "

    ''' <summary>Returns instance of DataTable based on table [xContacts].</summary>
    ''' <param name="strOrderBy">[in][required] Sort Order.</param>
    ''' <param name="scConnection">[in][required] Connection to the Database.</param>
    ''' <returns>DataTable . Structure of the table [xContacts].</returns>
    Friend Shared Function GetDataTableSort( _
                        ByVal strOrderBy As String, _
                        ByVal scConnection As SqlClient.SqlConnection _
                        ) As clsDbxContacts.clsDtxContacts
        ' GetOrderByClause runs inside the Try, so a rejected sort string surfaces as an
        ' ApplicationException wrapping the ArgumentException. That happens before any command is
        ' created or any round trip is made.
        Try
            Dim strSql As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts] ORDER BY " & GetOrderByClause(strOrderBy)
            Using sCmd As New SqlClient.SqlCommand(strSql, scConnection)
                ' Thirty seconds is set separately on each command in this file; a different limit
                ' has to be changed in every method.
                sCmd.CommandTimeout = 30
                ' Fill opens the connection if it is closed and closes it again afterwards, so the
                ' caller may pass an open or a closed connection. An open connection is left open.
                Using sAdapt As New SqlClient.SqlDataAdapter(sCmd)
                    ' Assigning to the function name sets the return value. A new table is created
                    ' on every call, so no result is shared between callers. If Fill throws, the
                    ' exception path means the partly filled table is never returned.
                    GetDataTableSort = New clsDbxContacts.clsDtxContacts()
                    sAdapt.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names GetDataTable for every table overload, including the Sort and Like
            ' variants, so overloads must be told apart by the stack trace rather than the text.
            Throw New System.ApplicationException("clsDbxContacts.GetDataTable: " & "Error retrieving data from table " & """" & "xContacts" & """" & ": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>Returns instance of DataTable based on table [xContacts].</summary>
    ''' <param name="scConnection">[in][required] Connection to the Database.</param>
    ''' <param name="aspParams">[in][optional] Parameters Array of table columns.</param>
    ''' <returns>DataTable . Structure of the table [xContacts].</returns>
    Friend Shared Function GetDataTable( _
                        ByVal scConnection As SqlClient.SqlConnection, _
                        ByVal ParamArray aspParams As SqlClient.SqlParameter() _
                        ) As clsDbxContacts.clsDtxContacts
        ' With no parameters the query returns every row. Each parameter adds one equality test,
        ' combined with AND, and its column is taken from the parameter's name.
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

            For Each spParam In aspParams
                ' This check runs inside the Try, so the ApplicationException is caught below and
                ' wrapped in a second ApplicationException. The inner one carries this message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends to form the column name, so "@CompanyID" yields
                ' "[CompanyID] = @CompanyID". The name must therefore match a column of
                ' [xContacts], or the server rejects the query.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Without this check an empty parameter list would leave a dangling " WHERE " and the
            ' statement would fail.
            If lstWhere.Count > 0 Then
                ' Join is the Visual Basic string function. For @CompanyID and @DepartmentID the
                ' clause reads " WHERE [CompanyID] = @CompanyID AND [DepartmentID] =
                ' @DepartmentID".
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using sCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sCmd.CommandTimeout = 30
                ' The caller's parameter objects are attached to the command as they are, so their
                ' values and any type or size set on them are sent unchanged. A parameter whose
                ' value is DBNull produces a comparison with NULL, which under ANSI null rules
                ' matches no row.
                sCmd.Parameters.AddRange(aspParams)
                Using sAdapt As New SqlClient.SqlDataAdapter(sCmd)
                    GetDataTable = New clsDbxContacts.clsDtxContacts()
                    sAdapt.Fill(GetDataTable)
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataTable: " & "Error retrieving data from table " & """" & "xContacts" & """" & ": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>Returns instance of DataTable based on table [xContacts].</summary>
    ''' <param name="strOrderBy">[in][required] Sort Order.</param>
    ''' <param name="scConnection">[in][required] Connection to the Database.</param>
    ''' <param name="aspParams">[in][optional] Parameters Array of table columns.</param>
    ''' <returns>DataTable . Structure of the table [xContacts].</returns>
    Friend Shared Function GetDataTableSort( _
                        ByVal strOrderBy As String, _
                        ByVal scConnection As SqlClient.SqlConnection, _
                        ByVal ParamArray aspParams As SqlClient.SqlParameter() _
                        ) As clsDbxContacts.clsDtxContacts
        ' Uses the same filter construction as the parameter overload of GetDataTable, followed by
        ' the validated ORDER BY. strOrderBy comes first because a ParamArray must be the last
        ' parameter. A call with only a sort string and a connection binds to the two-argument
        ' overload above, which produces the same SQL.
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' ORDER BY is appended after the WHERE clause, as SQL requires. The sort text is
            ' validated only at this point, after the parameter names have been checked.
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using sCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sCmd.CommandTimeout = 30
                sCmd.Parameters.AddRange(aspParams)
                Using sAdapt As New SqlClient.SqlDataAdapter(sCmd)
                    GetDataTableSort = New clsDbxContacts.clsDtxContacts()
                    sAdapt.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataTable: " & "Error retrieving data from table " & """" & "xContacts" & """" & ": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>Returns instance of DataTable based on table [xContacts].</summary>
    ''' <param name="scConnection">[in][required] Connection to the Database.</param>
    ''' <param name="aspParams">[in][optional] Parameters Array of table columns.</param>
    ''' <returns>DataTable . Structure of the table [xContacts].</returns>
    Friend Shared Function GetDataTableLike( _
                        ByVal scConnection As SqlClient.SqlConnection, _
                        ByVal ParamArray aspParams As SqlClient.SqlParameter() _
                        ) As clsDbxContacts.clsDtxContacts
        ' Works like the parameter overload of GetDataTable, but a parameter whose Value is a
        ' String is tested with LIKE. Wildcards such as % and _ inside that value then take
        ' effect. The caller supplies them; none are added here.
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The branch depends on the runtime type of Value, not on SqlDbType.
                ' @ContactLastName = "Sm%" gives "[ContactLastName] LIKE @ContactLastName", while
                ' @CompanyID = 5 gives "[CompanyID] = @CompanyID". A string without wildcards
                ' still goes through LIKE and is matched as a pattern with no wildcards.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using sCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sCmd.CommandTimeout = 30
                sCmd.Parameters.AddRange(aspParams)
                Using sAdapt As New SqlClient.SqlDataAdapter(sCmd)
                    GetDataTableLike = New clsDbxContacts.clsDtxContacts()
                    sAdapt.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataTable: " & "Error retrieving data from table " & """" & "xContacts" & """" & ": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>Returns instance of DataTable based on table [xContacts].</summary>
    ''' <param name="strOrderBy">[in][required] Sort Order.</param>
    ''' <param name="scConnection">[in][required] Connection to the Database.</param>
    ''' <param name="aspParams">[in][optional] Parameters Array of table columns.</param>
    ''' <returns>DataTable . Structure of the table [xContacts].</returns>
    Friend Shared Function GetDataTableLikeSort( _
                        ByVal strOrderBy As String, _
                        ByVal scConnection As SqlClient.SqlConnection, _
                        ByVal ParamArray aspParams As SqlClient.SqlParameter() _
                        ) As clsDbxContacts.clsDtxContacts
        ' Combines the LIKE filter of GetDataTableLike with the validated sort. An empty parameter
        ' list gives a plain sorted read of the whole table.
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' If the sort text is rejected here the whole call fails; there is no fallback to
            ' unsorted results.
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using sCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sCmd.CommandTimeout = 30
                sCmd.Parameters.AddRange(aspParams)
                Using sAdapt As New SqlClient.SqlDataAdapter(sCmd)
                    GetDataTableLikeSort = New clsDbxContacts.clsDtxContacts()
                    sAdapt.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataTable: " & "Error retrieving data from table " & """" & "xContacts" & """" & ": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>Returns instance of DataTable based on table [xContacts].</summary>
    ''' <param name="scConnection">[in][required] Connection to the Database.</param>
    ''' <param name="lngContactID">[in][required] Parameter Key from Table[xContacts]</param>
    ''' <returns>DataTable. Structure of the table [xContacts].</returns>
    Friend Shared Function GetDataTable( _
                    ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal lngContactID As Long) As clsDbxContacts.clsDtxContacts
        ' Key lookup: the WHERE clause is fixed and only the value is parameterised. The result
        ' holds the rows whose ContactID equals lngContactID, and is an empty table rather than
        ' Nothing when none match.
        Try
            Dim strSql As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts] WHERE [ContactID] = @ContactID"
            '-------------------------------------------------------------------------------------
            Using sCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sCmd.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, which maps to bigint. The name
                ' must match the @ContactID placeholder in the text above.
                sCmd.Parameters.AddWithValue("@ContactID", lngContactID)
                Using sAdapt As New SqlClient.SqlDataAdapter(sCmd)
                    GetDataTable = New clsDbxContacts.clsDtxContacts()
                    sAdapt.Fill(GetDataTable)
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataTable: " & "Error retrieving data from table " & """" & "xContacts" & """" & ": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>Returns instance of DataTable based on table [xContacts].</summary>
    ''' <param name="strOrderBy">[in][required] Sort Order.</param>
    ''' <param name="scConnection">[in][required] Connection to the Database.</param>
    ''' <param name="lngContactID">[in][required] Parameter Key from Table[xContacts]</param>
    ''' <returns>DataTable. Structure of the table [xContacts].</returns>
    Friend Shared Function GetDataTableSort( _
                    ByVal strOrderBy As String, _
                    ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal lngContactID As Long) As clsDbxContacts.clsDtxContacts
        ' The same key lookup as the Long overload of GetDataTable, with a validated ORDER BY
        ' appended. The sort only changes the result when more than one row shares the ContactID.
        Try
            Dim strSql As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts] WHERE [ContactID] = @ContactID ORDER BY " & GetOrderByClause(strOrderBy)
            '-------------------------------------------------------------------------------------
            Using sCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sCmd.CommandTimeout = 30
                sCmd.Parameters.AddWithValue("@ContactID", lngContactID)
                Using sAdapt As New SqlClient.SqlDataAdapter(sCmd)
                    GetDataTableSort = New clsDbxContacts.clsDtxContacts()
                    sAdapt.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataTable: " & "Error retrieving data from table " & """" & "xContacts" & """" & ": " & ex.Message, ex)
        End Try
    End Function

#End Region


#Region " GetDataSet "

    ''' <summary>Returns instance of DataSet based on table [xContacts].</summary>
    ''' <param name="scConnection">[required] Connection to the Database.</param>
    ''' <returns>DataSet. Structure of the table [xContacts]</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsxContacts
        ' Reads the whole table into a new clsDsxContacts. The table name passed to Fill decides
        ' which DataTable inside the DataSet receives the rows.
        Try
            Dim strSql As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"
            '----------------------------------------------------------------------
            Using sCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sCmd.CommandTimeout = 30
                Using sAdapt As New SqlClient.SqlDataAdapter(sCmd)
                    GetDataSet = New clsDsxContacts()
                    ' Fill targets the table named "xContacts". With the adapter's default
                    ' settings the rows load into an existing table of that name, or a new table
                    ' is created if none exists. Renaming either side would therefore separate the
                    ' data from the typed table.
                    sAdapt.Fill(GetDataSet, "xContacts")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' DataSet overloads label their errors GetDataSet, including the Sort and Like
            ' variants.
            Throw New System.ApplicationException("clsDbxContacts.GetDataSet: " & "Error retrieving data from table " & """" & "xContacts" & """" & ": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>Returns instance of DataSet based on table [xContacts].</summary>
    ''' <param name="strOrderBy">[in][required] Sort Order.</param>
    ''' <param name="scConnection">[required] Connection to the Database.</param>
    ''' <returns>DataSet. Structure of the table [xContacts]</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsxContacts
        ' A sorted full read into a DataSet, the DataSet twin of the two-argument
        ' GetDataTableSort. An invalid sort string fails before the adapter is built.
        Try
            Dim strSql As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts] ORDER BY " & GetOrderByClause(strOrderBy)
            '----------------------------------------------------------------------
            Using sCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sCmd.CommandTimeout = 30
                Using sAdapt As New SqlClient.SqlDataAdapter(sCmd)
                    GetDataSetSort = New clsDsxContacts()
                    sAdapt.Fill(GetDataSetSort, "xContacts")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataSet: " & "Error retrieving data from table " & """" & "xContacts" & """" & ": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns instance of DataSet based on table [xContacts].</summary>
    ''' <param name="scConnection">[required] Connection to the Database.</param>
    ''' <param name="aspParams">[optional] Parameters Array of table columns.</param>
    ''' <returns>DataSet. Structure of the table [xContacts]</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxContacts
        ' An equality filter built the same way as in the parameter overload of GetDataTable,
        ' except that the rows land in the "xContacts" table of a new DataSet.
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using sCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sCmd.CommandTimeout = 30
                sCmd.Parameters.AddRange(aspParams)
                Using sAdapt As New SqlClient.SqlDataAdapter(sCmd)
                    GetDataSet = New clsDsxContacts()
                    sAdapt.Fill(GetDataSet, "xContacts")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataSet: " & "Error retrieving data from table " & """" & "xContacts" & """" & ": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns instance of DataSet based on table [xContacts].</summary>
    ''' <param name="strOrderBy">[in][required] Sort Order.</param>
    ''' <param name="scConnection">[required] Connection to the Database.</param>
    ''' <param name="aspParams">[optional] Parameters Array of table columns.</param>
    ''' <returns>DataSet. Structure of the table [xContacts]</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxContacts
        ' A filtered and sorted DataSet read. The WHERE comes from the parameter names and the
        ' ORDER BY from GetOrderByClause, in that order.
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' A validation failure here is wrapped by the Catch below, under the GetDataSet
            ' prefix.
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using sCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sCmd.CommandTimeout = 30
                sCmd.Parameters.AddRange(aspParams)
                Using sAdapt As New SqlClient.SqlDataAdapter(sCmd)
                    GetDataSetSort = New clsDsxContacts()
                    sAdapt.Fill(GetDataSetSort, "xContacts")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataSet: " & "Error retrieving data from table " & """" & "xContacts" & """" & ": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>Returns instance of DataSet based on table [xContacts].</summary>
    ''' <param name="scConnection">[required] Connection to the Database.</param>
    ''' <param name="aspParams">[optional] Parameters Array of table columns.</param>
    ''' <returns>DataSet. Structure of the table [xContacts]</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxContacts
        ' DataSet counterpart of GetDataTableLike: string-valued parameters are matched with LIKE,
        ' and every other value with equality.
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Because the test is on System.String, a value passed as a Char or as a SqlString
                ' structure falls to the equality branch.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using sCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sCmd.CommandTimeout = 30
                sCmd.Parameters.AddRange(aspParams)
                Using sAdapt As New SqlClient.SqlDataAdapter(sCmd)
                    GetDataSetLike = New clsDsxContacts()
                    sAdapt.Fill(GetDataSetLike, "xContacts")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataSet: " & "Error retrieving data from table " & """" & "xContacts" & """" & ": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns instance of DataSet based on table [xContacts].</summary>
    ''' <param name="strOrderBy">[in][required] Sort Order.</param>
    ''' <param name="scConnection">[required] Connection to the Database.</param>
    ''' <param name="aspParams">[optional] Parameters Array of table columns.</param>
    ''' <returns>DataSet. Structure of the table [xContacts]</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxContacts
        ' The most general DataSet read: a LIKE or equality test per parameter, then the validated
        ' sort. With no parameters its SQL is the same as the two-argument GetDataSetSort.
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The sort string must name at least one whitelisted column, even when the filter
            ' already narrows the result to one row.
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using sCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sCmd.CommandTimeout = 30
                sCmd.Parameters.AddRange(aspParams)
                Using sAdapt As New SqlClient.SqlDataAdapter(sCmd)
                    GetDataSetLikeSort = New clsDsxContacts()
                    sAdapt.Fill(GetDataSetLikeSort, "xContacts")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataSet: " & "Error retrieving data from table " & """" & "xContacts" & """" & ": " & ex.Message, ex)
        End Try
    End Function


#End Region


#Region " GetRow "

    ''' <summary>Returns instance of DataSet based on table [xContacts].</summary>
    ''' <param name="scConnection">[required] Connection to the Database.</param>
    ''' <param name="lngContactID">[required] Primary Key of the Table [xContacts].</param>
    ''' <returns>DataSet. Structure of the table [xContacts]</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal lngContactID As Long) As clsDsxContacts
        ' Key lookup into a new DataSet. A ContactID with no matching row yields a DataSet whose
        ' "xContacts" table is empty, not Nothing.
        Try
            Dim strSql As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts] WHERE [ContactID] = @ContactID"
            '--------------------------------------------------------------------------------------
            Using sCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sCmd.CommandTimeout = 30
                ' Whenever the second argument is a Long, this overload is chosen over the
                ' ParamArray one, so a key value and a parameter list cannot be confused at the
                ' call site.
                sCmd.Parameters.AddWithValue("@ContactID", lngContactID)
                Using sAdapt As New SqlClient.SqlDataAdapter(sCmd)
                    GetDataSet = New clsDsxContacts()
                    sAdapt.Fill(GetDataSet, "xContacts")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataSet: " & "Error retrieving data from table " & """" & "xContacts" & """" & ": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>Returns instance of DataSet based on table [xContacts].</summary>
    ''' <param name="strOrderBy">[in][required] Sort Order.</param>
    ''' <param name="scConnection">[required] Connection to the Database.</param>
    ''' <param name="lngContactID">[required] Primary Key of the Table [xContacts].</param>
    ''' <returns>DataSet. Structure of the table [xContacts]</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngContactID As Long) As clsDsxContacts
        ' Key lookup with a validated sort, the DataSet twin of the Long overload of
        ' GetDataTableSort.
        Try
            Dim strSql As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts] WHERE [ContactID] = @ContactID ORDER BY " & GetOrderByClause(strOrderBy)
            '--------------------------------------------------------------------------------------
            Using sCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sCmd.CommandTimeout = 30
                ' The parameter name must match the literal @ContactID in the SQL text above, or
                ' the server reports an undeclared variable.
                sCmd.Parameters.AddWithValue("@ContactID", lngContactID)
                Using sAdapt As New SqlClient.SqlDataAdapter(sCmd)
                    GetDataSetSort = New clsDsxContacts()
                    ' Fills the same named table as every other DataSet overload, so callers
                    ' always find the rows under "xContacts".
                    sAdapt.Fill(GetDataSetSort, "xContacts")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbxContacts.GetDataSet: " & "Error retrieving data from table " & """" & "xContacts" & """" & ": " & ex.Message, ex)
        End Try
    End Function

#End Region


End Class
