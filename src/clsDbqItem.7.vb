' Reads rows from qItem over a SqlConnection and optional SqlTransaction supplied by the caller,
' and returns them either in a clsDtqItem or in the "qItem" table of a clsDsqItem. Every query
' selects the same thirteen columns; the queries differ only in the WHERE clause (none, a single
' ItemID, or one equality or LIKE test per SqlParameter joined with AND) and in whether an ORDER
' BY is appended after CheckedOrderBy has vetted it. Each public method builds the SQL text, binds
' its parameters, lets a SqlDataAdapter fill a new result object, and disposes the command and
' adapter before returning. No state is kept between calls. Any failure other than a thread abort
' reaches the caller as an ApplicationException that holds the original error as its inner
' exception.
Partial Friend NotInheritable Class clsDbqItem

#Region "Public Methods"

    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqItem
        Try
            ' Collects one condition per parameter, in argument order; they are later joined with
            ' AND, so a row must satisfy all of them.
            Dim lctParams As New List(Of String)
            Dim lstrSql As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each lparam As SqlClient.SqlParameter In aspParams
                ' The name serves both as the bound placeholder and, once stripped, as the column
                ' name, so it must begin with '@'. The exception thrown here is caught below and
                ' wrapped again, so callers see it as the inner exception of the clsDbqItem
                ' message.
                If Not lparam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lparam.ParameterName)
                ' Trim strips '@' from both ends, so "@ItemCode" yields "[ItemCode] = @ItemCode".
                ' The name must match a qItem column, or the server rejects the query.
                lctParams.Add("[" & lparam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lparam.ParameterName)
            Next
            ' WHERE is added only when there is at least one condition. Parameters @CompanyID and
            ' @ItemIsActive give " WHERE [CompanyID] = @CompanyID AND [ItemIsActive] =
            ' @ItemIsActive".
            If lctParams.Count > 0 Then
                lstrSql &= " WHERE " & Join(lctParams.ToArray, " AND ")
            End If
            ' The transaction must be passed when the connection has one pending, because
            ' SqlCommand will not execute on such a connection without it. Nothing is accepted
            ' when there is no transaction.
            Using lcmCmd As New SqlClient.SqlCommand(lstrSql, scConnection, stTransaction)
                ' Limits the query's execution to thirty seconds before SqlClient raises a
                ' timeout, which the catch below wraps.
                lcmCmd.CommandTimeout = 30
                ' The same parameter objects supply the values that the WHERE placeholders refer
                ' to. AddRange rejects a SqlParameter still held by another command's collection,
                ' so objects passed to one call cannot simply be reused in a later one.
                lcmCmd.Parameters.AddRange(aspParams)
                Using ladpAdapter As New SqlClient.SqlDataAdapter(lcmCmd)
                    ' A fresh result object is created on every call, so results from separate
                    ' calls never share rows.
                    Dim ldtn As New clsDtqItem

                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' but leaves an already open connection open. When nothing matches, the result
                    ' is empty rather than Nothing.
                    ladpAdapter.Fill(ldtn)
                    Return ldtn
                End Using
            End Using
        Catch pException As System.Threading.ThreadAbortException
            Throw
        Catch pException As Exception
            ' Wraps every other failure, including the '@' check above, appending the original
            ' message and keeping the original exception as InnerException.
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & pException.Message, pException)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same equality filter as the parameter overload of GetDataTable, then appends an
    ''' ORDER BY that has passed CheckedOrderBy. For example, "ItemCode DESC" gives ... WHERE ...
    ''' ORDER BY ItemCode DESC.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqItem
        Try
            Dim lctParams As New List(Of String)
            Dim lstrSql As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each lparam As SqlClient.SqlParameter In aspParams
                If Not lparam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lparam.ParameterName)
                lctParams.Add("[" & lparam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lparam.ParameterName)
            Next
            If lctParams.Count > 0 Then
                lstrSql &= " WHERE " & Join(lctParams.ToArray, " AND ")
            End If
            ' ORDER BY cannot be a bound parameter, so the caller's text is concatenated into the
            ' SQL. CheckedOrderBy throws first for anything other than a comma list of column
            ' names with optional ASC or DESC, and it also throws for a null or empty value.
            lstrSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using lcmCmd As New SqlClient.SqlCommand(lstrSql, scConnection, stTransaction)
                lcmCmd.CommandTimeout = 30
                lcmCmd.Parameters.AddRange(aspParams)
                Using ladpAdapter As New SqlClient.SqlDataAdapter(lcmCmd)
                    Dim ldtn As New clsDtqItem

                    ladpAdapter.Fill(ldtn)
                    Return ldtn
                End Using
            End Using
        Catch pException As System.Threading.ThreadAbortException
            Throw
        Catch pException As Exception
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & pException.Message, pException)
        End Try
    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqItem
        Try
            Dim lctParams As New List(Of String)
            Dim lstrSql As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each lparam As SqlClient.SqlParameter In aspParams
                If Not lparam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lparam.ParameterName)
                ' The choice depends on the runtime type of Value: a String gets LIKE, and any
                ' other value (number, Boolean, DBNull) gets =.
                If TypeOf lparam.Value Is String Then
                    lctParams.Add("[" & lparam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lparam.ParameterName)
                Else
                    ' Non-string values keep exact equality; @CompanyID = 5 gives [CompanyID] =
                    ' @CompanyID.
                    lctParams.Add("[" & lparam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lparam.ParameterName)
                End If
            Next
            If lctParams.Count > 0 Then
                lstrSql &= " WHERE " & Join(lctParams.ToArray, " AND ")
            End If
            Using lcmCmd As New SqlClient.SqlCommand(lstrSql, scConnection, stTransaction)

                lcmCmd.CommandTimeout = 30
                lcmCmd.Parameters.AddRange(aspParams)
                Using ladpAdapter As New SqlClient.SqlDataAdapter(lcmCmd)
                    Dim ldtn As New clsDtqItem

                    ladpAdapter.Fill(ldtn)
                    Return ldtn
                End Using
            End Using
        Catch pException As System.Threading.ThreadAbortException
            Throw
        Catch pException As Exception
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & pException.Message, pException)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE/equality filter of GetDataTableLike with the vetted ORDER BY of
    ''' GetDataTableSort. The conditions are built first because SQL requires WHERE to come before
    ''' ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqItem
        Try
            Dim lctParams As New List(Of String)
            Dim lstrSql As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each lparam As SqlClient.SqlParameter In aspParams
                If Not lparam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lparam.ParameterName)
                If TypeOf lparam.Value Is String Then
                    lctParams.Add("[" & lparam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lparam.ParameterName)
                Else
                    lctParams.Add("[" & lparam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lparam.ParameterName)
                End If
            Next
            If lctParams.Count > 0 Then
                lstrSql &= " WHERE " & Join(lctParams.ToArray, " AND ")
            End If
            ' Appended after the WHERE clause, so the final text reads like ... WHERE [ItemCode]
            ' LIKE @ItemCode ORDER BY ItemDescription.
            lstrSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using lcmCmd As New SqlClient.SqlCommand(lstrSql, scConnection, stTransaction)

                lcmCmd.CommandTimeout = 30
                lcmCmd.Parameters.AddRange(aspParams)
                Using ladpAdapter As New SqlClient.SqlDataAdapter(lcmCmd)
                    Dim ldtn As New clsDtqItem

                    ladpAdapter.Fill(ldtn)
                    Return ldtn
                End Using
            End Using
        Catch pException As System.Threading.ThreadAbortException
            Throw
        Catch pException As Exception
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & pException.Message, pException)
        End Try
    End Function

    ''' <summary>
    ''' Looks up rows by a single ItemID. An ID that matches no row yields an empty result, not an
    ''' error.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngItemID As Long) As clsDtqItem
        Try
            Dim lstrSql As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem] WHERE [ItemID] = @ItemID"
            Using lcmCmd As New SqlClient.SqlCommand(lstrSql, scConnection, stTransaction)

                lcmCmd.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, so the key is sent as
                ' bigint.
                lcmCmd.Parameters.AddWithValue("@ItemID", lngItemID)
                Using ladpAdapter As New SqlClient.SqlDataAdapter(lcmCmd)
                    Dim ldtn As New clsDtqItem

                    ladpAdapter.Fill(ldtn)
                    Return ldtn
                End Using
            End Using
        Catch pException As System.Threading.ThreadAbortException
            Throw
        Catch pException As Exception
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & pException.Message, pException)
        End Try
    End Function

    ''' <summary>
    ''' ItemID lookup with a vetted ORDER BY; the sort only changes anything if several qItem rows
    ''' share the ItemID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngItemID As Long) As clsDtqItem
        Try
            ' CheckedOrderBy runs while the string is being built, so an invalid sort throws
            ' before any command is created or any connection is touched.
            Dim lstrSql As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem] WHERE [ItemID] = @ItemID ORDER BY " & CheckedOrderBy(strOrderBy)
            Using lcmCmd As New SqlClient.SqlCommand(lstrSql, scConnection, stTransaction)

                lcmCmd.CommandTimeout = 30
                lcmCmd.Parameters.AddWithValue("@ItemID", lngItemID)
                Using ladpAdapter As New SqlClient.SqlDataAdapter(lcmCmd)
                    Dim ldtn As New clsDtqItem

                    ladpAdapter.Fill(ldtn)
                    Return ldtn
                End Using
            End Using
        Catch pException As System.Threading.ThreadAbortException
            Throw
        Catch pException As Exception
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & pException.Message, pException)
        End Try
    End Function

    ''' <summary>
    ''' Returns every qItem row, unfiltered, in a new clsDsqItem.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsqItem
        Try
            Dim lstrSql As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            Using lcmCmd As New SqlClient.SqlCommand(lstrSql, scConnection, stTransaction)

                ' No parameters are bound because this SQL has no placeholders.
                lcmCmd.CommandTimeout = 30
                Using ladpAdapter As New SqlClient.SqlDataAdapter(lcmCmd)
                    Dim ldsn As New clsDsqItem

                    ' Rows go into the DataSet table named "qItem". The adapter uses an existing
                    ' table of that name if clsDsqItem defines one, and otherwise creates it.
                    ladpAdapter.Fill(ldsn, "qItem")
                    Return ldsn
                End Using
            End Using
        Catch pException As System.Threading.ThreadAbortException
            Throw
        Catch pException As Exception
            Throw New ApplicationException("clsDbqItem.GetDataSet: Error retrieving data from table ""qItem"": " & pException.Message, pException)
        End Try
    End Function

    ''' <summary>
    ''' Unfiltered read with a vetted sort. For example, strOrderBy "ItemTypeID, ItemCode DESC"
    ''' orders by type, then by code descending.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsqItem
        Try
            Dim lstrSql As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem] ORDER BY " & CheckedOrderBy(strOrderBy)
            Using lcmCmd As New SqlClient.SqlCommand(lstrSql, scConnection, stTransaction)

                lcmCmd.CommandTimeout = 30
                Using ladpAdapter As New SqlClient.SqlDataAdapter(lcmCmd)
                    Dim ldsn As New clsDsqItem

                    ladpAdapter.Fill(ldsn, "qItem")
                    Return ldsn
                End Using
            End Using
        Catch pException As System.Threading.ThreadAbortException
            Throw
        Catch pException As Exception
            Throw New ApplicationException("clsDbqItem.GetDataSet: Error retrieving data from table ""qItem"": " & pException.Message, pException)
        End Try
    End Function

    ''' <summary>
    ''' DataSet counterpart of the parameter overload of GetDataTable: exact-match conditions are
    ''' joined with AND, and rows land in the "qItem" table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqItem
        Try
            Dim lctParams As New List(Of String)
            Dim lstrSql As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each lparam As SqlClient.SqlParameter In aspParams
                If Not lparam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lparam.ParameterName)
                lctParams.Add("[" & lparam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lparam.ParameterName)
            Next
            If lctParams.Count > 0 Then
                lstrSql &= " WHERE " & Join(lctParams.ToArray, " AND ")
            End If
            Using lcmCmd As New SqlClient.SqlCommand(lstrSql, scConnection, stTransaction)
                lcmCmd.CommandTimeout = 30
                ' SqlClient binds parameters by name, so argument order only affects the order of
                ' the conditions in the text, not which value meets which placeholder.
                lcmCmd.Parameters.AddRange(aspParams)
                Using ladpAdapter As New SqlClient.SqlDataAdapter(lcmCmd)
                    Dim ldsn As New clsDsqItem

                    ladpAdapter.Fill(ldsn, "qItem")
                    Return ldsn
                End Using
            End Using
        Catch pException As System.Threading.ThreadAbortException
            Throw
        Catch pException As Exception
            Throw New ApplicationException("clsDbqItem.GetDataSet: Error retrieving data from table ""qItem"": " & pException.Message, pException)
        End Try
    End Function

    ''' <summary>
    ''' DataSet version of GetDataTableSort; the WHERE clause is built before the ORDER BY is
    ''' appended.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqItem
        Try
            Dim lctParams As New List(Of String)
            Dim lstrSql As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each lparam As SqlClient.SqlParameter In aspParams
                If Not lparam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lparam.ParameterName)
                lctParams.Add("[" & lparam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lparam.ParameterName)
            Next
            If lctParams.Count > 0 Then
                lstrSql &= " WHERE " & Join(lctParams.ToArray, " AND ")
            End If
            lstrSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using lcmCmd As New SqlClient.SqlCommand(lstrSql, scConnection, stTransaction)
                lcmCmd.CommandTimeout = 30
                lcmCmd.Parameters.AddRange(aspParams)
                Using ladpAdapter As New SqlClient.SqlDataAdapter(lcmCmd)
                    Dim ldsn As New clsDsqItem

                    ladpAdapter.Fill(ldsn, "qItem")
                    Return ldsn
                End Using
            End Using
        Catch pException As System.Threading.ThreadAbortException
            Throw
        Catch pException As Exception
            Throw New ApplicationException("clsDbqItem.GetDataSet: Error retrieving data from table ""qItem"": " & pException.Message, pException)
        End Try
    End Function

    ''' <summary>
    ''' DataSet version of GetDataTableLike. A string without '%' still matches as a LIKE pattern,
    ''' so characters that LIKE treats specially, such as '_' or '[', keep their pattern meaning.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqItem
        Try
            Dim lctParams As New List(Of String)
            Dim lstrSql As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each lparam As SqlClient.SqlParameter In aspParams
                If Not lparam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lparam.ParameterName)
                If TypeOf lparam.Value Is String Then
                    lctParams.Add("[" & lparam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lparam.ParameterName)
                Else
                    lctParams.Add("[" & lparam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lparam.ParameterName)
                End If
            Next
            If lctParams.Count > 0 Then
                lstrSql &= " WHERE " & Join(lctParams.ToArray, " AND ")
            End If
            Using lcmCmd As New SqlClient.SqlCommand(lstrSql, scConnection, stTransaction)

                lcmCmd.CommandTimeout = 30
                lcmCmd.Parameters.AddRange(aspParams)
                Using ladpAdapter As New SqlClient.SqlDataAdapter(lcmCmd)
                    Dim ldsn As New clsDsqItem

                    ladpAdapter.Fill(ldsn, "qItem")
                    Return ldsn
                End Using
            End Using
        Catch pException As System.Threading.ThreadAbortException
            Throw
        Catch pException As Exception
            Throw New ApplicationException("clsDbqItem.GetDataSet: Error retrieving data from table ""qItem"": " & pException.Message, pException)
        End Try
    End Function

    ''' <summary>
    ''' DataSet version of GetDataTableLikeSort: LIKE for string values, = for all others, then the
    ''' vetted sort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqItem
        Try
            Dim lctParams As New List(Of String)
            Dim lstrSql As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each lparam As SqlClient.SqlParameter In aspParams
                If Not lparam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lparam.ParameterName)
                If TypeOf lparam.Value Is String Then
                    lctParams.Add("[" & lparam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lparam.ParameterName)
                Else
                    lctParams.Add("[" & lparam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lparam.ParameterName)
                End If
            Next
            If lctParams.Count > 0 Then
                lstrSql &= " WHERE " & Join(lctParams.ToArray, " AND ")
            End If
            lstrSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using lcmCmd As New SqlClient.SqlCommand(lstrSql, scConnection, stTransaction)

                lcmCmd.CommandTimeout = 30
                lcmCmd.Parameters.AddRange(aspParams)
                Using ladpAdapter As New SqlClient.SqlDataAdapter(lcmCmd)
                    Dim ldsn As New clsDsqItem

                    ladpAdapter.Fill(ldsn, "qItem")
                    Return ldsn
                End Using
            End Using
        Catch pException As System.Threading.ThreadAbortException
            Throw
        Catch pException As Exception
            Throw New ApplicationException("clsDbqItem.GetDataSet: Error retrieving data from table ""qItem"": " & pException.Message, pException)
        End Try
    End Function

    ''' <summary>
    ''' DataSet form of the ItemID lookup, using the same query and bigint parameter as the Long
    ''' overload of GetDataTable.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngItemID As Long) As clsDsqItem
        Try
            Dim lstrSql As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem] WHERE [ItemID] = @ItemID"
            Using lcmCmd As New SqlClient.SqlCommand(lstrSql, scConnection, stTransaction)

                lcmCmd.CommandTimeout = 30
                lcmCmd.Parameters.AddWithValue("@ItemID", lngItemID)
                Using ladpAdapter As New SqlClient.SqlDataAdapter(lcmCmd)
                    Dim ldsn As New clsDsqItem

                    ladpAdapter.Fill(ldsn, "qItem")
                    Return ldsn
                End Using
            End Using
        Catch pException As System.Threading.ThreadAbortException
            Throw
        Catch pException As Exception
            Throw New ApplicationException("clsDbqItem.GetDataSet: Error retrieving data from table ""qItem"": " & pException.Message, pException)
        End Try
    End Function

    ''' <summary>
    ''' Returns the ItemID lookup in a clsDsqItem; its query and result match the Long overload of
    ''' GetDataSet, and only the method name in the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngItemID As Long) As clsDsqItem
        Try
            Dim lstrSql As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem] WHERE [ItemID] = @ItemID"
            Using lcmCmd As New SqlClient.SqlCommand(lstrSql, scConnection, stTransaction)

                lcmCmd.CommandTimeout = 30
                lcmCmd.Parameters.AddWithValue("@ItemID", lngItemID)
                Using ladpAdapter As New SqlClient.SqlDataAdapter(lcmCmd)
                    Dim ldsn As New clsDsqItem

                    ladpAdapter.Fill(ldsn, "qItem")
                    Return ldsn
                End Using
            End Using
        Catch pException As System.Threading.ThreadAbortException
            Throw
        Catch pException As Exception
            Throw New ApplicationException("clsDbqItem.GetRecord: Error retrieving data from table ""qItem"": " & pException.Message, pException)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match lookup by parameters that returns a clsDsqItem. It does not limit the result to
    ''' one row, so several rows come back if the conditions match several.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqItem
        Try
            Dim lctParams As New List(Of String)
            Dim lstrSql As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"
            For Each lparam As SqlClient.SqlParameter In aspParams
                If Not lparam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lparam.ParameterName)
                lctParams.Add("[" & lparam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lparam.ParameterName)
            Next
            If lctParams.Count > 0 Then
                lstrSql &= " WHERE " & Join(lctParams.ToArray, " AND ")
            End If
            Using lcmCmd As New SqlClient.SqlCommand(lstrSql, scConnection, stTransaction)
                lcmCmd.CommandTimeout = 30
                lcmCmd.Parameters.AddRange(aspParams)
                Using ladpAdapter As New SqlClient.SqlDataAdapter(lcmCmd)
                    Dim ldsn As New clsDsqItem

                    ' An empty "qItem" table, not an exception, signals that the conditions
                    ' matched nothing.
                    ladpAdapter.Fill(ldsn, "qItem")
                    Return ldsn
                End Using
            End Using
        Catch pException As System.Threading.ThreadAbortException
            Throw
        Catch pException As Exception
            Throw New ApplicationException("clsDbqItem.GetRecord: Error retrieving data from table ""qItem"": " & pException.Message, pException)
        End Try
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Vets a caller-supplied ORDER BY list and returns it unchanged. Each comma-separated term
    ''' must be a column name, optionally bracketed and optionally prefixed by one qualifier and a
    ''' dot, followed by an optional ASC or DESC in any case, with surrounding whitespace allowed.
    ''' For example, "ItemCode DESC, [qItem].[ItemPrice]" passes.
    ''' </summary>
    Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String
        ' Nothing is treated as an empty string, whose single empty term fails the pattern, so a
        ' null or empty sort always throws. A trailing comma likewise produces an empty term and
        ' throws.
        For Each lstrTerm As String In If(strOrderBy, String.Empty).Split(","c)
            ' \w+ admits only letters, digits and underscore, so terms containing spaces inside a
            ' name, parentheses, quotes, semicolons or expressions such as "ItemPrice * 2" are
            ' rejected.
            If Not System.Text.RegularExpressions.Regex.IsMatch(lstrTerm, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                ' Echoes the whole input in the message. When called from a public method, this
                ' exception is wrapped again by that method's catch.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' Returns the caller's original string rather than a rebuilt one, so exactly the approved
        ' text reaches the SQL.
        Return strOrderBy
    End Function

#End Region

End Class
