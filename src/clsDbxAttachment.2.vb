' Reads and updates rows of the xAttachment table in SQL Server through ADO.NET, and each shared
' method builds its own SqlCommand with a 30-second timeout. The Update overloads run on a
' connection the caller supplies, optionally with a transaction. Every read method opens and
' closes its own connection from g_strConnectionString, fills a new clsDtxAttachment with a
' SqlDataAdapter, and returns either that table or its first row. Parameter-array overloads turn
' each SqlParameter name into a column name, so "@ForeignID" becomes "[ForeignID] = @ForeignID".
' Every failure except ThreadAbortException is rethrown as an ApplicationException that names the
' table and wraps the original exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxAttachment

#Region "Data Field Name Constants"
    '** Field Name constants
#End Region

#Region "Methods - Update"
    ''' <summary>
    ''' Writes every non-key column of the given row back to the record whose AttachmentID equals
    ''' the row's AttachmentID. The caller owns the connection, and it must already be open because
    ''' this method never opens it; no transaction is attached. The row count from ExecuteNonQuery
    ''' is discarded, so an ID with no matching record changes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal drRow As clsDrxAttachment)
        ' Build .Update command for "xAttachment" data table, based upon the given connection, 
        ' and update the datbase record using the values from the given data row.

        Try
            ' The SET list names ForeignID, AttachmentFileName and AttachmentTypeID only.
            ' AttachmentID appears solely in the WHERE clause, so this overload never changes the
            ' key itself.
            Dim strSQL As String = _
             "UPDATE [xAttachment] SET" & _
              " [ForeignID] = @ForeignID" & _
              ", [AttachmentFileName] = @AttachmentFileName" & _
              ", [AttachmentTypeID] = @AttachmentTypeID" & _
              " WHERE [AttachmentID] = @AttachmentID"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                ' Values are read through the class's field-name constants, and a DBNull field in
                ' the row is sent as SQL NULL. The declared types here (BigInt, SmallInt, VarChar)
                ' decide how each value is sent, so a value that cannot convert to its declared
                ' type makes the call fail.
                scCommand.Parameters.Add("@AttachmentID", SqlDbType.BigInt).Value = drRow(FieldNameAttachmentID)
                scCommand.Parameters.Add("@ForeignID", SqlDbType.SmallInt).Value = drRow(FieldNameForeignID)
                scCommand.Parameters.Add("@AttachmentFileName", SqlDbType.VarChar).Value = drRow(FieldNameAttachmentFileName)
                scCommand.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAttachmentTypeID)

                scCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' This catch comes before the general handler so that ThreadAbortException is rethrown
            ' unchanged and keeps its own type, instead of being wrapped in an
            ' ApplicationException.
            Throw

        Catch ex As Exception
            ' The original exception becomes the InnerException and its message is appended.
            ' Callers therefore see one ApplicationException type whatever went wrong, whether a
            ' closed connection, a type conversion or a constraint violation.
            Throw New ApplicationException( _
             "clsDbxAttachment.Update: Error updating record in table ""xAttachment"": " & _
             ex.Message, ex)

        End Try

    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal lngAttachmentID As Long, _
                             ByVal ParamArray aspParams() As SqlParameter)
        ' Build .Update command for "xAttachment" data table, based upon the given connection and parameters, 
        ' and update the datbase record.

        Dim strSQL As String
        Dim lstrValuePairs As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' is rejected before any SQL is built. Because the throw sits
                ' inside the Try, it reaches the caller wrapped in the general
                ' ApplicationException, with this message appended.
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes only leading '@' characters, so the bracketed column name is
                ' the rest of the parameter name as written. Column names are taken as given and
                ' are checked only by SQL Server when the statement runs.
                lstrValuePairs.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            strSQL = "UPDATE [xAttachment] SET " & _
             String.Join(", ", lstrValuePairs.ToArray) & _
             " WHERE [AttachmentID] = @AttachmentID"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                ' The method adds @AttachmentID itself from lngAttachmentID, so callers pass only
                ' the columns to change. Its BigInt type matches the Long argument.
                scCommand.Parameters.Add("@AttachmentID", SqlDbType.BigInt).Value = lngAttachmentID

                ' The caller's SqlParameter objects are added directly, so their own types, sizes
                ' and values are what reach the server.
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbxAttachment.Update: Error updating record in table ""xAttachment"": " & _
             ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the same statement as the row-based overload, but the values come from separate
    ''' arguments. The command is enlisted in stTransaction, so the change commits or rolls back
    ''' together with the caller's other work on that transaction. The transaction must belong to
    ''' scConnection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal lngAttachmentID As Long, _
                             ByVal shtForeignID As Int16, _
                             ByVal strAttachmentFileName As String, _
                             ByVal lngAttachmentTypeID As Long)
        ' Build .Update command for "xAttachment" data table, based upon the given connection, 
        ' and update the datbase record.

        Try
            Dim strSQL As String = _
             "UPDATE [xAttachment] SET" & _
              " [ForeignID] = @ForeignID" & _
              ", [AttachmentFileName] = @AttachmentFileName" & _
              ", [AttachmentTypeID] = @AttachmentTypeID" & _
              " WHERE [AttachmentID] = @AttachmentID"

            ' Passing the transaction to the constructor sets SqlCommand.Transaction. When the
            ' connection has a pending local transaction, SqlClient refuses to execute a command
            ' that lacks it.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@AttachmentID", SqlDbType.BigInt).Value = lngAttachmentID
                ' ForeignID is carried as Int16 to match the SmallInt type declared for it here.
                scCommand.Parameters.Add("@ForeignID", SqlDbType.SmallInt).Value = shtForeignID
                scCommand.Parameters.Add("@AttachmentFileName", SqlDbType.VarChar).Value = strAttachmentFileName
                scCommand.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = lngAttachmentTypeID

                scCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbxAttachment.Update: Error updating record in table ""xAttachment"": " & _
             ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Performs the row-based update inside the caller's transaction. It uses the same columns and
    ''' key as the first overload, with the command enlisted in stTransaction on scConnection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal drRow As clsDrxAttachment)
        ' Build .Update command for "xAttachment" data table, based upon the given connection, 
        ' and update the datbase record.

        Try
            Dim strSQL As String = _
             "UPDATE [xAttachment] SET" & _
              " [ForeignID] = @ForeignID" & _
              ", [AttachmentFileName] = @AttachmentFileName" & _
              ", [AttachmentTypeID] = @AttachmentTypeID" & _
              " WHERE [AttachmentID] = @AttachmentID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' As in the non-transactional row overload, the row's AttachmentID only selects
                ' the record, and the other three fields supply the new values.
                scCommand.Parameters.Add("@AttachmentID", SqlDbType.BigInt).Value = drRow(FieldNameAttachmentID)
                scCommand.Parameters.Add("@ForeignID", SqlDbType.SmallInt).Value = drRow(FieldNameForeignID)
                scCommand.Parameters.Add("@AttachmentFileName", SqlDbType.VarChar).Value = drRow(FieldNameAttachmentFileName)
                scCommand.Parameters.Add("@AttachmentTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAttachmentTypeID)

                scCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbxAttachment.Update: Error updating record in table ""xAttachment"": " & _
             ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Performs the column-list update inside the caller's transaction. The SET clause is built
    ''' from the parameter names exactly as in the non-transactional parameter overload, and the
    ''' statement runs on scConnection within stTransaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal lngAttachmentID As Long, _
                             ByVal ParamArray aspParams() As SqlParameter)
        ' Build .Update command for "xAttachment" data table, based upon the given connection and parameters, 
        ' and update the datbase record.

        Dim strSQL As String
        Dim lstrValuePairs As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Builds "[Name] = @Name" for each parameter in the order given, so the SET list
                ' follows the order of aspParams.
                lstrValuePairs.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            strSQL = "UPDATE [xAttachment] SET " & _
             String.Join(", ", lstrValuePairs.ToArray) & _
             " WHERE [AttachmentID] = @AttachmentID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' The key is added before the caller's parameters. Together they must supply every
                ' @name that appears in the statement text.
                scCommand.Parameters.Add("@AttachmentID", SqlDbType.BigInt).Value = lngAttachmentID

                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbxAttachment.Update: Error updating record in table ""xAttachment"": " & _
             ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Method - GetDataRow"
    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. With no WHERE
    ''' and no ORDER BY, SQL Server does not guarantee which row comes first, so the result is only
    ''' predictable when the table holds one row.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrxAttachment
        ' Build .SelectCommand for "xAttachment" data table, based upon the global connection string, 
        ' and return the single or first data row.

        ' Declare a data row.
        Dim drReturn As clsDrxAttachment = Nothing

        Try
            Dim strSQL As String
            ' The column list is fixed, and every read method in this class selects the same four
            ' columns in this order.
            strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

            ' Each read opens its own connection from g_strConnectionString and runs outside any
            ' connection or transaction a caller may hold.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The connection is already open, and Fill leaves an already-open connection
                    ' open, so opening and closing stay under this method's control.
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Using dtAttachment As New clsDtxAttachment

                            ' Fill loads every returned row into the table, even though only the
                            ' first is kept.
                            sdaAdapter.Fill(dtAttachment)

                            If (dtAttachment.Rows.Count > 0) Then
                                ' When Rows.Count is 0 the return value stays Nothing, which
                                ' callers must check before use.
                                drReturn = dtAttachment.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                ' Close runs only on the success path. If anything above throws, disposal at End
                ' Using still closes the connection.
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbxAttachment.GetDataRow: Error retrieving data from table ""xAttachment"": " & _
             ex.Message, ex)

        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Returns the first row that matches all given parameters combined with AND, or Nothing when
    ''' none match. With no parameters the query has no WHERE clause and behaves like the
    ''' parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrxAttachment
        ' Build .SelectCommand for "xAttachment" data table, based upon the given parameters,
        ' and return the single or first data row.

        ' Declare a data row.
        Dim drReturn As clsDrxAttachment = Nothing

        Try
            Dim strSQL As String
            Dim lstrCriteria As New List(Of String)
            strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, whereas the Update overloads use
                ' TrimStart. "@ForeignID" becomes "[ForeignID] = @ForeignID", and two parameters
                ' give "WHERE [ForeignID] = @ForeignID AND [AttachmentTypeID] =
                ' @AttachmentTypeID".
                lstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' WHERE is added only when at least one criterion exists, so an empty parameter array
            ' selects the whole table.
            If (lstrCriteria.Count > 0) Then
                strSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' These are the same parameter objects named in the WHERE text. A parameter
                    ' whose value is DBNull is compared with '=', which matches no row under SQL
                    ' Server's default ANSI_NULLS setting.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Using dtAttachment As New clsDtxAttachment

                            sdaAdapter.Fill(dtAttachment)

                            If (dtAttachment.Rows.Count > 0) Then
                                drReturn = dtAttachment.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbxAttachment.GetDataRow: Error retrieving data from table ""xAttachment"": " & _
             ex.Message, ex)

        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Works like GetDataRow with parameters, except that a criterion whose value is a String uses
    ''' LIKE instead of '=', so callers can put wildcards in the value. It returns the first
    ''' matching row, or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrxAttachment
        ' Build .SelectCommand for "xAttachment" data table, based upon the given parameters,
        ' and return the single or first data row.

        ' Declare a data row.
        Dim drReturn As clsDrxAttachment = Nothing

        Try
            Dim strSQL As String
            Dim lstrCriteria As New List(Of String)
            strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only the runtime type of the value decides the operator. A String value such as
                ' "%.pdf" gives "[AttachmentFileName] LIKE @AttachmentFileName" and matches names
                ' ending in .pdf. A Long, an Int16, Nothing or DBNull gives '='.
                If (TypeOf spParam.Value Is String) Then
                    lstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstrCriteria.Count > 0) Then
                strSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Values are sent as parameters, so wildcard characters in them act as LIKE
                    ' patterns rather than as SQL text.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Using dtAttachment As New clsDtxAttachment

                            sdaAdapter.Fill(dtAttachment)

                            If (dtAttachment.Rows.Count > 0) Then
                                drReturn = dtAttachment.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbxAttachment.GetDataRow: Error retrieving data from table ""xAttachment"": " & _
             ex.Message, ex)

        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Looks up one attachment by key and returns it, or Nothing when no record has that
    ''' AttachmentID. If several rows match, only the first filled row is returned.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngAttachmentID As Long) As clsDrxAttachment
        ' Build .SelectCommand for "xAttachment" data table, based upon the given ID,
        ' and return the single or first data row.

        ' Declare a data row.
        Dim drReturn As clsDrxAttachment = Nothing

        Try
            Dim strSQL As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' AddWithValue infers the parameter type from the Long argument, which maps to
                    ' BigInt, the same type the Update overloads declare for AttachmentID.
                    scCommand.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Using dtAttachment As New clsDtxAttachment

                            sdaAdapter.Fill(dtAttachment)

                            If (dtAttachment.Rows.Count > 0) Then
                                drReturn = dtAttachment.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbxAttachment.GetDataRow: Error retrieving data from table ""xAttachment"": " & _
             ex.Message, ex)

        End Try

        Return drReturn

    End Function

#End Region

#Region "Methods - GetDataTable"
    ''' <summary>
    ''' Returns a new table that holds every xAttachment row, and the caller owns it. When the
    ''' database table has no rows, an empty table is returned rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtxAttachment
        ' Build .SelectCommand for "xAttachment" data table, based upon the global connection string, 
        ' and return an entire data table.

        ' Declare a data table.
        Dim dtReturn As clsDtxAttachment

        Try
            Dim strSQL As String
            strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' The table is created inside the adapter's Using but is not disposed,
                        ' because it is the return value. Only the command, adapter and connection
                        ' are released.
                        dtReturn = New clsDtxAttachment

                        sdaAdapter.Fill(dtReturn)

                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbxAttachment.GetDataTable: Error retrieving data from table ""xAttachment"": " & _
             ex.Message, ex)

        End Try

        ' This line is reached only when no exception occurred, so dtReturn has always been
        ' assigned here.
        Return dtReturn

    End Function

    ''' <summary>
    ''' Returns all rows ordered by strOrderBy, which is copied into the SQL text after validation.
    ''' Nothing or an all-whitespace string leaves the query unordered.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtxAttachment
        ' Build .SelectCommand for "xAttachment" data table, based upon the given sort order,
        ' and return an entire data table.

        ' Declare a data table.
        Dim dtReturn As clsDtxAttachment

        Try
            ' Sort text is accepted only as comma-separated column names, each optionally followed
            ' by ASC or DESC, so "[AttachmentFileName] DESC, AttachmentID" passes but quotes,
            ' semicolons, dashes, parentheses or other words throw before any SQL is built. It is checked
            ' because it is joined into the SQL text rather than passed as a parameter.
            If (strOrderBy IsNot Nothing) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            Dim strSQL As String
            strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"
            ' The regex above also accepts an empty or whitespace-only string, so this length
            ' check is what stops " ORDER BY " from being appended with nothing after it. For
            ' example, "AttachmentID DESC" gives "... FROM [xAttachment] ORDER BY AttachmentID
            ' DESC".
            If (strOrderBy IsNot Nothing) AndAlso (strOrderBy.Trim.Length > 0) Then
                strSQL &= " ORDER BY " & strOrderBy
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dtReturn = New clsDtxAttachment

                        sdaAdapter.Fill(dtReturn)

                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbxAttachment.GetDataTable: Error retrieving data from table ""xAttachment"": " & _
             ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Returns all rows that match every given parameter, compared with '=' and joined by AND. An
    ''' empty parameter array returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtxAttachment
        ' Build .SelectCommand for "xAttachment" data table, based upon the given parameters,
        ' and return an entire data table.

        ' Declare a data table.
        Dim dtReturn As clsDtxAttachment

        Try
            Dim strSQL As String
            Dim lstrCriteria As New List(Of String)
            strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If (lstrCriteria.Count > 0) Then
                strSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The parameter objects are attached after the text is built, and every @name
                    ' used in WHERE must be among them.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dtReturn = New clsDtxAttachment

                        sdaAdapter.Fill(dtReturn)

                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbxAttachment.GetDataTable: Error retrieving data from table ""xAttachment"": " & _
             ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Combines the equality filter of GetDataTable with the validated sort of GetDataTableSort.
    ''' The WHERE clause is appended before ORDER BY because SQL requires that order, and the sort
    ''' text is checked before any connection is opened.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtxAttachment
        ' Build .SelectCommand for "xAttachment" data table, based upon the given parameters,
        ' and return an entire data table.

        ' Declare a data table.
        Dim dtReturn As clsDtxAttachment

        Try
            Dim strSQL As String
            Dim lstrCriteria As New List(Of String)
            strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If (lstrCriteria.Count > 0) Then
                strSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If
            ' Applies the same rule as GetDataTableSort: comma-separated column names, optionally
            ' bracketed or dotted, each with an optional ASC or DESC. Anything else throws and is
            ' then wrapped by the general handler below.
            If (strOrderBy IsNot Nothing) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            If (strOrderBy IsNot Nothing) AndAlso (strOrderBy.Trim.Length > 0) Then
                strSQL &= " ORDER BY " & strOrderBy
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dtReturn = New clsDtxAttachment

                        sdaAdapter.Fill(dtReturn)

                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbxAttachment.GetDataTable: Error retrieving data from table ""xAttachment"": " & _
             ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Returns every row that matches all parameters, comparing String values with LIKE and other
    ''' values with '='. An empty array returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtxAttachment
        ' Build .SelectCommand for "xAttachment" data table, based upon the given parameters,
        ' and return an entire data table.

        ' Declare a data table.
        Dim dtReturn As clsDtxAttachment

        Try
            Dim strSQL As String
            Dim lstrCriteria As New List(Of String)
            strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: @AttachmentFileName = "report%" and @ForeignID = 7 as Int16 give "WHERE
                ' [AttachmentFileName] LIKE @AttachmentFileName AND [ForeignID] = @ForeignID".
                If (TypeOf spParam.Value Is String) Then
                    lstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstrCriteria.Count > 0) Then
                strSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dtReturn = New clsDtxAttachment

                        sdaAdapter.Fill(dtReturn)

                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbxAttachment.GetDataTable: Error retrieving data from table ""xAttachment"": " & _
             ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Applies LIKE filtering as in GetDataTableLike, followed by the validated ORDER BY of
    ''' GetDataTableSort. The criteria are built first, then the sort text is checked, then it is
    ''' appended after WHERE.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtxAttachment
        ' Build .SelectCommand for "xAttachment" data table, based upon the given parameters,
        ' and return an entire data table.

        ' Declare a data table.
        Dim dtReturn As clsDtxAttachment

        Try
            Dim strSQL As String
            Dim lstrCriteria As New List(Of String)
            strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If (TypeOf spParam.Value Is String) Then
                    lstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstrCriteria.Count > 0) Then
                strSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If
            If (strOrderBy IsNot Nothing) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The sort text is appended only when it is not blank, and it goes after the WHERE
            ' clause built above.
            If (strOrderBy IsNot Nothing) AndAlso (strOrderBy.Trim.Length > 0) Then
                strSQL &= " ORDER BY " & strOrderBy
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dtReturn = New clsDtxAttachment

                        sdaAdapter.Fill(dtReturn)

                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbxAttachment.GetDataTable: Error retrieving data from table ""xAttachment"": " & _
             ex.Message, ex)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Returns a table with every row whose AttachmentID equals the argument. When the key is
    ''' absent the table is empty rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngAttachmentID As Long) As clsDtxAttachment
        ' Build .SelectCommand for "xAttachment" data table, based upon the given ID,
        ' and return an entire data table.

        ' Declare a data table.
        Dim dtReturn As clsDtxAttachment

        Try
            Dim strSQL As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        dtReturn = New clsDtxAttachment

                        ' Fill loads into a freshly created table, so the result holds only this
                        ' query's rows.
                        sdaAdapter.Fill(dtReturn)

                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbxAttachment.GetDataTable: Error retrieving data from table ""xAttachment"": " & _
             ex.Message, ex)

        End Try

        ' The caller receives the table and is responsible for disposing it.
        Return dtReturn

    End Function

#End Region

End Class
