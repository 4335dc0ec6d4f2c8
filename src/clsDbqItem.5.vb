' Reads rows of qItem with one fixed thirteen-column SELECT and returns them as a dataset, a
' single row or a table, using the project's own typed classes. Each filtered method builds a
' WHERE clause from its SqlParameter list: the column names come from the parameter names, the
' conditions are joined with AND, and the same parameter objects are bound to the command. The
' Like variants switch string values to a LIKE comparison. Sorting methods add an ORDER BY,
' checked by CheckOrderBy, after any WHERE. GetRecord and GetRecordLike open their own connection
' from g_strConnectionString, while the other methods use the connection the caller passes in.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqItem

#Region " Read Records "

#Region " Dataset "

    ''' <summary>
    ''' Opens and closes its own connection, so it needs no connection from the caller. Every
    ''' parameter becomes an equality condition on the column with the same name. With no
    ''' parameters, the whole of qItem is read.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsqItem
        Dim qsqItem As clsDsqItem = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each spParam In aspParams
                ' The leading '@' is required because the parameter name is used twice: trimmed,
                ' it becomes the column name, and as it stands it is the placeholder in the SQL
                ' text.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends of the name. For example, a parameter named
                ' "@ItemCode" yields the condition "[ItemCode] = @ItemCode".
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Join puts " AND " between the conditions, so every condition must hold. For
            ' "@CompanyID" and "@ItemIsActive" the clause becomes " WHERE [CompanyID] = @CompanyID
            ' AND [ItemIsActive] = @ItemIsActive".
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to this command, so the
                    ' values bound are exactly the ones whose names built the WHERE clause.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        qsqItem = New clsDsqItem
                        ' Filling under the table name "qItem" puts the rows into the dataset's
                        ' table of that name, not into a default "Table".
                        sdaAdapter.Fill(DirectCast(qsqItem, DataSet), "qItem")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so that it is not wrapped in the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is appended so
            ' that callers see the database error text.
            Throw New ApplicationException("clsDbqItem.GetRecord: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try
        ' This line is reached only after a successful fill, so the result is not Nothing here. A
        ' query that matches nothing gives a dataset whose qItem table has no rows.
        Return qsqItem
    End Function

    ''' <summary>
    ''' Works like GetRecord, except that parameters holding a String are compared with LIKE. This
    ''' lets the caller pass SQL wildcards such as % and _ inside the value.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsqItem
        Dim qsqItem As clsDsqItem = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a value whose runtime type is String selects LIKE. Numbers, booleans,
                ' DBNull and Nothing all fall to the equality branch.
                If TypeOf spParam.Value Is String Then
                    ' For example, "@ItemCode" with value "AB%" yields "[ItemCode] LIKE @ItemCode"
                    ' and matches every code that starts with AB. A value without wildcards
                    ' matches much as equality would.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        qsqItem = New clsDsqItem
                        sdaAdapter.Fill(DirectCast(qsqItem, DataSet), "qItem")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetRecord: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try
        Return qsqItem
    End Function

#End Region

#Region " DataRow "

    ''' <summary>
    ''' Reads the unfiltered table through the caller's connection. SqlDataAdapter.Fill opens a
    ''' closed connection and closes it again, and leaves an open connection open, so the connection
    ''' may be in either state.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrqItem
        Dim qitRow As clsDrqItem = Nothing
        Try
            Dim strSQL As String
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using qtqItem As New clsDtqItem
                        ' The cast to DataTable selects the Fill overload that loads rows straight
                        ' into this typed table.
                        sdaAdapter.Fill(DirectCast(qtqItem, DataTable))
                        ' When nothing comes back, the result stays Nothing. Callers must check
                        ' for Nothing rather than expect an empty row.
                        If qtqItem.Rows.Count > 0 Then
                            ' Only the first row is kept. There is no ORDER BY, so when several
                            ' rows come back, which one is first is up to the server. The cast
                            ' succeeds only if the typed table creates rows of the typed row
                            ' class.
                            qitRow = DirectCast(qtqItem.Rows(0), clsDrqItem)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataRow: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try
        Return qitRow
    End Function

    ''' <summary>
    ''' Works like GetDataRow above, but filters with an equality condition per parameter, built the
    ''' same way as in GetRecord. It returns the first matching row, or Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrqItem
        Dim qitRow As clsDrqItem = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A parameter whose value is DBNull produces "= @Name". Under standard SQL null
                ' comparison this matches no row, so it cannot be used to find null columns.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameters bound here must be the same set whose names were used above.
                ' Otherwise the SQL text would refer to a placeholder that has no value.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using qtqItem As New clsDtqItem
                        sdaAdapter.Fill(DirectCast(qtqItem, DataTable))
                        If qtqItem.Rows.Count > 0 Then
                            qitRow = DirectCast(qtqItem.Rows(0), clsDrqItem)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataRow: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try
        Return qitRow
    End Function

    ''' <summary>
    ''' Filters like GetRecordLike but returns only the first matching row, or Nothing. With a
    ''' wildcard pattern, several rows may match, and only one of them is returned.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrqItem
        Dim qitRow As clsDrqItem = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The check is the same as in GetRecordLike: a String value gives LIKE, and any
                ' other value gives equality.
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using qtqItem As New clsDtqItem
                        sdaAdapter.Fill(DirectCast(qtqItem, DataTable))
                        If qtqItem.Rows.Count > 0 Then
                            qitRow = DirectCast(qtqItem.Rows(0), clsDrqItem)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataRow: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try
        Return qitRow
    End Function

    ''' <summary>
    ''' Looks up one item by its numeric ID. The single condition is fixed in the SQL text, so no
    ''' parameter names need checking.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngItemID As Long) As clsDrqItem
        Dim qitRow As clsDrqItem = Nothing
        Try
            Dim strSQL As String
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem] WHERE [ItemID] = @ItemID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue with a Long infers a BigInt parameter. The named placeholder
                ' @ItemID must match the text of the SQL exactly.
                scCommand.Parameters.AddWithValue("@ItemID", lngItemID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using qtqItem As New clsDtqItem
                        sdaAdapter.Fill(DirectCast(qtqItem, DataTable))
                        ' An ID that is not found leaves the result as Nothing. A found ID returns
                        ' the first row that came back.
                        If qtqItem.Rows.Count > 0 Then
                            qitRow = DirectCast(qtqItem.Rows(0), clsDrqItem)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataRow: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try
        Return qitRow
    End Function

#End Region

#Region " DataTable "

    ''' <summary>
    ''' Returns every row of qItem in a new typed table through the caller's connection. The table
    ''' is not in a Using block because it is handed to the caller, who then owns it.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtqItem
        Try
            Dim strSQL As String
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim qtqItem As New clsDtqItem
                    sdaAdapter.Fill(DirectCast(qtqItem, DataTable))
                    ' Returning from inside the Using blocks still disposes the adapter and the
                    ' command. The table survives because it is not under either Using.
                    Return qtqItem
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like the unfiltered GetDataTable, but with the rows ordered by the caller's sort expression.
    ''' CheckOrderBy runs before any database work, so a rejected expression fails without a query
    ''' being sent.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtqItem
        Try
            Dim strSQL As String
            ' A rejected sort expression throws inside the Try block. It therefore reaches the
            ' caller wrapped in the GetDataTable ApplicationException, with the "Invalid sort
            ' expression." text appended.
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim qtqItem As New clsDtqItem
                    sdaAdapter.Fill(DirectCast(qtqItem, DataTable))
                    Return qtqItem
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters with one equality condition per parameter, as in GetRecord, and returns all matching
    ''' rows in a new typed table. An empty parameter list returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqItem
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE clause is added only when there is at least one condition. Without this
            ' check, an empty list would leave a bare " WHERE " and invalid SQL.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim qtqItem As New clsDtqItem
                    sdaAdapter.Fill(DirectCast(qtqItem, DataTable))
                    Return qtqItem
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same equality filter as the parameter overload of GetDataTable, then adds the
    ''' checked sort expression.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqItem
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY has to follow WHERE in SQL, so it is appended only after the filter has
            ' been added. With a blank sort expression, CheckOrderBy's "(SELECT NULL)" keeps the
            ' statement valid without choosing a column.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim qtqItem As New clsDtqItem
                    sdaAdapter.Fill(DirectCast(qtqItem, DataTable))
                    Return qtqItem
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows that match, with String values compared by LIKE and other values by
    ''' equality. The mixing is per parameter, so one call can combine a pattern on ItemCode with an
    ''' exact CompanyID.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqItem
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    ' For example, "@ItemDescription" with value "%cable%" matches every
                    ' description that contains the word, while an "@ItemIsActive" parameter
                    ' holding True still uses equality.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim qtqItem As New clsDtqItem
                    sdaAdapter.Fill(DirectCast(qtqItem, DataTable))
                    Return qtqItem
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE and equality filter of GetDataTableLike with the checked ORDER BY. It
    ''' returns every matching row in the requested order.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqItem
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' The sort expression comes after the complete WHERE clause, as in GetDataTableSort,
            ' and a blank expression falls back to "(SELECT NULL)".
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim qtqItem As New clsDtqItem
                    sdaAdapter.Fill(DirectCast(qtqItem, DataTable))
                    Return qtqItem
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose ItemID equals the given value, as a table rather than a single row.
    ''' When the ID is not found, the table is empty, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngItemID As Long) As clsDtqItem
        Try
            Dim strSQL As String
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem] WHERE [ItemID] = @ItemID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@ItemID", lngItemID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim qtqItem As New clsDtqItem
                    sdaAdapter.Fill(DirectCast(qtqItem, DataTable))
                    Return qtqItem
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Adds an ORDER BY to the ItemID lookup. The sort only has an effect if more than one row
    ''' shares the ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngItemID As Long) As clsDtqItem
        Try
            Dim strSQL As String
            ' The condition on ItemID is fixed and bound by name, and only the checked sort
            ' expression is joined into the text.
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem] WHERE [ItemID] = @ItemID ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@ItemID", lngItemID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim qtqItem As New clsDtqItem
                    sdaAdapter.Fill(DirectCast(qtqItem, DataTable))
                    Return qtqItem
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " DataSet "

    ''' <summary>
    ''' Returns every row of qItem in a new typed dataset through the caller's connection. Unlike
    ''' GetRecord, the caller chooses and owns the connection.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsqItem
        Try
            Dim strSQL As String
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim qsqItem As New clsDsqItem
                    ' As in GetRecord, filling under "qItem" puts the rows into the dataset's
                    ' table of that name. The caller owns the returned dataset.
                    sdaAdapter.Fill(DirectCast(qsqItem, DataSet), "qItem")
                    Return qsqItem
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataSet: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like GetDataSet, but the rows are sorted by the expression that CheckOrderBy accepts.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsqItem
        Try
            Dim strSQL As String
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim qsqItem As New clsDsqItem
                    sdaAdapter.Fill(DirectCast(qsqItem, DataSet), "qItem")
                    Return qsqItem
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataSet: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#End Region

    ' Only a comma-separated list of column names, each optionally followed by ASC or DESC, may
    ' be used as a sort expression
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' A name may be plain or in brackets and dotted, and \w lets through non-ASCII letters.
        ' Example: "[ItemCode] DESC, ItemPrice" passes, while "ItemPrice-1" or any other word
        ' fails. Nothing or a blank text gives "(SELECT NULL)", which keeps the ORDER BY clause
        ' valid without choosing a column.
        If String.IsNullOrWhiteSpace(strOrderBy) Then Return "(SELECT NULL)"
        ' Failing the column list check stops the query before it reaches the database. Callers of
        ' the sort methods receive this message wrapped in their own ApplicationException.
        If Not SQLHelper.IsColumnList(strOrderBy) Then
            Throw New ApplicationException("Invalid sort expression.")
        End If
        ' The text is returned unchanged, not cleaned.
        Return strOrderBy
    End Function

End Class
