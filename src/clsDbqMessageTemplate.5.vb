Option Explicit On
#If CONFIG <> "Production" Then
Option Strict On
#End If

Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbqMessageTemplate

    ''' <summary>
    ''' This is the allow-list for ORDER BY clauses, holding the four columns every query here
    ''' selects. A column added to the SELECT lists cannot be sorted on until it is also added here.
    ''' </summary>
    Private Shared ReadOnly astrSortColumns() As String = {"MessageTemplateID", "Name", "Message", "MessageTypeID"}

    ''' <summary>
    ''' Checks that the ORDER BY clause only names columns of the table,
    ''' each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to check.</param>
    ''' <returns>The checked ORDER BY clause.</returns>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String

        ' A null clause becomes an empty string, which splits into one empty item. That item has
        ' no words and is rejected, so a null or empty ORDER BY always throws and never leaves the
        ' query unsorted. A trailing comma, as in "Name,", also leaves an empty item and throws.
        For Each strItem As String In If(strOrderBy, "").Split(","c)
            ' Only spaces separate the words. A tab or line break between a column and its
            ' direction leaves one word that matches no column, so the item is rejected.
            Dim astrWords() As String = strItem.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' Square brackets are removed only for the allow-list comparison. The clause itself is
            ' returned exactly as passed, so "[Name] DESC" and "name desc" both reach the SQL as
            ' written.
            Dim strColumn As String = If(astrWords.Length > 0, astrWords(0).Trim("["c, "]"c), "")

            ' An item is rejected when it is empty, has more than two words, names a column
            ' outside astrSortColumns, or has a second word other than ASC or DESC. The column and
            ' the direction are both compared without regard to case. Example: "name desc,
            ' [MessageTemplateID]" passes, while "Name DESC ASC" and "Title" both throw.
            If astrWords.Length = 0 OrElse astrWords.Length > 2 OrElse
               Not Array.Exists(astrSortColumns, Function(strName) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase)) OrElse
               (astrWords.Length = 2 AndAlso astrWords(1).ToUpperInvariant <> "ASC" AndAlso astrWords(1).ToUpperInvariant <> "DESC") Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next

        ' The input is returned unchanged, not rebuilt from the checked parts. The text joined
        ' into the query is therefore the caller's own string once every item has passed.
        Return strOrderBy

    End Function

    ''' <summary>
    ''' This overload takes no transaction. If scConnection has a pending local transaction, ADO.NET
    ''' refuses to run the command, and the overloads that take a SqlTransaction cover that case.
    ''' The result is never Nothing: when the ID is not found, the dataset's table is empty.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intMessageTemplateID As Int32) As clsDsqMessageTemplate

        Try
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " & _
                                   "FROM [qMessageTemplate] " & _
                                   "WHERE [MessageTemplateID] = @MessageTemplateID"

            Using sqlCmd As New SqlCommand(strSQL, scConnection)

                sqlCmd.CommandTimeout = 30   ' seconds
                ' AddWithValue with an Int32 sends the value as an int parameter.
                sqlCmd.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)

                    ' Fill is given "qMessageTemplate" as the source table name. That name must
                    ' match the typed dataset's table, or Fill adds a separate untyped table and
                    ' the typed one stays empty.
                    Dim dsDataSet As New clsDsqMessageTemplate

                    ' load the dataset
                    sdaAdapter.Fill(dsDataSet, "qMessageTemplate")

                    ' return the dataset
                    Return dsDataSet

                End Using

            End Using

        Catch excError As ThreadAbortException
            'if a thread abort exception was triggered by no action, do nothing
            Throw
        Catch excError As Exception

            ' Return the error.
            Throw New ApplicationException("clsDbqMessageTemplate.GetRecord: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves records from the table by constructing a SELECT command using the
    ''' column names provided in <paramref name="aspParams">aspParams</paramref>
    ''' and the column values provided as the values for the parameters. This function
    ''' treats all fields as equal (=) comparisons for constructing a WHERE clause.
    ''' If you have specific needs, do not reuse this function - construct a similar
    ''' function that has the WHERE clause matching that need.
    ''' </summary>
    ''' <param name="scConnection">The database connection to use</param>
    ''' <param name="aspParams">The parameters to use to construct the 
    ''' SELECT command and a WHERE clause</param>
    ''' <returns>The dataset with the query results loaded into it</returns>
    ''' <remarks>The parameters names should be named the same as the table columns they represent,
    ''' but must start with @ so they are easily distinguished as parameters for
    ''' the events to use.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection,
                                     ByVal ParamArray aspParams() As SqlParameter) _
                                     As clsDsqMessageTemplate

        ' Every failure in this block leaves as an ApplicationException that wraps the original,
        ' including the missing-'@' check below. Only ThreadAbortException is rethrown unwrapped.
        Try
            ' Store the SQL that we will eventually run.
            Dim strSQLCommand As String
            Dim lstWhereClause As New List(Of String)
            Dim sqlParameter As SqlParameter

            strSQLCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            ' Add the dynamic where clause.
            For Each sqlParameter In aspParams

                ' Make sure the name of the parameter we're using to replace
                ' is preceded by a '@'.
                If sqlParameter.ParameterName.StartsWith("@") = False Then
                    ' This is thrown inside the Try, so the caller receives it as the inner
                    ' exception of the outer ApplicationException.
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
                End If

                ' The column name is the parameter name without its '@', so a parameter "@Name"
                ' gives "[Name] = @Name". The conditions are joined with AND, so a row must match
                ' every parameter.
                lstWhereClause.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)

            Next

            ' With no parameters there is no WHERE clause, and the whole table is returned.
            If lstWhereClause.Count > 0 Then
                strSQLCommand = strSQLCommand & " WHERE " & String.Join(" AND ", lstWhereClause.ToArray)
            End If

            ' Finally go get the records.
            Using sqlCmd As New SqlCommand(strSQLCommand, scConnection)

                sqlCmd.CommandTimeout = 30   ' seconds
                ' A SqlParameter can belong to only one parameter collection, and disposing the
                ' command does not release the parameters. Each call therefore needs new
                ' SqlParameter instances, and passing the same ones to a second call fails.
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)

                    Dim dsDataSet As New clsDsqMessageTemplate

                    ' Now load the dataset.
                    sdaAdapter.Fill(dsDataSet, "qMessageTemplate")

                    ' return the dataset
                    Return dsDataSet

                End Using

            End Using

        Catch excError As ThreadAbortException
            'if a thread abort exception was triggered by no action, do nothing
            Throw
        Catch excError As Exception

            ' Return the error.
            Throw New ApplicationException("clsDbqMessageTemplate.GetRecord: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves records from the table by constructing a SELECT command using the
    ''' column names provided in <paramref name="aspParams">aspParams</paramref>
    ''' and the column values provided as the values for the parameters. If the parameter's value
    ''' is a string, then it constructs a LIKE expression, otherwise it constructs
    ''' an equality expression.  If you have specific needs, do not use this method, instead
    ''' construct a method to handle your specific need.
    ''' </summary>
    ''' <param name="scConnection">The database connection to use</param>
    ''' <param name="aspParams">The parameters to use to construct the 
    ''' SELECT command and a WHERE clause</param>
    ''' <returns>The dataset with the query results loaded into it</returns>
    ''' <remarks>The parameters names should be named the same as the table columns they represent,
    ''' but must start with @ so they are easily distinguished as parameters for
    ''' the events to use.</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection,
                                         ByVal ParamArray aspParams() As SqlParameter) _
                                         As clsDsqMessageTemplate

        ' Same error handling as GetRecord. The wrapped message here also begins with the
        ' GetRecord name.
        Try
            ' Store the SQL that we will eventually run.
            Dim strSQLCommand As String
            Dim lstWhereClause As New List(Of String)
            Dim sqlParameter As SqlParameter

            ' String values are matched with LIKE, so the caller supplies any wildcards. For
            ' example, "Quote%" matches every value starting with "Quote", and a '%' or '_' inside
            ' the value also acts as a wildcard. Values of any other type use "=", and that
            ' includes DBNull.Value. Under SQL Server's default ANSI_NULLS setting, "= NULL"
            ' matches no row.
            strSQLCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            ' Add the dynamic where clause.
            For Each sqlParameter In aspParams

                ' Make sure the name of the parameter we're using to replace
                ' is preceded by a '@'.
                If sqlParameter.ParameterName.StartsWith("@") = False Then
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
                End If

                ' If the parameter value is a string
                If TypeOf sqlParameter.Value Is String Then
                    ' Use a like comparison
                    lstWhereClause.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & sqlParameter.ParameterName)

                Else
                    ' Use an equality comparison
                    lstWhereClause.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)

                End If
            Next

            ' With no parameters there is no WHERE clause, and every row is returned.
            If lstWhereClause.Count > 0 Then
                strSQLCommand = strSQLCommand & " WHERE " & String.Join(" AND ", lstWhereClause.ToArray)
            End If

            ' Finally go get the records.
            Using sqlCmd As New SqlCommand(strSQLCommand, scConnection)

                sqlCmd.CommandTimeout = 30   ' seconds
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)

                    Dim dsDataSet As New clsDsqMessageTemplate

                    ' Now load the dataset.
                    sdaAdapter.Fill(dsDataSet, "qMessageTemplate")

                    ' return the dataset
                    Return dsDataSet

                End Using

            End Using

        Catch excError As ThreadAbortException
            'if a thread abort exception was triggered by no action, do nothing
            Throw
        Catch excError As Exception

            ' Return the error.
            Throw New ApplicationException("clsDbqMessageTemplate.GetRecord: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves the row from a table without binding the values to 
    ''' a dataset. Use this method to retrieve a list of items.
    ''' </summary>
    ''' <returns>The row, or nothing if no row is found.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
                                      As clsDbqMessageTemplate.clsDrqMessageTemplate

        ' Declare variables.
        Dim drDataRow As clsDbqMessageTemplate.clsDrqMessageTemplate = Nothing

        ' There is no WHERE and no ORDER BY, so which row comes back first is not defined by the
        ' query.
        Try

            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " & _
                                   "FROM [qMessageTemplate]"

            ' stTransaction may be Nothing only while the connection has no pending transaction.
            ' When the connection has one, this must be that transaction or the command is
            ' refused.
            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30   ' seconds

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)

                    Using dtDataTable As New clsDtqMessageTemplate

                        ' Load the record into the table.
                        sdaAdapter.Fill(dtDataTable)

                        ' Only the first row is returned, and any further rows are dropped.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = DirectCast(dtDataTable.Rows(0), clsDrqMessageTemplate)
                        End If

                    End Using

                End Using

            End Using

        Catch excError As ThreadAbortException
            'if a thread abort exception was triggered by no action, do nothing
            Throw
        Catch excError As Exception

            ' Return the error.
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataRow: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

        ' The result is Nothing when the table is empty. Both catches rethrow, so a failure never
        ' reaches this return.
        Return drDataRow

    End Function

    ''' <summary>
    ''' Retrieves records from the table by constructing a SELECT command using the
    ''' column names provided in <paramref name="aspParams">aspParams</paramref>
    ''' and the column values provided as the values for the parameters. This function
    ''' treats all fields as equal (=) comparisons for constructing a WHERE clause.
    ''' If you have specific needs, do not reuse this function - construct a similar
    ''' function that has the WHERE clause matching that need.
    ''' </summary>
    ''' <param name="scConnection">The database connection to use</param>
    ''' <param name="aspParams">The parameters to use to construct the 
    ''' SELECT command and a WHERE clause</param>
    ''' <returns>The first row found, or nothing if no row is found.</returns>
    ''' <remarks>The parameters names should be named the same as the table columns they represent,
    ''' but must start with @ so they are easily distinguished as parameters for
    ''' the events to use.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                      ByVal ParamArray aspParams() As SqlParameter) _
                                      As clsDbqMessageTemplate.clsDrqMessageTemplate

        ' Declare variables.
        Dim drDataRow As clsDbqMessageTemplate.clsDrqMessageTemplate = Nothing

        ' The WHERE clause is built with the same equality rules as GetRecord. When several rows
        ' match, only the first is returned, in an order the query does not define.
        Try
            ' Store the SQL that we will eventually run.
            Dim strSQLCommand As String
            Dim lstWhereClause As New List(Of String)
            Dim sqlParameter As SqlParameter

            strSQLCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            ' Add the dynamic where clause.
            For Each sqlParameter In aspParams

                ' Make sure the name of the parameter we're using to replace
                ' is preceded by a '@'.
                If sqlParameter.ParameterName.StartsWith("@") = False Then
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
                End If

                lstWhereClause.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)

            Next

            ' Without parameters this returns the first row of the whole table.
            If lstWhereClause.Count > 0 Then
                strSQLCommand = strSQLCommand & " WHERE " & String.Join(" AND ", lstWhereClause.ToArray)
            End If

            ' Finally go get the records.
            Using sqlCmd As New SqlCommand(strSQLCommand, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30   ' seconds
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)

                    Using dtDataTable As New clsDtqMessageTemplate

                        ' Load the record into the table.
                        sdaAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = DirectCast(dtDataTable.Rows(0), clsDrqMessageTemplate)
                        End If

                    End Using

                End Using

            End Using

        Catch excError As ThreadAbortException
            'if a thread abort exception was triggered by no action, do nothing
            Throw
        Catch excError As Exception

            ' Return the error.
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataRow: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Retrieves records from the table by constructing a SELECT command using the
    ''' column names provided in <paramref name="aspParams">aspParams</paramref>
    ''' and the column values provided as the values for the parameters. If the parameter's value
    ''' is a string, then it constructs a LIKE expression, otherwise it constructs
    ''' an equality expression.  If you have specific needs, do not use this method, instead
    ''' construct a method to handle your specific need.
    ''' </summary>
    ''' <param name="scConnection">The database connection to use</param>
    ''' <param name="aspParams">The parameters to use to construct the 
    ''' SELECT command and a WHERE clause</param>
    ''' <returns>The first row found, or nothing if no row is found.</returns>
    ''' <remarks>The parameters names should be named the same as the table columns they represent,
    ''' but must start with @ so they are easily distinguished as parameters for
    ''' the events to use.</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                          ByVal ParamArray aspParams() As SqlParameter) _
                                          As clsDbqMessageTemplate.clsDrqMessageTemplate

        ' Declare variables.
        Dim drDataRow As clsDbqMessageTemplate.clsDrqMessageTemplate = Nothing

        ' Strings use LIKE and other values use "=", as in GetRecordLike. A pattern can match many
        ' rows, but only the first is kept.
        Try
            ' Store the SQL that we will eventually run.
            Dim strSQLCommand As String
            Dim lstWhereClause As New List(Of String)
            Dim sqlParameter As SqlParameter

            strSQLCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            ' Add the dynamic where clause.
            For Each sqlParameter In aspParams

                ' Make sure the name of the parameter we're using to replace
                ' is preceded by a '@'.
                If sqlParameter.ParameterName.StartsWith("@") = False Then
                    ' This is thrown inside the Try, so it reaches the caller wrapped in an
                    ' ApplicationException.
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
                End If

                ' If the parameter value is a string
                If TypeOf sqlParameter.Value Is String Then
                    ' Use a like comparison
                    lstWhereClause.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & sqlParameter.ParameterName)

                Else
                    ' Use an equality comparison
                    lstWhereClause.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)

                End If
            Next

            If lstWhereClause.Count > 0 Then
                strSQLCommand = strSQLCommand & " WHERE " & String.Join(" AND ", lstWhereClause.ToArray)
            End If

            ' Finally go get the records.
            Using sqlCmd As New SqlCommand(strSQLCommand, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30   ' seconds
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)

                    Using dtDataTable As New clsDtqMessageTemplate

                        ' Load the record into the table.
                        sdaAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = DirectCast(dtDataTable.Rows(0), clsDrqMessageTemplate)
                        End If

                    End Using

                End Using

            End Using

        Catch excError As ThreadAbortException
            'if a thread abort exception was triggered by no action, do nothing
            Throw
        Catch excError As Exception

            ' Return the error.
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataRow: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

        Return drDataRow

    End Function

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                      ByVal intMessageTemplateID As Int32) _
                                      As clsDbqMessageTemplate.clsDrqMessageTemplate

        ' Declare variables.
        Dim drDataRow As clsDbqMessageTemplate.clsDrqMessageTemplate = Nothing

        ' The result is Nothing when no row has this ID.
        Try

            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " & _
                                   "FROM [qMessageTemplate] " & _
                                   "WHERE [MessageTemplateID] = @MessageTemplateID"

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30   ' seconds
                sqlCmd.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)

                    Using dtDataTable As New clsDtqMessageTemplate

                        ' Load the record into the table.
                        sdaAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = DirectCast(dtDataTable.Rows(0), clsDrqMessageTemplate)
                        End If

                    End Using

                End Using

            End Using

        Catch excError As ThreadAbortException
            'if a thread abort exception was triggered by no action, do nothing
            Throw
        Catch excError As Exception

            ' Return the error.
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataRow: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

        Return drDataRow

    End Function

    ' Generic Regeion
#Region "Generic Methods"

    ''' <summary>
    ''' Retrieves the table rows without binding the values to 
    ''' a dataset. Use this method to retrieve a list of items.
    ''' </summary>
    ''' <returns>The table used for databinding.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
                                        As clsDbqMessageTemplate.clsDtqMessageTemplate

        ' The whole table is returned unsorted. When there are no rows, the result is an empty
        ' table, not Nothing.
        Try

            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " & _
                                   "FROM [qMessageTemplate]"

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30   ' seconds

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)

                    Dim dtDataTable As New clsDtqMessageTemplate

                    ' Load the record into the table.
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable

                End Using

            End Using

        Catch excError As ThreadAbortException
            'if a thread abort exception was triggered by no action, do nothing
            Throw
        Catch excError As Exception

            ' Return the error.
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Function
    ''' <summary>
    ''' Retrieves the table rows without binding the values to
    ''' a dataset. Use this method to retrieve a list of items.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to use.</param>
    ''' <returns>The table used for databinding.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
                                            As clsDbqMessageTemplate.clsDtqMessageTemplate

        ' ValidateOrderBy runs while the SQL string is built, inside the Try. A bad or null clause
        ' therefore fails before the database is reached, and it arrives wrapped in an
        ' ApplicationException.
        Try

            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " & _
                                   "FROM [qMessageTemplate] " & _
                                   "ORDER BY " & ValidateOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30   ' seconds

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)

                    Dim dtDataTable As New clsDtqMessageTemplate

                    ' Load the record into the table.
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable

                End Using

            End Using

        Catch excError As ThreadAbortException
            'if a thread abort exception was triggered by no action, do nothing
            Throw
        Catch excError As Exception

            ' Return the error.
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves the table rows without binding the values to 
    ''' a dataset. Use this method to retrieve a list of items.
    ''' </summary>
    ''' <param name="aspParams">The parameters to use to construct the 
    ''' SELECT command and a WHERE clause</param>
    ''' <returns>The table used for databinding.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                        ByVal ParamArray aspParams() As SqlParameter) _
                                        As clsDbqMessageTemplate.clsDtqMessageTemplate

        ' The filter uses the same equality rules as GetRecord, but the command joins
        ' stTransaction. An empty parameter list returns the whole table.
        Try
            ' Store the SQL that we will eventually run.
            Dim strSQLCommand As String
            Dim lstWhereClause As New List(Of String)
            Dim sqlParameter As SqlParameter

            strSQLCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            ' Add the dynamic where clause.
            For Each sqlParameter In aspParams

                ' Make sure the name of the parameter we're using to replace
                ' is preceded by a '@'.
                If sqlParameter.ParameterName.StartsWith("@") = False Then
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
                End If

                lstWhereClause.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)

            Next

            If lstWhereClause.Count > 0 Then
                strSQLCommand = strSQLCommand & " WHERE " & String.Join(" AND ", lstWhereClause.ToArray)
            End If

            ' Finally go get the records.
            Using sqlCmd As New SqlCommand(strSQLCommand, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30   ' seconds
                ' These parameter objects stay attached to this command, so a later call needs new
                ' ones.
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)

                    Dim dtDataTable As New clsDtqMessageTemplate

                    ' Now load the dataset.
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable

                End Using

            End Using

        Catch excError As ThreadAbortException
            'if a thread abort exception was triggered by no action, do nothing
            Throw
        Catch excError As Exception

            ' Return the error.
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Function
    ''' <summary>
    ''' Retrieves the table rows without binding the values to
    ''' a dataset. Use this method to retrieve a list of items.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to use.</param>
    ''' <param name="aspParams">The parameters to use to construct the
    ''' SELECT command and a WHERE clause</param>
    ''' <returns>The table used for databinding.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                            ByVal ParamArray aspParams() As SqlParameter) _
                                            As clsDbqMessageTemplate.clsDtqMessageTemplate

        Try
            ' Store the SQL that we will eventually run.
            Dim strSQLCommand As String
            Dim lstWhereClause As New List(Of String)
            Dim sqlParameter As SqlParameter

            strSQLCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            ' Add the dynamic where clause.
            For Each sqlParameter In aspParams

                ' Make sure the name of the parameter we're using to replace
                ' is preceded by a '@'.
                If sqlParameter.ParameterName.StartsWith("@") = False Then
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
                End If

                lstWhereClause.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)

            Next

            If lstWhereClause.Count > 0 Then
                strSQLCommand = strSQLCommand & " WHERE " & String.Join(" AND ", lstWhereClause.ToArray)
            End If

            ' ORDER BY is appended only after the WHERE clause is complete, because SQL requires
            ' it to follow WHERE. It is also checked even when there are no parameters.
            strSQLCommand = strSQLCommand & " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Finally go get the records.
            Using sqlCmd As New SqlCommand(strSQLCommand, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30   ' seconds
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)

                    Dim dtDataTable As New clsDtqMessageTemplate

                    ' Now load the dataset.
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable

                End Using

            End Using

        Catch excError As ThreadAbortException
            'if a thread abort exception was triggered by no action, do nothing
            Throw
        Catch excError As Exception

            ' Return the error.
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves the table rows without binding the values to 
    ''' a dataset. Use this method to retrieve a list of items.
    ''' </summary>
    ''' <param name="aspParams">The parameters to use to construct the 
    ''' SELECT command and a WHERE clause</param>
    ''' <returns>The table used for databinding.</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                            ByVal ParamArray aspParams() As SqlParameter) _
                                            As clsDbqMessageTemplate.clsDtqMessageTemplate

        ' Strings use LIKE and other values use "=", as in GetRecordLike, and the result is
        ' unsorted. DBNull.Value gets "=" and matches no row under default ANSI_NULLS.
        Try
            ' Store the SQL that we will eventually run.
            Dim strSQLCommand As String
            Dim lstWhereClause As New List(Of String)
            Dim sqlParameter As SqlParameter

            strSQLCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            ' Add the dynamic where clause.
            For Each sqlParameter In aspParams

                ' Make sure the name of the parameter we're using to replace
                ' is preceded by a '@'.
                If sqlParameter.ParameterName.StartsWith("@") = False Then
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
                End If

                ' If the parameter value is a string
                If TypeOf sqlParameter.Value Is String Then
                    ' Use a like comparison
                    lstWhereClause.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & sqlParameter.ParameterName)

                Else
                    ' Use an equality comparison
                    lstWhereClause.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)

                End If
            Next

            If lstWhereClause.Count > 0 Then
                strSQLCommand = strSQLCommand & " WHERE " & String.Join(" AND ", lstWhereClause.ToArray)
            End If

            ' Finally go get the records.
            Using sqlCmd As New SqlCommand(strSQLCommand, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30   ' seconds
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)

                    Dim dtDataTable As New clsDtqMessageTemplate

                    ' Now load the dataset.
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable

                End Using

            End Using

        Catch excError As ThreadAbortException
            'if a thread abort exception was triggered by no action, do nothing
            Throw
        Catch excError As Exception

            ' Return the error.
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Function
    ''' <summary>
    ''' Retrieves the table rows without binding the values to
    ''' a dataset. Use this method to retrieve a list of items.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to use.</param>
    ''' <param name="aspParams">The parameters to use to construct the
    ''' SELECT command and a WHERE clause</param>
    ''' <returns>The table used for databinding.</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String,
                                                ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                                ByVal ParamArray aspParams() As SqlParameter) _
                                                As clsDbqMessageTemplate.clsDtqMessageTemplate

        ' The LIKE and equality rules of GetDataTableLike apply, followed by a checked ORDER BY. A
        ' null or empty strOrderBy throws rather than returning unsorted rows.
        Try
            ' Store the SQL that we will eventually run.
            Dim strSQLCommand As String
            Dim lstWhereClause As New List(Of String)
            Dim sqlParameter As SqlParameter

            strSQLCommand = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"

            ' Add the dynamic where clause.
            For Each sqlParameter In aspParams

                ' Make sure the name of the parameter we're using to replace
                ' is preceded by a '@'.
                If sqlParameter.ParameterName.StartsWith("@") = False Then
                    Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName))
                End If

                ' If the parameter value is a string
                If TypeOf sqlParameter.Value Is String Then
                    ' Use a like comparison
                    lstWhereClause.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & sqlParameter.ParameterName)

                Else
                    ' Use an equality comparison
                    lstWhereClause.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & sqlParameter.ParameterName)

                End If
            Next

            If lstWhereClause.Count > 0 Then
                strSQLCommand = strSQLCommand & " WHERE " & String.Join(" AND ", lstWhereClause.ToArray)
            End If

            ' ORDER BY goes last, after any WHERE clause.
            strSQLCommand = strSQLCommand & " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Finally go get the records.
            Using sqlCmd As New SqlCommand(strSQLCommand, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30   ' seconds
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)

                    Dim dtDataTable As New clsDtqMessageTemplate

                    ' Now load the dataset.
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable

                End Using

            End Using

        Catch excError As ThreadAbortException
            'if a thread abort exception was triggered by no action, do nothing
            Throw
        Catch excError As Exception

            ' Return the error.
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves the table rows without binding the values to 
    ''' a dataset. Use this method to retrieve a list of items.
    ''' </summary>
    ''' <param name="scConnection">The database connection to use</param>
    ''' <returns>The table used for databinding.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                        ByVal intMessageTemplateID As Int32) _
                                        As clsDbqMessageTemplate.clsDtqMessageTemplate

        ' This returns the rows with this ID. When none match, the result is an empty table, not
        ' Nothing.
        Try

            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " & _
                                   "FROM [qMessageTemplate] " & _
                                   "WHERE [MessageTemplateID] = @MessageTemplateID"

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30   ' seconds
                sqlCmd.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)

                    Dim dtDataTable As New clsDtqMessageTemplate

                    ' Load the record into the table.
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable

                End Using

            End Using

        Catch excError As ThreadAbortException
            'if a thread abort exception was triggered by no action, do nothing
            Throw
        Catch excError As Exception

            ' Return the error.
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Function
    ''' <summary>
    ''' Retrieves the table rows without binding the values to
    ''' a dataset. Use this method to retrieve a list of items.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to use.</param>
    ''' <param name="scConnection">The database connection to use</param>
    ''' <returns>The table used for databinding.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                            ByVal intMessageTemplateID As Int32) _
                                            As clsDbqMessageTemplate.clsDtqMessageTemplate

        Try

            ' The rows are first filtered to this ID and then sorted. The ORDER BY still has to
            ' pass ValidateOrderBy, even when at most a few rows can match.
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " & _
                                   "FROM [qMessageTemplate] " & _
                                   "WHERE [MessageTemplateID] = @MessageTemplateID " & _
                                   "ORDER BY " & ValidateOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30   ' seconds
                sqlCmd.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)

                    Dim dtDataTable As New clsDtqMessageTemplate

                    ' Load the record into the table.
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable

                End Using

            End Using

        Catch excError As ThreadAbortException
            'if a thread abort exception was triggered by no action, do nothing
            Throw
        Catch excError As Exception

            ' Return the error.
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves dataset records.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction) _
                                      As clsDsqMessageTemplate

        ' Unlike the GetRecord overloads, this unfiltered load joins stTransaction. It can
        ' therefore run while the connection has a pending transaction.
        Try
            ' Get the record.
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] " & _
                                   "FROM [qMessageTemplate]"

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30   ' seconds

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)

                    ' The dataset is returned even when the table has no rows. Callers test the
                    ' row count rather than Nothing.
                    Dim dsDataSet As New clsDsqMessageTemplate

                    ' load the dataset
                    sdaAdapter.Fill(dsDataSet, "qMessageTemplate")

                    ' return the dataset
                    Return dsDataSet

                End Using

            End Using

        Catch excError As ThreadAbortException
            'if a thread abort exception was triggered by no action, do nothing
            Throw
        Catch excError As Exception

            ' Return the error.
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & excError.Message, excError)
        End Try

    End Function

#End Region

End Class
