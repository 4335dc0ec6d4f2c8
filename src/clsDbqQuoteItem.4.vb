Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuoteItem

#Region " Get Data Table "

    ''' <summary>Gets the row(s) for a particular index key from the database and returns them in a typed data table.</summary>
    ''' <param name="lngQuoteItemID">Key of the row to select.</param>
    ''' <returns>Returns a <see cref="clsDtqQuoteItem" /> with the row(s) retrieved.</returns>
    ''' <remarks>
    ''' When a project has delivered their software the data access layers should not change, because this will invalidate any other compiled modules
    ''' with this data access layer linked, forcing them to be recompiled and redeployed. This is a highly undesirable situation.
    ''' Thus its important to only add to the data access layer and never change it. There are some rare exceptions to this rule.
    ''' As per the rule above this function must never change, it must only be added to.
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal lngQuoteItemID As Long) As clsDtqQuoteItem
        Dim dtData As clsDtqQuoteItem
        Try
            Dim strSQL As String = _
                "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID"
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    ' This is the client-side limit in seconds. When a query runs longer, it is
                    ' cancelled and the resulting error is wrapped by the catch below.
                    cmCommand.CommandTimeout = 30
                    ' AddWithValue with a Long sends the value as bigint.
                    cmCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)
                    Using adAdapter As New SqlDataAdapter(cmCommand)
                        ' Fill data table
                        dtData = New clsDtqQuoteItem()
                        ' Fill appends to any rows a table already holds, which is why a new table
                        ' is created on every call.
                        adAdapter.Fill(dtData)
                    End Using ' adAdapter
                End Using ' cmCommand
                cnConnection.Close()
            End Using ' cnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is also copied
            ' into the new one. A command timeout arrives here as a SqlException.
            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try
        ' dtData is assigned on every path that reaches this line, since every failure throws. A
        ' key with no match gives an empty table, not Nothing.
        Return dtData
    End Function

    ''' <summary>Gets the row(s) for a particular index key from the database and returns them in a typed data table.</summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause.</param>
    ''' <param name="lngQuoteItemID">Key of the row to select.</param>
    ''' <returns>Returns a <see cref="clsDtqQuoteItem" /> with the row(s) retrieved.</returns>
    ''' <remarks>
    ''' When a project has delivered their software the data access layers should not change, because this will invalidate any other compiled modules
    ''' with this data access layer linked, forcing them to be recompiled and redeployed. This is a highly undesirable situation.
    ''' Thus its important to only add to the data access layer and never change it. There are some rare exceptions to this rule.
    ''' As per the rule above this function must never change, it must only be added to.
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngQuoteItemID As Long) As clsDtqQuoteItem
        Dim dtData As clsDtqQuoteItem
        Try
            ' The sort clause is validated while this string is built, before the connection
            ' opens. A bad clause throws without a database round trip and is reported through the
            ' catch below with the same prefix as a query error.
            Dim strSQL As String = _
                "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID ORDER BY " + BuildQuoteItemOrderBy(strOrderBy)
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)
                    Using adAdapter As New SqlDataAdapter(cmCommand)
                        ' Fill data table
                        dtData = New clsDtqQuoteItem()
                        adAdapter.Fill(dtData)
                    End Using ' adAdapter
                End Using ' cmCommand
                cnConnection.Close()
            End Using ' cnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataTable: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try
        ' A key with no match gives an empty table, not Nothing.
        Return dtData
    End Function

#End Region

#Region " Get Data Set "

    ''' <summary>Gets all rows from the database and returns them in a typed data set</summary>
    ''' <returns>A typed data set</returns>
    ''' <remarks>
    ''' When a project has delivered their software the data access layers should not change, because this will invalidate any other compiled modules
    ''' with this data access layer linked, forcing them to be recompiled and redeployed. This is a highly undesirable situation.
    ''' Thus its important to only add to the data access layer and never change it. There are some rare exceptions to this rule.
    ''' As per the rule above this function must never change, it must only be added to.
    ''' </remarks>
    Friend Shared Function GetDataSet() As clsDsqQuoteItem
        Dim dsData As clsDsqQuoteItem
        Try
            Dim strSQL As String = _
                "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    Using adAdapter As New SqlDataAdapter(cmCommand)
                        ' Fill data set
                        dsData = New clsDsqQuoteItem()
                        ' Rows go into the set's table named qQuoteItem. With a different name,
                        ' the adapter would add a separate table instead.
                        adAdapter.Fill(dsData, "qQuoteItem")
                    End Using ' adAdapter
                End Using ' cmCommand
                cnConnection.Close()
            End Using ' cnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try
        ' The data set is always new, so rows from earlier calls never accumulate. No rows gives
        ' an empty qQuoteItem table.
        Return dsData
    End Function

    ''' <summary>Gets all rows from the database and returns them in a typed data set</summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause.</param>
    ''' <returns>A typed data set</returns>
    ''' <remarks>
    ''' When a project has delivered their software the data access layers should not change, because this will invalidate any other compiled modules
    ''' with this data access layer linked, forcing them to be recompiled and redeployed. This is a highly undesirable situation.
    ''' Thus its important to only add to the data access layer and never change it. There are some rare exceptions to this rule.
    ''' As per the rule above this function must never change, it must only be added to.
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsqQuoteItem
        Dim dsData As clsDsqQuoteItem
        Try
            ' An empty or unlisted sort clause throws here, before any connection is made.
            Dim strSQL As String = _
                "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] ORDER BY " + BuildQuoteItemOrderBy(strOrderBy)
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    Using adAdapter As New SqlDataAdapter(cmCommand)
                        ' Fill data set
                        dsData = New clsDsqQuoteItem()
                        adAdapter.Fill(dsData, "qQuoteItem")
                    End Using ' adAdapter
                End Using ' cmCommand
                cnConnection.Close()
            End Using ' cnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try
        Return dsData
    End Function

    ''' <summary>Gets row(s) using the specified parameters</summary>
    ''' <param name="aspParams">SQL parameters for WHERE clause.</param>
    ''' <returns>A typed data set</returns>
    ''' <remarks>
    ''' When a project has delivered their software the data access layers should not change, because this will invalidate any other compiled modules
    ''' with this data access layer linked, forcing them to be recompiled and redeployed. This is a highly undesirable situation.
    ''' Thus its important to only add to the data access layer and never change it. There are some rare exceptions to this rule.
    ''' As per the rule above this function must never change, it must only be added to.
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteItem
        Dim dsData As clsDsqQuoteItem
        Try
            Dim strSQL As String = _
                "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            Dim lstrWhereFields As New List(Of String)()
            ' Each parameter name, minus its '@', is used as the column name. For example,
            ' "@QuoteID" = 5 and "@ItemID" = 7 give " WHERE [QuoteID] = @QuoteID AND [ItemID] =
            ' @ItemID". A name that is not a column of [qQuoteItem] is only caught by SQL Server,
            ' and it comes back as the wrapped error below. With no parameters the array is empty,
            ' no WHERE is added, and every row is read. Passing Nothing as the array fails in this
            ' loop and is reported as a retrieval error.
            For Each spParam As SqlParameter In aspParams
                ' This check runs before any connection is opened, so one badly named parameter
                ' fails the whole call without a database round trip. Its message reaches the
                ' caller wrapped by the catch below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name. The untrimmed name after "=" must
                ' match the name the parameter is registered under by AddRange.
                lstrWhereFields.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next
            ' All conditions are joined with AND. These parameters cannot express OR.
            If lstrWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
            End If
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    ' The caller's SqlParameter objects go into this command's collection. ADO.NET
                    ' refuses a parameter that already belongs to another command's collection, so
                    ' each call needs fresh parameter objects.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using adAdapter As New SqlDataAdapter(cmCommand)
                        ' Fill data set
                        dsData = New clsDsqQuoteItem()
                        adAdapter.Fill(dsData, "qQuoteItem")
                    End Using ' adAdapter
                End Using ' cmCommand
                cnConnection.Close()
            End Using ' cnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try
        Return dsData
    End Function

    ''' <summary>Gets rows from the database using the specified parameters and returns them in a data set</summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause.</param>
    ''' <param name="aspParams">SQL parameters for WHERE clause.</param>
    ''' <returns>A typed data set</returns>
    ''' <remarks>
    ''' When a project has delivered their software the data access layers should not change, because this will invalidate any other compiled modules
    ''' with this data access layer linked, forcing them to be recompiled and redeployed. This is a highly undesirable situation.
    ''' Thus its important to only add to the data access layer and never change it. There are some rare exceptions to this rule.
    ''' As per the rule above this function must never change, it must only be added to.
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteItem
        Dim dsData As clsDsqQuoteItem
        Try
            Dim strSQL As String = _
                "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            Dim lstrWhereFields As New List(Of String)()
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                lstrWhereFields.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next
            If lstrWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
            End If
            ' The sort clause is validated while the SQL is built, before the connection opens. A
            ' bad clause throws without a database round trip and is reported through the catch
            ' below.
            strSQL &= " ORDER BY " + BuildQuoteItemOrderBy(strOrderBy)
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using adAdapter As New SqlDataAdapter(cmCommand)
                        ' Fill data set
                        dsData = New clsDsqQuoteItem()
                        adAdapter.Fill(dsData, "qQuoteItem")
                    End Using ' adAdapter
                End Using ' cmCommand
                cnConnection.Close()
            End Using ' cnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try
        Return dsData
    End Function

    ''' <summary>Gets rows using the specified parameters using a LIKE SQL clause</summary>
    ''' <param name="aspParams">SQL parameters for WHERE clause.</param>
    ''' <returns>A typed data set</returns>
    ''' <remarks>
    ''' String parameters use a LIKE command all else use ' = ' command.
    ''' As these rules change the compatibility of this code is NOT ABSOLUTE.
    ''' When a project has delivered their software the data access layers should not change, because this will invalidate any other compiled modules
    ''' with this data access layer linked, forcing them to be recompiled and redeployed. This is a highly undesirable situation.
    ''' Thus its important to only add to the data access layer and never change it. There are some rare exceptions to this rule.
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteItem
        Dim dsData As clsDsqQuoteItem
        Try
            Dim strSQL As String = _
                "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            Dim lstrWhereFields As New List(Of String)()
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType. A String
                ' value uses LIKE, so the caller supplies any % or _ wildcards. Nothing and DBNull
                ' are not String, so they fall through to "=".
                If TypeOf spParam.Value Is String Then
                    lstrWhereFields.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    ' With SQL Server's default ANSI_NULLS setting, a DBNull value here matches no
                    ' rows, since "= NULL" is never true. The same holds for the exact-match
                    ' overloads.
                    lstrWhereFields.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next
            If lstrWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
            End If
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using adAdapter As New SqlDataAdapter(cmCommand)
                        ' Fill data set
                        dsData = New clsDsqQuoteItem()
                        adAdapter.Fill(dsData, "qQuoteItem")
                    End Using ' adAdapter
                End Using ' cmCommand
                cnConnection.Close()
            End Using ' cnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try
        Return dsData
    End Function

    ''' <summary>Gets rows using the specified parameters using a LIKE SQL clause</summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause.</param>
    ''' <param name="aspParams">SQL parameters for WHERE clause.</param>
    ''' <returns>A typed data set</returns>
    ''' <remarks>
    ''' String parameters use a LIKE command all else use ' = ' command.
    ''' As these rules change the compatibility of this code is NOT ABSOLUTE.
    ''' When a project has delivered their software the data access layers should not change, because this will invalidate any other compiled modules
    ''' with this data access layer linked, forcing them to be recompiled and redeployed. This is a highly undesirable situation.
    ''' Thus its important to only add to the data access layer and never change it. There are some rare exceptions to this rule.
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteItem
        Dim dsData As clsDsqQuoteItem
        Try
            Dim strSQL As String = _
                "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            Dim lstrWhereFields As New List(Of String)()
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' A String value uses LIKE with the caller's own wildcards. Every other value,
                ' including Nothing and DBNull, uses "=".
                If TypeOf spParam.Value Is String Then
                    lstrWhereFields.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    lstrWhereFields.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next
            If lstrWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
            End If
            ' The sort clause is validated while the SQL is built, before the connection opens. A
            ' bad clause throws without a database round trip and is reported through the catch
            ' below.
            strSQL &= " ORDER BY " + BuildQuoteItemOrderBy(strOrderBy)
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using adAdapter As New SqlDataAdapter(cmCommand)
                        ' Fill data set
                        dsData = New clsDsqQuoteItem()
                        adAdapter.Fill(dsData, "qQuoteItem")
                    End Using ' adAdapter
                End Using ' cmCommand
                cnConnection.Close()
            End Using ' cnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try
        Return dsData
    End Function

    ''' <summary>Gets rows from the database for a particular index key and returns them in a typed data set</summary>
    ''' <param name="lngQuoteItemID">Key of the row to select.</param>
    ''' <returns>Returns a <see cref="clsDsqQuoteItem" /> with the row(s) retrieved.</returns>
    ''' <remarks>
    ''' When a project has delivered their software the data access layers should not change, because this will invalidate any other compiled modules
    ''' with this data access layer linked, forcing them to be recompiled and redeployed. This is a highly undesirable situation.
    ''' Thus its important to only add to the data access layer and never change it. There are some rare exceptions to this rule.
    ''' As per the rule above this function must never change, it must only be added to.
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal lngQuoteItemID As Long) As clsDsqQuoteItem
        Dim dsData As clsDsqQuoteItem
        Try
            Dim strSQL As String = _
                "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID"
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)
                    Using adAdapter As New SqlDataAdapter(cmCommand)
                        ' Fill data Set
                        dsData = New clsDsqQuoteItem()
                        ' Rows go into the set's table named qQuoteItem. A key with no match
                        ' leaves that table empty.
                        adAdapter.Fill(dsData, "qQuoteItem")
                    End Using ' adAdapter
                End Using ' cmCommand
                cnConnection.Close()
            End Using ' cnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try
        Return dsData
    End Function

    ''' <summary>Gets the row(s) for a particular index key from the database and returns them in a typed data set.</summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause.</param>
    ''' <param name="lngQuoteItemID">Key of the row to select.</param>
    ''' <returns>Returns a <see cref="clsDsqQuoteItem" /> with the row(s) retrieved.</returns>
    ''' <remarks>
    ''' When a project has delivered their software the data access layers should not change, because this will invalidate any other compiled modules
    ''' with this data access layer linked, forcing them to be recompiled and redeployed. This is a highly undesirable situation.
    ''' Thus its important to only add to the data access layer and never change it. There are some rare exceptions to this rule.
    ''' As per the rule above this function must never change, it must only be added to.
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngQuoteItemID As Long) As clsDsqQuoteItem
        Dim dsData As clsDsqQuoteItem
        Try
            ' An empty or unlisted sort clause throws here, before any connection is made.
            Dim strSQL As String = _
                "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID ORDER BY " + BuildQuoteItemOrderBy(strOrderBy)
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)
                    Using adAdapter As New SqlDataAdapter(cmCommand)
                        ' Fill data Set
                        dsData = New clsDsqQuoteItem()
                        adAdapter.Fill(dsData, "qQuoteItem")
                    End Using ' adAdapter
                End Using ' cmCommand
                cnConnection.Close()
            End Using ' cnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataSet: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try
        Return dsData
    End Function

#End Region

#Region " Get Record "

    ''' <summary>Gets the row for a particular index key from the database</summary>
    ''' <param name="lngQuoteItemID">Key of the row to select.</param>
    ''' <returns>A typed data set</returns>
    ''' <remarks>
    ''' When a project has delivered their software the data access layers should not change, because this will invalidate any other compiled modules
    ''' with this data access layer linked, forcing them to be recompiled and redeployed. This is a highly undesirable situation.
    ''' Thus its important to only add to the data access layer and never change it. There are some rare exceptions to this rule.
    ''' As per the rule above this function must never change, it must only be added to.
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal lngQuoteItemID As Long) As clsDsqQuoteItem
        Dim dsData As clsDsqQuoteItem
        Try
            Dim strSQL As String = _
                "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID"
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)
                    Using adAdapter As New SqlDataAdapter(cmCommand)
                        ' Fill data Set
                        dsData = New clsDsqQuoteItem()
                        ' Rows go into the set's table named qQuoteItem. A key with no match
                        ' leaves that table empty rather than returning Nothing.
                        adAdapter.Fill(dsData, "qQuoteItem")
                    End Using ' adAdapter
                End Using ' cmCommand
                cnConnection.Close()
            End Using ' cnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetRecord: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try
        Return dsData
    End Function

    ''' <summary>Gets the row(s) for the specified parameters from the database and returns them in a typed data set.</summary>
    ''' <param name="aspParams">SQL parameters for WHERE clause.</param>
    ''' <returns>Returns a <see cref="clsDsqQuoteItem" /> with the row(s) retrieved.</returns>
    ''' <remarks>
    ''' When a project has delivered their software the data access layers should not change, because this will invalidate any other compiled modules
    ''' with this data access layer linked, forcing them to be recompiled and redeployed. This is a highly undesirable situation.
    ''' Thus its important to only add to the data access layer and never change it. There are some rare exceptions to this rule.
    ''' As per the rule above this function must never change, it must only be added to.
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteItem
        Dim dsData As clsDsqQuoteItem
        Try
            Dim strSQL As String = _
                "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            Dim lstrWhereFields As New List(Of String)()
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                lstrWhereFields.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next
            If lstrWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
            End If
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using adAdapter As New SqlDataAdapter(cmCommand)
                        ' Fill data Set
                        dsData = New clsDsqQuoteItem()
                        ' With no parameters every row is read. Otherwise only rows matching every
                        ' given column exactly are read.
                        adAdapter.Fill(dsData, "qQuoteItem")
                    End Using ' adAdapter
                End Using ' cmCommand
                cnConnection.Close()
            End Using ' cnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetRecord: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try
        Return dsData
    End Function

    ''' <summary>Gets rows using the specified parameters using a LIKE SQL clause</summary>
    ''' <param name="aspParams">SQL parameters for WHERE clause.</param>
    ''' <returns>A typed data set</returns>
    ''' <remarks>
    ''' String parameters use a LIKE command all else use ' = ' command.
    ''' As these rules change the compatibility of this code is NOT ABSOLUTE.
    ''' When a project has delivered their software the data access layers should not change, because this will invalidate any other compiled modules
    ''' with this data access layer linked, forcing them to be recompiled and redeployed. This is a highly undesirable situation.
    ''' Thus its important to only add to the data access layer and never change it. There are some rare exceptions to this rule.
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteItem
        Dim dsData As clsDsqQuoteItem
        Try
            Dim strSQL As String = _
                "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            Dim lstrWhereFields As New List(Of String)()
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' A String value uses LIKE with the caller's own wildcards. Every other value,
                ' including Nothing and DBNull, uses "=".
                If TypeOf spParam.Value Is String Then
                    lstrWhereFields.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    lstrWhereFields.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next
            If lstrWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
            End If
            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using adAdapter As New SqlDataAdapter(cmCommand)
                        ' Fill data set
                        dsData = New clsDsqQuoteItem()
                        ' Rows go into the set's table named qQuoteItem. With no parameters, every
                        ' row is read.
                        adAdapter.Fill(dsData, "qQuoteItem")
                    End Using ' adAdapter
                End Using ' cmCommand
                cnConnection.Close()
            End Using ' cnConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetRecord: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try
        Return dsData
    End Function

#End Region

#Region " Get Data Row "

    ''' <summary>Gets the first row using the supplied connection. Uses a DATABASE CONNECTION.</summary>
    ''' <param name="scConnection">A SQL Connection</param>
    ''' <returns>A populated data row or Nothing if not found.</returns>
    ''' <remarks>
    ''' When a project has delivered their software the data access layers should not change, because this will invalidate any other compiled modules
    ''' with this data access layer linked, forcing them to be recompiled and redeployed. This is a highly undesirable situation.
    ''' Thus its important to only add to the data access layer and never change it. There are some rare exceptions to this rule.
    ''' As per the rule above this function must never change, it must only be added to.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrqQuoteItem
        ' The connection is not opened or closed here. SqlDataAdapter.Fill opens a closed
        ' connection for the query and closes it afterwards, and it leaves an open one open. The
        ' caller's connection state is therefore unchanged, and the caller keeps ownership and
        ' disposal of it.
        Dim drRow As clsDrqQuoteItem = Nothing
        Try
            Dim strSQL As String = _
                "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                Using adAdapter As New SqlDataAdapter(cmCommand)
                    Using dtData As New clsDtqQuoteItem()
                        adAdapter.Fill(dtData)
                        ' There is no ORDER BY, so which row comes first is up to SQL Server and
                        ' may differ between calls. When nothing is found, drRow stays Nothing.
                        If dtData.Rows.Count > 0 Then
                            ' The cast holds only if clsDtqQuoteItem creates clsDrqQuoteItem rows.
                            ' Otherwise it throws and is reported as a retrieval error.
                            drRow = CType(dtData.Rows(0), clsDrqQuoteItem)
                        End If
                    End Using ' dtData
                End Using ' adAdapter
            End Using ' cmCommand
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataRow: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try
        Return drRow
    End Function

    ''' <summary>Gets the first row for the specified parameters using the supplied connection. Uses a DATABASE CONNECTION.</summary>
    ''' <param name="scConnection">A SQL Connection</param>
    ''' <param name="aspParams">SQL parameters for WHERE clause.</param>
    ''' <returns>A populated data row or Nothing if not found.</returns>
    ''' <remarks>
    ''' When a project has delivered their software the data access layers should not change, because this will invalidate any other compiled modules
    ''' with this data access layer linked, forcing them to be recompiled and redeployed. This is a highly undesirable situation.
    ''' Thus its important to only add to the data access layer and never change it. There are some rare exceptions to this rule.
    ''' As per the rule above this function must never change, it must only be added to.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrqQuoteItem
        ' The caller's connection state is left as it was, and the caller still owns and disposes
        ' the connection.
        Dim drRow As clsDrqQuoteItem = Nothing
        Try
            Dim strSQL As String = _
                "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"
            Dim lstrWhereFields As New List(Of String)()
            ' The parameter names become the column names and are matched with "=" only. The rules
            ' are the same as in the GetDataSet overload.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                lstrWhereFields.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next
            If lstrWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereFields.ToArray(), " AND ")
            End If
            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using adAdapter As New SqlDataAdapter(cmCommand)
                    Using dtData As New clsDtqQuoteItem()
                        adAdapter.Fill(dtData)
                        ' With several matches only one row is returned, and without ORDER BY
                        ' which one is not fixed. When nothing is found, the result is Nothing.
                        If dtData.Rows.Count > 0 Then
                            drRow = CType(dtData.Rows(0), clsDrqQuoteItem)
                        End If
                    End Using ' dtData
                End Using ' adAdapter
            End Using ' cmCommand
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.GetDataRow: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try
        Return drRow
    End Function

#End Region

    ''' <summary>
    ''' These are the only columns a sort clause may name, and they are the same nine columns every
    ''' query here selects. A column added to the SELECT lists cannot be sorted on until it is also
    ''' added here.
    ''' </summary>
    Private Shared ReadOnly s_astrQuoteItemOrderByColumns() As String = _
        {"QuoteItemID", "QuoteItemDescription", "QuoteItemPrice", "QuoteItemQty", "ItemID", "QuoteID", "QuoteSectionID", "qLeadLeadTimeID", "Notes"}

    ''' <summary>Rebuilds an ORDER BY clause from column names of [qQuoteItem] with optional ASC or DESC.</summary>
    Private Shared Function BuildQuoteItemOrderBy(ByVal strOrderBy As String) As String
        ' An ORDER BY keyword needs at least one term after it. Nothing, empty or blank input is
        ' refused here rather than producing "ORDER BY " with nothing after it.
        If String.IsNullOrWhiteSpace(strOrderBy) Then
            Throw New ApplicationException("Invalid ORDER BY clause.")
        End If
        Dim lstrTerms As New List(Of String)()
        ' Each comma-separated piece is one term. An empty piece, such as the one after the
        ' trailing comma in "QuoteID,", splits to no parts and is rejected below.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Any run of spaces, tabs or line breaks separates the column from its direction, so
            ' "QuoteID   DESC" is accepted just like "QuoteID DESC".
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' A term is a column alone or a column plus one direction word. Three or more words,
            ' such as "QuoteID DESC X", are refused.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid ORDER BY clause.")
            End If
            Dim strColumn As String = astrParts(0)
            ' Only one pair of surrounding brackets is removed, and only when something lies
            ' between them. "[]" is left as it is and then fails the column lookup.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            ' Matching ignores case, but strMatch carries the spelling from the list, so the built
            ' clause always uses the listed column name.
            Dim strMatch As String = Array.Find(s_astrQuoteItemOrderByColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid ORDER BY clause.")
            End If
            Dim strBuilt As String = "[" & strMatch & "]"
            ' When no direction word is given, none is written and SQL Server sorts that term
            ' ascending.
            If astrParts.Length = 2 Then
                ' The direction is upper-cased before the check, so "desc" and "Desc" are accepted
                ' and written out as "DESC".
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
                    Throw New ApplicationException("Invalid ORDER BY clause.")
                End If
                strBuilt &= " " & strDirection
            End If
            lstrTerms.Add(strBuilt)
        Next
        ' Terms keep the caller's order, which sets sort priority. Repeated columns are not
        ' removed here.
        Return Join(lstrTerms.ToArray(), ", ")
    End Function

End Class
