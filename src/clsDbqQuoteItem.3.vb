Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqQuoteItem

    '****************************
    '* Representation of Fields *
    '****************************
    '= Begin code block containing references to fields
    '= End code block containing references to fields

    '===================================
    '== Begin code block containing query logic
    '== 

#Region "Update code"
#Region "Update Overload 1"
    ''' <summary>
    ''' Writes every column of one quote item over the caller's connection and transaction. The
    ''' connection must already be open. If it has a pending local transaction, stTransaction must
    ''' be that transaction, or SqlClient refuses to execute.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal lngQuoteItemID As Int64, _
                             ByVal strQuoteItemDescription As String, _
                             ByVal decQuoteItemPrice As Decimal, _
                             ByVal intQuoteItemQty As Int32, _
                             ByVal lngItemID As Int64, _
                             ByVal lngQuoteID As Int64, _
                             ByVal lngQuoteSectionID As Int64?, _
                             ByVal lngqLeadLeadTimeID As Int64?, _
                             ByVal strNotes As String)

        Try

            '= Constructing string query to run against the database
            '= Building UPDATE statement to update record in qQuoteItem database.
            Dim strSQL As String = "UPDATE [qQuoteItem] SET" & _
                                 " [QuoteItemDescription] = @QuoteItemDescription," & _
                                 " [QuoteItemPrice] = @QuoteItemPrice," & _
                                 " [QuoteItemQty] = @QuoteItemQty," & _
                                 " [ItemID] = @ItemID," & _
                                 " [QuoteID] = @QuoteID," & _
                                 " [QuoteSectionID] = @QuoteSectionID," & _
                                 " [qLeadLeadTimeID] = @qLeadLeadTimeID," & _
                                 " [Notes] = @Notes" & _
                                 " WHERE [QuoteItemID] = @QuoteItemID"

            ' An ID that matches no row updates nothing and raises no error. The affected row
            ' count is not checked.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Sets the timeout limit of the query.
                cmdCommand.CommandTimeout = 30

                '= Populating fields in qQuoteItem
                cmdCommand.Parameters.Add("@QuoteItemID", SqlDbType.BigInt).Value = lngQuoteItemID
                ' VarChar is non-Unicode, so characters outside the column's code page do not
                ' survive the round trip.
                cmdCommand.Parameters.Add("@QuoteItemDescription", SqlDbType.VarChar).Value = strQuoteItemDescription
                ' Money keeps four decimal places and spans about plus or minus 922 trillion. A
                ' decimal outside that range fails when the command executes.
                cmdCommand.Parameters.Add("@QuoteItemPrice", SqlDbType.Money).Value = decQuoteItemPrice
                cmdCommand.Parameters.Add("@QuoteItemQty", SqlDbType.Int).Value = intQuoteItemQty
                cmdCommand.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = lngItemID
                cmdCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID

                '= Check whether parameter has a value before setting value.
                If lngQuoteSectionID Is Nothing Then

                    ' A Nothing section ID becomes SQL NULL. The Else branch boxes the underlying
                    ' Int64 value.
                    cmdCommand.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = System.DBNull.Value

                Else

                    cmdCommand.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = lngQuoteSectionID

                End If

                '= Check whether parameter has a value before setting value.
                If lngqLeadLeadTimeID Is Nothing Then

                    cmdCommand.Parameters.Add("@qLeadLeadTimeID", SqlDbType.BigInt).Value = System.DBNull.Value

                Else

                    cmdCommand.Parameters.Add("@qLeadLeadTimeID", SqlDbType.BigInt).Value = lngqLeadLeadTimeID

                End If

                '= Test value for Nothing. If the value is Nothing,
                '= the value stored in the database will be NULL.
                If strNotes Is Nothing Then

                    ' Nothing stores NULL, while an empty string stores an empty string. Readers
                    ' of the column see the two as different.
                    cmdCommand.Parameters.Add("@Notes", SqlDbType.VarChar).Value = System.DBNull.Value

                Else

                    cmdCommand.Parameters.Add("@Notes", SqlDbType.VarChar).Value = strNotes

                End If

                '= Execute database query
                cmdCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            '= Do not translate the exception if it is ThreadAbort.
            Throw

        Catch ex As Exception

            ' The original exception, usually a SqlException, is kept as InnerException. Callers
            ' that need the server error number must look there.
            Throw New ApplicationException("clsDbqQuoteItem.Update: Error updating record in table ""qQuoteItem"": " & ex.Message, ex)

        End Try

    End Sub
#End Region

#Region "Update Overload 2"
    ''' <summary>
    ''' Writes every column from the row's current values. DBNull in the row passes through
    ''' unchanged, so no Nothing checks are needed here. A row in the Deleted state cannot be read
    ''' and fails before the command runs.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbqQuoteItem.clsDrqQuoteItem)

        Try

            '= Constructing string query to run against the database
            '= Building UPDATE statement to update record in qQuoteItem database.
            Dim strSQL As String = "UPDATE [qQuoteItem] SET" & _
                                 " [QuoteItemDescription] = @QuoteItemDescription," & _
                                 " [QuoteItemPrice] = @QuoteItemPrice," & _
                                 " [QuoteItemQty] = @QuoteItemQty," & _
                                 " [ItemID] = @ItemID," & _
                                 " [QuoteID] = @QuoteID," & _
                                 " [QuoteSectionID] = @QuoteSectionID," & _
                                 " [qLeadLeadTimeID] = @qLeadLeadTimeID," & _
                                 " [Notes] = @Notes" & _
                                 " WHERE [QuoteItemID] = @QuoteItemID"

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Sets the timeout limit of the query.
                cmdCommand.CommandTimeout = 30

                '= Populating fields in qQuoteItem
                cmdCommand.Parameters.Add("@QuoteItemID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteItemID)
                ' These lookups use the FieldName constants, which must equal the column names of
                ' the row's table. A missing column throws before anything is sent.
                cmdCommand.Parameters.Add("@QuoteItemDescription", SqlDbType.VarChar).Value = drRow(FieldNameQuoteItemDescription)
                cmdCommand.Parameters.Add("@QuoteItemPrice", SqlDbType.Money).Value = drRow(FieldNameQuoteItemPrice)
                cmdCommand.Parameters.Add("@QuoteItemQty", SqlDbType.Int).Value = drRow(FieldNameQuoteItemQty)
                cmdCommand.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = drRow(FieldNameItemID)
                cmdCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
                cmdCommand.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteSectionID)
                cmdCommand.Parameters.Add("@qLeadLeadTimeID", SqlDbType.BigInt).Value = drRow(FieldNameqLeadLeadTimeID)
                cmdCommand.Parameters.Add("@Notes", SqlDbType.VarChar).Value = drRow(FieldNameNotes)

                '= Execute database query
                cmdCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            '= Do not translate the exception if it is ThreadAbort.
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqQuoteItem.Update: Error updating record in table ""qQuoteItem"": " & ex.Message, ex)

        End Try

    End Sub
#End Region

#Region "Update Overload 3"
    ''' <summary>
    ''' Partial update: only the columns named by the parameters are set, and the row is chosen by
    ''' lngQuoteItemID. The caller owns the connection and transaction, as in the other overloads.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                         ByVal stTransaction As SqlTransaction, _
                         lngQuoteItemID As Int64, ByVal ParamArray aspParams() As SqlParameter)

        ' This check runs before Try, so a bad name reaches the caller as a plain
        ' ApplicationException. A missing "@" is caught inside Try instead and arrives wrapped
        ' with the method prefix.
        CheckParameterNames(aspParams)

        ' Create a generic list for the fields that will
        ' be used to build our command string
        Dim lstCommandFields As New List(Of String)

        Try

            ' Iterate thru each of the parameters passed to this function
            ' to build the command string
            For Each spParam In aspParams

                ' Check to ensure each of the parameter names begin with
                ' the prefix "@". If the prefix does not exist, throw an
                ' ApplicationException error.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Parameters start with "@" but columns do not. This uses the
                ' TrimStart() function to trim the leading "@" character
                ' from the parameter name.
                ' Then, it adds a string with the format [FieldName] = @ParameterName
                lstCommandFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Each parameter name doubles as a column name. For example, "@Notes" and
            ' "@QuoteItemQty" give "UPDATE [qQuoteItem] SET [Notes] = @Notes, [QuoteItemQty] =
            ' @QuoteItemQty WHERE [QuoteItemID] = @QuoteItemID". With no parameters the SET list
            ' is empty and the statement fails on the server.
            Dim strSQL As String = "UPDATE [qQuoteItem] SET " & _
                                    String.Join(", ", lstCommandFields.ToArray) & _
                                    " WHERE [QuoteItemID] = @QuoteItemID"

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Sets the timeout limit of the query.
                cmdCommand.CommandTimeout = 30

                '= Populating fields in qQuoteItem
                cmdCommand.Parameters.Add("@QuoteItemID", SqlDbType.BigInt).Value = lngQuoteItemID

                ' AddRange moves the caller's SqlParameter objects into this command's collection.
                ' ADO.NET rejects a SqlParameter that already belongs to another collection, so
                ' each call needs fresh parameter objects.
                cmdCommand.Parameters.AddRange(aspParams)

                '= Execute database query
                cmdCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            '= Do not translate the exception if it is ThreadAbort.
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqQuoteItem.Update: Error updating record in table ""qQuoteItem"": " & ex.Message, ex)

        End Try

    End Sub
#End Region

#End Region

#Region "GetDataRow"
#Region "GetDataRow Overload 1"
    ''' <summary>
    ''' Reads the whole table but returns only its first row. Without ORDER BY, which row comes
    ''' first is not defined. Returns Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDbqQuoteItem.clsDrqQuoteItem

        Dim drTarget As clsDbqQuoteItem.clsDrqQuoteItem = Nothing

        Dim strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

        Try

            '= Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                '= Instantiate a new command object passing the SQL query
                '= and database connection object.
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    ' Sets the timeout limit of the query.
                    cmdCommand.CommandTimeout = 30

                    '= Instantiate a new data adapter object to
                    '= execute the command.
                    Using daAdapter As New SqlDataAdapter(cmdCommand)

                        Using dtTarget As New clsDbqQuoteItem.clsDtqQuoteItem

                            '= Fill an existing DataTable object rather than
                            '= exposing the shared DataTable object that comes
                            '= from the DbDataAdapater.Fill method.
                            daAdapter.Fill(dtTarget)

                            '= Check whether the row returned from the overload
                            '= exists and return if it contains data.
                            If dtTarget.Rows.Count > 0 Then

                                '= Defining drTarget as the first row.
                                drTarget = DirectCast(dtTarget.Rows(0), clsDbqQuoteItem.clsDrqQuoteItem)

                            End If

                        End Using

                    End Using

                End Using

                ' End Using disposes the connection as well, so it is released even when Fill
                ' throws before this line.
                scConnection.Close()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            '= Do not translate the exception if it is ThreadAbort.
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqQuoteItem.GetDataRow: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)

        End Try

        '= Return the row from the database query.
        Return drTarget

    End Function
#End Region

#Region "GetDataRow Overload 2"
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDbqQuoteItem.clsDrqQuoteItem

        CheckParameterNames(aspParams)

        Dim drTarget As clsDbqQuoteItem.clsDrqQuoteItem = Nothing

        ' Create a generic list for the fields that will
        ' be used to build our command string
        Dim lstFields As New List(Of String)

        ' This creates the first part of our command.
        Dim strSQL As String = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

        Try

            ' Iterate thru each of the parameters passed to this function
            ' to build the command string
            For Each spParam In aspParams

                ' Check to ensure each of the parameter names begin with
                ' the prefix "@". If the prefix does not exist, throw an
                ' ApplicationException error.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This throw sits inside Try, so callers see it wrapped in the outer
                    ' ApplicationException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Parameters start with "@" but columns do not. This uses the
                ' Trim() function to remove the "@" character
                ' from the parameter name.
                ' Then, it adds a string with the format [FieldName] = @ParameterName
                lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Check that there is at least one field listed in the WHERE
            ' clause of our command string
            If lstFields.Count > 0 Then

                ' We use the Join() function to join our parameter
                ' strings together separated by the AND logic.
                strSQL = String.Concat(strSQL, " WHERE " & Join(lstFields.ToArray, " AND "))

            End If

            '= Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                '= Instantiate a new command object passing the SQL query
                '= and database connection object.
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    ' Sets the timeout limit of the query.
                    cmdCommand.CommandTimeout = 30

                    ' Adds parameters to the SQL command
                    cmdCommand.Parameters.AddRange(aspParams)

                    '= Instantiate a new data adapter object to
                    '= execute the command.
                    Using daAdapter As New SqlDataAdapter(cmdCommand)

                        Using dtTarget As New clsDbqQuoteItem.clsDtqQuoteItem

                            '= Fill an existing DataTable object rather than
                            '= exposing the shared DataTable object that comes
                            '= from the DbDataAdapater.Fill method.
                            daAdapter.Fill(dtTarget)

                            '= Check whether the row returned from the overload
                            '= exists and return if it contains data.
                            If dtTarget.Rows.Count > 0 Then

                                '= Defining drTarget as the first row.
                                drTarget = DirectCast(dtTarget.Rows(0), clsDbqQuoteItem.clsDrqQuoteItem)

                            End If

                        End Using

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            '= Do not translate the exception if it is ThreadAbort.
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqQuoteItem.GetDataRow: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)

        End Try

        '= Return the row from the database query.
        Return drTarget

    End Function
#End Region

#Region "GetDataRowLike Overload 3"
    ''' <summary>
    ''' Like the equality overload, except that string values are compared with LIKE. Only the first
    ''' matching row is returned, or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbqQuoteItem.clsDrqQuoteItem

        CheckParameterNames(aspParams)

        Dim drTarget As clsDbqQuoteItem.clsDrqQuoteItem = Nothing

        '= Create a generic list for the fields that will
        ' be used to build our command string.
        Dim lstFields As New List(Of String)

        ' This creates the first part of our command.
        Dim strSQL As String = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

        Try

            '= Iterate through each of the parameters passed to this function to build
            '= the command string.
            For Each spParam In aspParams

                '= Check to ensure each of the parameter names begin with the prefix "@". 
                '= If the prefix does not exist, throw an ApplicationException error.
                If Not spParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                End If

                '= Build the WHERE clause here. Differentiate the syntax between
                '= columns using LIKE verbiage and columns using = verbiage. 
                '= LIKE verbiage is used in string columns.
                If TypeOf spParam.Value Is String Then

                    ' LIKE is chosen from the runtime type of Value, not from SqlDbType or the
                    ' column type. The caller puts any wildcards in the value, such as "%pump%". A
                    ' "%", "_" or "[" typed by a user also acts as a wildcard.
                    lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " LIKE " & spParam.ParameterName)

                Else

                    ' A DBNull value lands here as "= @Name". Under the default ANSI_NULLS setting
                    ' that matches no row, so NULL columns cannot be selected through this filter.
                    lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)

                End If

            Next

            '= Check that there is at least one field listed in the WHERE clause of our command string.
            If lstFields.Count > 0 Then

                '= We use the Join() function to join our parameter
                '= strings together separated by the AND logic.
                strSQL = String.Concat(strSQL, " WHERE " & Join(lstFields.ToArray, " AND "))

            End If

            '= Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                '= Instantiate a new command object passing the SQL query
                '= and database connection object.
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    '= Sets the timeout limit of the query.
                    cmdCommand.CommandTimeout = 30

                    '= Add parameters to the SQL command.
                    cmdCommand.Parameters.AddRange(aspParams)

                    '= Instantiate a new data adapter object to
                    '= execute the command.
                    Using daAdapter As New SqlDataAdapter(cmdCommand)

                        Using dtTarget As New clsDbqQuoteItem.clsDtqQuoteItem

                            '= Fill an existing DataTable object rather than
                            '= exposing the shared DataTable object that comes
                            '= from the DbDataAdapater.Fill method.
                            daAdapter.Fill(dtTarget)

                            '= Check whether the row returned from the overload
                            '= exists and return if it contains data.
                            If dtTarget.Rows.Count > 0 Then

                                '= Defining drTarget as the first row.
                                drTarget = DirectCast(dtTarget.Rows(0), clsDbqQuoteItem.clsDrqQuoteItem)

                            End If

                        End Using

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            '= Do not translate the exception if it is ThreadAbort.
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqQuoteItem.GetDataRow: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)

        End Try

        '= Return the row from the database query.
        Return drTarget

    End Function

#End Region

#Region "GetDataRow Overload 4"
    ''' <summary>
    ''' Fetches by key. AddWithValue infers BigInt from the Int64 argument. Returns Nothing when no
    ''' row has this ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngQuoteItemID As Int64) As clsDbqQuoteItem.clsDrqQuoteItem

        Dim drTarget As clsDbqQuoteItem.clsDrqQuoteItem = Nothing

        Dim strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID"

        Try

            '= Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                '= Instantiate a new command object passing the SQL query
                '= and database connection object.
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    ' Sets the timeout limit of the query.
                    cmdCommand.CommandTimeout = 30

                    cmdCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)

                    '= Instantiate a new data adapter object to
                    '= execute the command.
                    Using daAdapter As New SqlDataAdapter(cmdCommand)

                        Using dtTarget As New clsDbqQuoteItem.clsDtqQuoteItem

                            '= Fill an existing DataTable object rather than
                            '= exposing the shared DataTable object that comes
                            '= from the DbDataAdapater.Fill method.
                            daAdapter.Fill(dtTarget)

                            '= Check whether the row returned from the overload
                            '= exists and return if it contains data.
                            If dtTarget.Rows.Count > 0 Then

                                '= Defining drTarget as the first row.
                                drTarget = DirectCast(dtTarget.Rows(0), clsDbqQuoteItem.clsDrqQuoteItem)

                            End If

                        End Using

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            '= Do not translate the exception if it is ThreadAbort.
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqQuoteItem.GetDataRow: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)

        End Try

        '= Return the row from the database query.
        Return drTarget

    End Function

#End Region
#End Region

#Region "GetDataTable"
#Region "GetDataTable Overload 1"
    ''' <summary>
    ''' Returns every row. An empty table yields an empty clsDtqQuoteItem, not Nothing. If the query
    ''' fails, the exception below is thrown and nothing is returned.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDbqQuoteItem.clsDtqQuoteItem

        Dim dtQuoteItems As clsDbqQuoteItem.clsDtqQuoteItem

        Dim strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

        Try

            '= Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                '= Instantiate a new command object passing the SQL query
                '= and database connection object.
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    ' Sets the timeout limit of the query.
                    cmdCommand.CommandTimeout = 30

                    '= Instantiate a new data adapter object to
                    '= execute the command.
                    Using daAdapter As New SqlDataAdapter(cmdCommand)

                        '= Create new data table to hold the results of the query
                        dtQuoteItems = New clsDbqQuoteItem.clsDtqQuoteItem

                        '= Fill the data table with the query results.
                        daAdapter.Fill(dtQuoteItems)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            '= Do not translate the exception if it is ThreadAbort.
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)

        End Try

        '= Return the filled data table.
        Return dtQuoteItems

    End Function
#End Region

#Region "GetDataTable Overload 2"
    ''' <summary>
    ''' Same as GetDataTable, but sorted by strOrderBy, which must name columns as CheckOrderBy
    ''' allows. The check runs before Try, so a rejected sort text is not wrapped.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbqQuoteItem.clsDtqQuoteItem

        CheckOrderBy(strOrderBy)

        Dim dtQuoteItems As clsDbqQuoteItem.clsDtqQuoteItem

        ' Column names cannot be passed as SQL parameters, so the sort text is joined into the
        ' command as it stands. Only text that passed CheckOrderBy reaches this line.
        Dim strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] ORDER BY " & strOrderBy

        Try

            '= Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                '= Instantiate a new command object passing the SQL query
                '= and database connection object.
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    ' Sets the timeout limit of the query.
                    cmdCommand.CommandTimeout = 30

                    '= Instantiate a new data adapter object to
                    '= execute the command.
                    Using daAdapter As New SqlDataAdapter(cmdCommand)

                        '= Create new data table to hold the results of the query
                        dtQuoteItems = New clsDbqQuoteItem.clsDtqQuoteItem

                        '= Fill the data table with the query results.
                        daAdapter.Fill(dtQuoteItems)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            '= Do not translate the exception if it is ThreadAbort.
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)

        End Try

        '= Return the filled data table.
        Return dtQuoteItems

    End Function
#End Region

#Region "GetDataTable Overload 3"
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDbqQuoteItem.clsDtqQuoteItem

        CheckParameterNames(aspParams)

        Dim dtQuoteItems As clsDbqQuoteItem.clsDtqQuoteItem

        ' Create a generic list for the fields that will
        ' be used to build our command string
        Dim lstFields As New List(Of String)

        ' This creates the first part of our command.
        Dim strSQL As String = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

        Try

            ' Iterate thru each of the parameters passed to this function
            ' to build the command string
            For Each spParam In aspParams

                ' Check to ensure each of the parameter names begin with
                ' the prefix "@". If the prefix does not exist, throw an
                ' ApplicationException error.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Parameters start with "@" but columns do not. This uses the
                ' Trim() function to remove the "@" character
                ' from the parameter name.
                ' Then, it adds a string with the format [FieldName] = @ParameterName
                lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Check that there is at least one field listed in the WHERE
            ' clause of our command string
            If lstFields.Count > 0 Then

                ' We use the Join() function to join our parameter
                ' strings together separated by the AND logic.
                strSQL = String.Concat(strSQL, " WHERE " & Join(lstFields.ToArray, " AND "))

            End If

            '= Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                '= Instantiate a new command object passing the SQL query
                '= and database connection object.
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    ' Sets the timeout limit of the query.
                    cmdCommand.CommandTimeout = 30

                    ' Adds parameters to the SQL command
                    cmdCommand.Parameters.AddRange(aspParams)

                    '= Instantiate a new data adapter object to
                    '= execute the command.
                    Using daAdapter As New SqlDataAdapter(cmdCommand)

                        '= Create new data table to hold the results of the query
                        dtQuoteItems = New clsDbqQuoteItem.clsDtqQuoteItem

                        '= Fill the data table with the query results.
                        daAdapter.Fill(dtQuoteItems)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            '= Do not translate the exception if it is ThreadAbort.
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)

        End Try

        '= Return the filled data table.
        Return dtQuoteItems

    End Function
#End Region

#Region "GetDataTable Overload 4"
    ''' <summary>
    ''' Filter as in the overload above, then sort. Both checks run before any SQL is built.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDbqQuoteItem.clsDtqQuoteItem

        CheckParameterNames(aspParams)
        CheckOrderBy(strOrderBy)

        Dim dtQuoteItems As clsDbqQuoteItem.clsDtqQuoteItem

        ' Create a generic list for the fields that will
        ' be used to build our command string
        Dim lstFields As New List(Of String)

        ' This creates the first part of our command.
        Dim strSQL As String = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

        Try

            ' Iterate thru each of the parameters passed to this function
            ' to build the command string
            For Each spParam In aspParams

                ' Check to ensure each of the parameter names begin with
                ' the prefix "@". If the prefix does not exist, throw an
                ' ApplicationException error.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Parameters start with "@" but columns do not. This uses the
                ' Trim() function to remove the "@" character
                ' from the parameter name.
                ' Then, it adds a string with the format [FieldName] = @ParameterName
                lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Check that there is at least one field listed in the WHERE
            ' clause of our command string
            If lstFields.Count > 0 Then

                ' We use the Join() function to join our parameter
                ' strings together separated by the AND logic.
                strSQL = String.Concat(strSQL, " WHERE " & Join(lstFields.ToArray, " AND "))

            End If

            ' Adds sort logic to the end of the command
            strSQL = String.Concat(strSQL, " ORDER BY " & strOrderBy)

            '= Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                '= Instantiate a new command object passing the SQL query
                '= and database connection object.
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    ' Sets the timeout limit of the query.
                    cmdCommand.CommandTimeout = 30

                    ' Adds parameters to the SQL command
                    cmdCommand.Parameters.AddRange(aspParams)

                    '= Instantiate a new data adapter object to
                    '= execute the command.
                    Using daAdapter As New SqlDataAdapter(cmdCommand)

                        '= Create new data table to hold the results of the query
                        dtQuoteItems = New clsDbqQuoteItem.clsDtqQuoteItem

                        '= Fill the data table with the query results.
                        daAdapter.Fill(dtQuoteItems)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            '= Do not translate the exception if it is ThreadAbort.
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)

        End Try

        '= Return the filled data table.
        Return dtQuoteItems

    End Function
#End Region

#Region "GetDataTableLike Overload 5"
    ''' <summary>
    ''' All rows matching every condition, with LIKE for string values and "=" otherwise. The rules
    ''' are the same as in GetDataRowLike.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbqQuoteItem.clsDtqQuoteItem

        CheckParameterNames(aspParams)

        Dim dtQuoteItems As clsDbqQuoteItem.clsDtqQuoteItem

        '= Create a generic list for the fields that will
        ' be used to build our command string.
        Dim lstFields As New List(Of String)

        ' This creates the first part of our command.
        Dim strSQL As String = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

        Try

            '= Iterate through each of the parameters passed to this function to build
            '= the command string.
            For Each spParam In aspParams

                '= Check to ensure each of the parameter names begin with the prefix "@". 
                '= If the prefix does not exist, throw an ApplicationException error.
                If Not spParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                End If

                '= Build the WHERE clause here. Differentiate the syntax between
                '= columns using LIKE verbiage and columns using = verbiage. 
                '= LIKE verbiage is used in string columns.
                If TypeOf spParam.Value Is String Then

                    lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " LIKE " & spParam.ParameterName)

                Else

                    lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)

                End If

            Next

            '= Check that there is at least one field listed in the WHERE clause of our command string.
            If lstFields.Count > 0 Then

                '= We use the Join() function to join our parameter
                '= strings together separated by the AND logic.
                strSQL = String.Concat(strSQL, " WHERE " & Join(lstFields.ToArray, " AND "))

            End If

            '= Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                '= Instantiate a new command object passing the SQL query
                '= and database connection object.
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    '= Sets the timeout limit of the query.
                    cmdCommand.CommandTimeout = 30

                    '= Add parameters to the SQL command.
                    cmdCommand.Parameters.AddRange(aspParams)

                    '= Instantiate a new data adapter object to
                    '= execute the command.
                    Using daAdapter As New SqlDataAdapter(cmdCommand)

                        '= Create new data table to hold the results of the query
                        dtQuoteItems = New clsDbqQuoteItem.clsDtqQuoteItem

                        '= Fill the data table with the query results.
                        daAdapter.Fill(dtQuoteItems)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            '= Do not translate the exception if it is ThreadAbort.
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)

        End Try

        '= Return the filled data table.
        Return dtQuoteItems

    End Function

#End Region

#Region "GetDataTableLikeSort Overload 6"
    ''' <summary>
    ''' LIKE filter as in GetDataTableLike, followed by a sort that CheckOrderBy has accepted.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDbqQuoteItem.clsDtqQuoteItem

        CheckParameterNames(aspParams)
        CheckOrderBy(strOrderBy)

        Dim dtQuoteItems As clsDbqQuoteItem.clsDtqQuoteItem

        '= Create a generic list for the fields that will
        ' be used to build our command string.
        Dim lstFields As New List(Of String)

        ' This creates the first part of our command.
        Dim strSQL As String = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"

        Try

            '= Iterate through each of the parameters passed to this function to build
            '= the command string.
            For Each spParam In aspParams

                '= Check to ensure each of the parameter names begin with the prefix "@". 
                '= If the prefix does not exist, throw an ApplicationException error.
                If Not spParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                End If

                '= Build the WHERE clause here. Differentiate the syntax between
                '= columns using LIKE verbiage and columns using = verbiage. 
                '= LIKE verbiage is used in string columns.
                If TypeOf spParam.Value Is String Then

                    lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " LIKE " & spParam.ParameterName)

                Else

                    lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)

                End If

            Next

            '= Check that there is at least one field listed in the WHERE clause of our command string.
            If lstFields.Count > 0 Then

                '= We use the Join() function to join our parameter
                '= strings together separated by the AND logic.
                strSQL = String.Concat(strSQL, " WHERE " & Join(lstFields.ToArray, " AND "))

            End If

            ' Adds sort logic to the end of the command
            strSQL = String.Concat(strSQL, " ORDER BY " & strOrderBy)

            '= Open database connection.
            Using scConnection As New SqlConnection(g_strConnectionString)

                scConnection.Open()

                '= Instantiate a new command object passing the SQL query
                '= and database connection object.
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    '= Sets the timeout limit of the query.
                    cmdCommand.CommandTimeout = 30

                    '= Add parameters to the SQL command.
                    cmdCommand.Parameters.AddRange(aspParams)

                    '= Instantiate a new data adapter object to
                    '= execute the command.
                    Using daAdapter As New SqlDataAdapter(cmdCommand)

                        '= Create new data table to hold the results of the query
                        dtQuoteItems = New clsDbqQuoteItem.clsDtqQuoteItem

                        '= Fill the data table with the query results.
                        daAdapter.Fill(dtQuoteItems)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            '= Do not translate the exception if it is ThreadAbort.
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " & ex.Message, ex)

        End Try

        '= Return the filled data table.
        Return dtQuoteItems

    End Function

#End Region
#End Region

    '== End code block containing query logic
    '==
    '===================================

    ' Parameter names double as column names in the generated command text,
    ' so they must be plain identifiers.
    Private Shared Sub CheckParameterNames(ByVal aspParams() As SqlParameter)

        ' ParamArray gives an empty array when no arguments are passed, so Nothing arrives only
        ' when a caller passes it explicitly.
        If aspParams Is Nothing Then Return

        For Each spParam In aspParams
            ' Only names that start with "@" are tested here. Names without it are left to the "@"
            ' check inside each method. A name must be "@" followed by letters, digits or
            ' underscores: "@QuoteID" passes, while "@Quote ID" or "@ID]" throws.
            If spParam IsNot Nothing AndAlso spParam.ParameterName IsNot Nothing AndAlso _
               spParam.ParameterName.StartsWith("@") AndAlso _
               Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
            End If
        Next

    End Sub

    ' A sort expression is a comma separated list of column names, plain or
    ' in brackets and optionally qualified, each optionally followed by ASC or DESC.
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)

        ' One sort term is a bracketed name (any text except "]") or a word, optionally dotted,
        ' then optionally ASC or DESC. Examples are "[QuoteItemPrice] DESC" and
        ' "qQuoteItem.QuoteID".
        Dim strTerm As String = "(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?"

        ' Nothing, an empty string or blanks fail, because at least one term is required.
        ' "QuoteID, QuoteItemID desc" passes, as the match ignores case. "LEN(Notes)" fails
        ' because parentheses are not allowed.
        If strOrderBy Is Nothing OrElse _
           Not Regex.IsMatch(strOrderBy, "^\s*" & strTerm & "(\s*,\s*" & strTerm & ")*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If

    End Sub


End Class
