' Reads and updates rows of the xCompanyTypes table through ADO.NET, as shared members of
' clsDbxCompanyTypes. The Update overloads run an UPDATE keyed on CompanyTypeID over a connection
' the caller has already opened, some of them inside a caller-supplied transaction. Every read
' method opens its own connection from mdlDeclarations.g_strConnectionString, fills a new
' clsDtxCompanyTypes and returns either the table or its first row. Filtered variants turn each
' caller-supplied SqlParameter name into a column name, so '@CompanyTypeName' filters or sets
' [CompanyTypeName], and the Like variants use LIKE for string values. Sort variants check the
' ORDER BY text against a pattern before appending it, and any failure other than a thread abort
' is rethrown as an ApplicationException with the original as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxCompanyTypes
    '---------------------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------------------
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal lngCompanyTypeID As Long, _
                             ByVal ParamArray aspParams() As SqlParameter)

        ' Updates the columns named by aspParams on the row with the given CompanyTypeID, on the
        ' caller's connection and with no transaction. Nothing here opens the connection, so it
        ' must already be open. If the connection has a pending local transaction, the overload
        ' that takes stTransaction is the one to use.
        Dim strSQL As String
        ' Collects one '[Column] = @Column' item per parameter, so callers must pass at least one
        ' parameter for the SET clause to have content.
        Dim lstUpdates As New List(Of String)

        Try
            'Construct column value update input for SQL statement from parameters.
            For Each spParam As SqlParameter In aspParams
                ' The name both binds the value and, without its '@', names the column. A name
                ' without '@' could not serve as a placeholder, so it is rejected before any SQL
                ' is built.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: a parameter named '@CompanyTypeShow' yields '[CompanyTypeShow] =
                ' @CompanyTypeShow'. TrimStart drops every leading '@', so '@@X' would name column
                ' [X] while still binding as '@@X'.
                lstUpdates.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            'Construct SQL statement.
            strSQL = "UPDATE [xCompanyTypes] " & _
                     "SET " & String.Join(", ", lstUpdates.ToArray) & " " & _
                     "WHERE [CompanyTypeID] = @CompanyTypeID"

            'Create command.
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                'Set command properties.
                scmCommand.CommandTimeout = 30

                'Add parameters to command.
                scmCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = lngCompanyTypeID
                ' The caller's parameter objects are attached to this command. An SqlParameter
                ' that already belongs to another command's collection makes AddRange throw, so
                ' each call needs fresh parameter instances.
                scmCommand.Parameters.AddRange(aspParams)

                ' The count of affected rows is ignored, so an ID that matches no row completes
                ' without error.
                scmCommand.ExecuteNonQuery()
            End Using 'scmCommand
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped, so it keeps its own type
            ' for any code that handles it.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the table name and kept as InnerException. This
            ' includes the missing-'@' exception thrown inside the Try above, which is therefore
            ' wrapped a second time.
            Throw New ApplicationException("clsDbxCompanyTypes.Update: Error updating record in table ""xCompanyTypes"": " & ex.Message, ex)
        End Try
    End Sub 'Update

    '---------------------------------------------------------------------------------------------------------------
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal lngCompanyTypeID As Long, _
                             ByVal strCompanyTypeName As String, _
                             ByVal blnCompanyTypeShow As Boolean)

        ' Sets both CompanyTypeName and CompanyTypeShow from explicit values for one
        ' CompanyTypeID, on the caller's open connection and inside the given transaction.
        Dim strSQL As String

        Try
            'Construct SQL statement.
            strSQL = "UPDATE [xCompanyTypes] " & _
                     "SET [CompanyTypeName] = @CompanyTypeName, [CompanyTypeShow] = @CompanyTypeShow " & _
                     "WHERE [CompanyTypeID] = @CompanyTypeID"

            'Create command.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command properties.
                scmCommand.CommandTimeout = 30

                'Add parameters to command.
                scmCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = lngCompanyTypeID
                ' VarChar is given no size, so SqlClient takes the size from the string's length.
                ' A Nothing name leaves the parameter without a value, and the server then reports
                ' it as not supplied rather than writing NULL.
                scmCommand.Parameters.Add("@CompanyTypeName", SqlDbType.VarChar).Value = strCompanyTypeName
                ' The Boolean goes in as a Bit, so True is stored as 1 and False as 0.
                scmCommand.Parameters.Add("@CompanyTypeShow", SqlDbType.Bit).Value = blnCompanyTypeShow

                ' The change belongs to stTransaction and is only kept once the caller commits it.
                ' When stTransaction is Nothing, the command runs outside any transaction.
                scmCommand.ExecuteNonQuery()
            End Using 'scmCommand
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.Update: Error updating record in table ""xCompanyTypes"": " & ex.Message, ex)
        End Try
    End Sub 'Update

    '---------------------------------------------------------------------------------------------------------------
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal drRow As clsDrxCompanyTypes)

        ' Writes the name and show flag held in drRow back to the table row whose CompanyTypeID
        ' equals the ID stored in drRow. It uses the caller's connection and transaction.
        Dim strSQL As String

        Try
            'Construct SQL statement.
            strSQL = "UPDATE [xCompanyTypes] " & _
                     "SET [CompanyTypeName] = @CompanyTypeName, [CompanyTypeShow] = @CompanyTypeShow " & _
                     "WHERE [CompanyTypeID] = @CompanyTypeID"

            'Create command.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command properties.
                scmCommand.CommandTimeout = 30

                'Add parameters to command.
                scmCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyTypeID)
                ' Values are read through the class's field-name constants. A DBNull held in the
                ' row is sent as a database NULL.
                scmCommand.Parameters.Add("@CompanyTypeName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeName)
                scmCommand.Parameters.Add("@CompanyTypeShow", SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeShow)

                ' drRow's RowState is left as it was, since nothing here calls AcceptChanges on
                ' it.
                scmCommand.ExecuteNonQuery()
            End Using 'scmCommand
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.Update: Error updating record in table ""xCompanyTypes"": " & ex.Message, ex)
        End Try
    End Sub 'Update

    '---------------------------------------------------------------------------------------------------------------
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal lngCompanyTypeID As Long, _
                             ByVal ParamArray aspParams() As SqlParameter)

        ' Same column-list update as the first overload, but enlisted in stTransaction so it is
        ' committed or rolled back together with the caller's other work.
        Dim strSQL As String
        Dim lstUpdates As New List(Of String)

        Try
            'Construct column value update input for SQL statement from parameters.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Builds the same '[Column] = @Column' item as the overload without a transaction,
                ' with the same '@' rules.
                lstUpdates.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            'Construct SQL statement.
            strSQL = "UPDATE [xCompanyTypes] " & _
                     "SET " & String.Join(", ", lstUpdates.ToArray) & " " & _
                     "WHERE [CompanyTypeID] = @CompanyTypeID"

            'Create command.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command properties.
                scmCommand.CommandTimeout = 30

                'Add parameters to command.
                scmCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = lngCompanyTypeID
                ' The key for the WHERE clause is bound from lngCompanyTypeID, while the caller's
                ' parameters feed the SET list.
                scmCommand.Parameters.AddRange(aspParams)

                scmCommand.ExecuteNonQuery()
            End Using 'scmCommand
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.Update: Error updating record in table ""xCompanyTypes"": " & ex.Message, ex)
        End Try
    End Sub 'Update

    '---------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow() As clsDrxCompanyTypes

        ' Returns the first row the server sends back for the whole table, or Nothing when the
        ' table is empty. With no ORDER BY, which row comes first is left to the server.
        Dim drRow As clsDrxCompanyTypes = Nothing

        Try
            'Construct SQL statement.
            Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

            'Create connection.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                ' Each read opens its own connection from the shared connection string, so it runs
                ' outside any transaction passed to the Update overloads.
                scConnection.Open()

                'Create command.
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties.
                    scmCommand.CommandTimeout = 30

                    'Fill table and take first row.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' The cast below relies on this typed table producing clsDrxCompanyTypes
                        ' rows when the adapter fills it.
                        Using dtTable As New clsDtxCompanyTypes()
                            sdaAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                ' Only row 0 is kept. Any further rows go with the table when its
                                ' Using block ends.
                                drRow = CType(dtTable.Rows(0), clsDrxCompanyTypes)
                            End If
                        End Using 'dtTable
                    End Using 'sdaAdapter
                End Using 'scmCommand

                ' If an exception skips this line, End Using still closes the connection when it
                ' disposes it.
                scConnection.Close()
            End Using 'scConnection
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataRow: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
        End Try

        ' Nothing is returned when no row was read. A failure never reaches here, because it is
        ' rethrown above.
        Return drRow
    End Function 'GetDataRow

    '---------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrxCompanyTypes

        ' Returns the first row whose columns equal the parameters of the same names. With no
        ' parameters it reads the whole table, as the parameterless GetDataRow does.
        Dim drRow As clsDrxCompanyTypes = Nothing

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWheres As New List(Of String)

            'Construct SQL statement.
            strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

            'Construct filter input for SQL statement from parameters.
            For Each spParam In aspParams
                ' Every name is checked before any connection is opened, so a bad name costs no
                ' database round trip.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name, so '@CompanyTypeName' gives
                ' '[CompanyTypeName] = @CompanyTypeName'.
                lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstWheres.Count > 0 Then
                ' Conditions are combined with AND. For example, '@CompanyTypeName' and
                ' '@CompanyTypeShow' produce 'WHERE [CompanyTypeName] = @CompanyTypeName AND
                ' [CompanyTypeShow] = @CompanyTypeShow'.
                strSQL = strSQL & " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If

            'Create connection.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                scConnection.Open()

                'Create command.
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties.
                    scmCommand.CommandTimeout = 30

                    'Add parameters to command.
                    scmCommand.Parameters.AddRange(aspParams)

                    'Fill table and take first row.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        Using dtTable As New clsDtxCompanyTypes()
                            sdaAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsDrxCompanyTypes)
                            End If
                        End Using 'dtTable
                    End Using 'sdaAdapter
                End Using 'scmCommand

                scConnection.Close()
            End Using 'scConnection
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataRow: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
        End Try

        Return drRow
    End Function 'GetDataRow

    '---------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrxCompanyTypes

        ' Works like GetDataRow with parameters, except that string-valued parameters are matched
        ' with LIKE. The caller puts wildcards such as '%' or '_' into the value itself, because
        ' none are added here.
        Dim drRow As clsDrxCompanyTypes = Nothing

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWheres As New List(Of String)

            'Construct SQL statement.
            strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

            'Construct filter input for SQL statement from parameters.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The test is on the runtime type of Value: a String uses LIKE, while numbers,
                ' Booleans, Nothing and DBNull fall through to '='. Example: '@CompanyTypeName'
                ' set to 'Sup%' gives '[CompanyTypeName] LIKE @CompanyTypeName', which matches
                ' names starting with 'Sup'.
                If TypeOf spParam.Value Is String Then
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWheres.Count > 0 Then
                ' An empty parameter list skips WHERE, so GetDataRowLike() with no arguments
                ' returns the table's first row.
                strSQL = strSQL & " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If

            'Create connection.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                scConnection.Open()

                'Create command.
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties.
                    scmCommand.CommandTimeout = 30

                    'Add parameters to command.
                    scmCommand.Parameters.AddRange(aspParams)

                    'Fill table and take first row.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        Using dtTable As New clsDtxCompanyTypes()
                            sdaAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                ' With LIKE, several rows can match, and only the first in server
                                ' order is returned.
                                drRow = CType(dtTable.Rows(0), clsDrxCompanyTypes)
                            End If
                        End Using 'dtTable
                    End Using 'sdaAdapter
                End Using 'scmCommand

                scConnection.Close()
            End Using 'scConnection
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataRow: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
        End Try

        Return drRow
    End Function 'GetDataRowLike

    '---------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal lngCompanyTypeID As Long) As clsDrxCompanyTypes

        ' Looks up one row by key and returns Nothing when the ID is absent. AddWithValue below
        ' infers BigInt from the Long, the same type the Update overloads use for this column.
        Dim drRow As clsDrxCompanyTypes = Nothing

        Try
            'Construct SQL statement.
            Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID"

            'Create connection.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                scConnection.Open()

                'Create command.
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties.
                    scmCommand.CommandTimeout = 30

                    'Add parameters to command.
                    scmCommand.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)

                    'Fill table and take first row.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        Using dtTable As New clsDtxCompanyTypes()
                            sdaAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsDrxCompanyTypes)
                            End If
                        End Using 'dtTable
                    End Using 'sdaAdapter
                End Using 'scmCommand

                scConnection.Close()
            End Using 'scConnection
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataRow: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
        End Try

        Return drRow
    End Function 'GetDataRow

    '---------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable() As clsDtxCompanyTypes

        ' Returns every row of the table in server order. An empty table comes back with no rows,
        ' not as Nothing.
        Dim dtTable As clsDtxCompanyTypes

        Try
            'Construct SQL statement.
            Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

            'Create connection.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                scConnection.Open()

                'Create command.
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties.
                    scmCommand.CommandTimeout = 30

                    'Fill table.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' The table is created and filled inside the Using, so it is assigned
                        ' before the return. If Fill fails, the exception path ends the method
                        ' before dtTable is used.
                        dtTable = New clsDtxCompanyTypes()
                        sdaAdapter.Fill(dtTable)
                    End Using 'sdaAdapter
                End Using 'scmCommand

                scConnection.Close()
            End Using 'scConnection
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataTable: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
        End Try

        Return dtTable
    End Function 'GetDataTable

    '---------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtxCompanyTypes

        Dim dtTable As clsDtxCompanyTypes

        ' The pattern accepts an optional comma-separated list of items. Each item is a bare word
        ' or a bracketed name (word characters, whitespace and dots allowed inside the brackets),
        ' optionally joined to further parts by dots, and optionally followed by ASC or DESC in
        ' any letter case. Example: 'CompanyTypeName DESC, [CompanyTypeID]' passes, while
        ' 'LEN(CompanyTypeName)' fails because parentheses are not allowed.
        Try
            'Check sort expression.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
                ' Nothing skips the check, and an empty or all-whitespace string passes it. In
                ' both cases no ORDER BY is added below.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            'Construct SQL statement.
            Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

            If Not String.IsNullOrWhiteSpace(strOrderBy) Then
                ' The sort text goes straight into the statement, since it cannot be sent as a
                ' parameter. This is why it is matched against the pattern first.
                strSQL = strSQL & " ORDER BY " & strOrderBy
            End If

            'Create connection.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                scConnection.Open()

                'Create command.
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties.
                    scmCommand.CommandTimeout = 30

                    'Fill table.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        dtTable = New clsDtxCompanyTypes()
                        sdaAdapter.Fill(dtTable)
                    End Using 'sdaAdapter
                End Using 'scmCommand

                scConnection.Close()
            End Using 'scConnection
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataTable: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
        End Try

        Return dtTable
    End Function 'GetDataTableSort

    '---------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtxCompanyTypes

        ' Returns all rows whose columns equal the parameters of the same names, combined with
        ' AND. No parameters returns the whole table, as GetDataTable() does.
        Dim dtTable As clsDtxCompanyTypes

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWheres As New List(Of String)

            'Construct SQL statement.
            strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

            'Construct filter input for SQL statement from parameters.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Column names are not checked against the table here. An unknown name fails at
                ' the server and comes back wrapped as an ApplicationException.
                lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstWheres.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If

            'Create connection.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                scConnection.Open()

                'Create command.
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties.
                    scmCommand.CommandTimeout = 30

                    'Add parameters to command.
                    scmCommand.Parameters.AddRange(aspParams)

                    'Fill table.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        dtTable = New clsDtxCompanyTypes()
                        sdaAdapter.Fill(dtTable)
                    End Using 'sdaAdapter
                End Using 'scmCommand

                scConnection.Close()
            End Using 'scConnection
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataTable: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
        End Try

        Return dtTable
    End Function 'GetDataTable

    '---------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDtxCompanyTypes

        ' Filtered and sorted read: the WHERE clause is built from the parameters first, and ORDER
        ' BY is appended after it, the clause order SQL requires.
        Dim dtTable As clsDtxCompanyTypes

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWheres As New List(Of String)

            'Construct SQL statement.
            strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

            'Construct filter input for SQL statement from parameters.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstWheres.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If

            'Check sort expression.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
                ' This is reached only after every parameter name has passed its check, so a name
                ' error is reported first when both inputs are wrong.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            If Not String.IsNullOrWhiteSpace(strOrderBy) Then
                ' Example: strOrderBy 'CompanyTypeName' with a '@CompanyTypeShow' parameter gives
                ' '... WHERE [CompanyTypeShow] = @CompanyTypeShow ORDER BY CompanyTypeName'.
                strSQL = strSQL & " ORDER BY " & strOrderBy
            End If

            'Create connection.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                scConnection.Open()

                'Create command.
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties.
                    scmCommand.CommandTimeout = 30

                    'Add parameters to command.
                    scmCommand.Parameters.AddRange(aspParams)

                    'Fill table.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        dtTable = New clsDtxCompanyTypes()
                        sdaAdapter.Fill(dtTable)
                    End Using 'sdaAdapter
                End Using 'scmCommand

                scConnection.Close()
            End Using 'scConnection
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataTable: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
        End Try

        Return dtTable
    End Function 'GetDataTableSort

    '---------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtxCompanyTypes

        ' Returns every row matching the parameters, with strings compared by LIKE and other
        ' values by '=', all combined with AND. No parameters returns the whole table.
        Dim dtTable As clsDtxCompanyTypes

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWheres As New List(Of String)

            'Construct SQL statement.
            strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

            'Construct filter input for SQL statement from parameters.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: '@CompanyTypeName' set to '%Ltd' and '@CompanyTypeShow' set to True
                ' give 'WHERE [CompanyTypeName] LIKE @CompanyTypeName AND [CompanyTypeShow] =
                ' @CompanyTypeShow'.
                If TypeOf spParam.Value Is String Then
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWheres.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If

            'Create connection.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                scConnection.Open()

                'Create command.
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties.
                    scmCommand.CommandTimeout = 30

                    'Add parameters to command.
                    scmCommand.Parameters.AddRange(aspParams)

                    'Fill table.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        dtTable = New clsDtxCompanyTypes()
                        sdaAdapter.Fill(dtTable)
                    End Using 'sdaAdapter
                End Using 'scmCommand

                scConnection.Close()
            End Using 'scConnection
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataTable: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
        End Try

        Return dtTable
    End Function 'GetDataTableLike

    '---------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal ParamArray aspParams() As SqlParameter) As clsDtxCompanyTypes

        ' Combines LIKE filtering with a checked ORDER BY. The SQL is built in that order, as in
        ' GetDataTableSort with parameters.
        Dim dtTable As clsDtxCompanyTypes

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWheres As New List(Of String)

            'Construct SQL statement.
            strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"

            'Construct filter input for SQL statement from parameters.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWheres.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If

            'Check sort expression.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
                ' Only strOrderBy goes through this pattern. The filter values never appear in the
                ' SQL text, because they are bound as parameters.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            If Not String.IsNullOrWhiteSpace(strOrderBy) Then
                ' A sort on a LIKE result applies to all matching rows, so the caller decides
                ' their order here rather than relying on server order.
                strSQL = strSQL & " ORDER BY " & strOrderBy
            End If

            'Create connection.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                scConnection.Open()

                'Create command.
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties.
                    scmCommand.CommandTimeout = 30

                    'Add parameters to command.
                    scmCommand.Parameters.AddRange(aspParams)

                    'Fill table.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        dtTable = New clsDtxCompanyTypes()
                        sdaAdapter.Fill(dtTable)
                    End Using 'sdaAdapter
                End Using 'scmCommand

                scConnection.Close()
            End Using 'scConnection
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataTable: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
        End Try

        Return dtTable
    End Function 'GetDataTableLikeSort

    '---------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal lngCompanyTypeID As Long) As clsDtxCompanyTypes

        ' Returns a table holding the rows with the given CompanyTypeID. An absent ID gives an
        ' empty table, instead of the Nothing that GetDataRow(Long) returns.
        Dim dtTable As clsDtxCompanyTypes

        Try
            'Construct SQL statement.
            Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID"

            'Create connection.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                scConnection.Open()

                'Create command.
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    'Set command properties.
                    scmCommand.CommandTimeout = 30

                    'Add parameters to command.
                    scmCommand.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)

                    'Fill table.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        dtTable = New clsDtxCompanyTypes()
                        sdaAdapter.Fill(dtTable)
                    End Using 'sdaAdapter
                End Using 'scmCommand

                scConnection.Close()
            End Using 'scConnection
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataTable: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
        End Try

        Return dtTable
    End Function 'GetDataTable

End Class 'clsDbxCompanyTypes
