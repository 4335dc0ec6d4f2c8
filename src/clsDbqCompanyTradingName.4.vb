Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqCompanyTradingName


#Region "GetDataRow"

#Region " Overloads: ByVal scConnection As SqlConnection, ByVal lngCompanyTradingNameID As Int64 "

    ''' <summary>
    ''' Returns the row whose CompanyTradingNameID equals the argument, or Nothing when no row
    ''' matches. The caller receives the row, not its table.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                       ByVal lngCompanyTradingNameID As Int64) As clsDrqCompanyTradingName
        ' Stays Nothing unless a row is read, which is how the no-match result reaches the caller.
        Dim drqMerge As clsDrqCompanyTradingName = Nothing
        Dim sqlSelectCommandText As String
        '       0                          1                 2 
        sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                               "FROM [qCompanyTradingName] " & _
                               "WHERE [CompanyTradingNameID] = @CompanyTradingNameID"
        Try
            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                ' The timeout is 30 seconds. When it expires a SqlException is raised, and it
                ' comes back wrapped like any other error.
                sqlSelectCommand.CommandTimeout = 30
                ' AddWithValue with an Int64 sends a bigint parameter, so the ID is matched
                ' exactly.
                sqlSelectCommand.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)
                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    ' The typed table is disposed when the Using ends. Only the row reference
                    ' leaves the method.
                    Using dtqMerge As New clsDtqCompanyTradingName
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards. A connection that is already open is left open.
                        sdaFill.Fill(dtqMerge)
                        ' If several rows match, only the first one returned by the server is
                        ' kept.
                        If dtqMerge.Rows.Count > 0 Then
                            drqMerge = CType(dtqMerge.Rows(0), clsDrqCompanyTradingName)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so the general catch below never turns it into
            ' an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other error is wrapped in an ApplicationException. The original stays in
            ' InnerException, and the message is prefixed with the method and view name.
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataRow: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return drqMerge
    End Function

#End Region

#End Region


#Region "GetDataTable"

#Region " Overloads: ByVal scConnection As SqlConnection "

    ''' <summary>
    ''' Query 'clsDbqCompanyTradingName' and fill a typed table.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <returns>A filled 'clsDtqCompanyTradingName' typed data table.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtqCompanyTradingName
        ' Reads the whole view with no ORDER BY, so row order is whatever the server returns.
        Dim dtqMerge As clsDtqCompanyTradingName
        Dim sqlSelectCommandText As String
        '       0                          1                 2 
        sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                               "FROM [qCompanyTradingName]"
        Try
            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                sqlSelectCommand.CommandTimeout = 30
                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    dtqMerge = New clsDtqCompanyTradingName
                    ' The adapter maps result columns to the typed table's columns by name.
                    sdaFill.Fill(dtqMerge)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return dtqMerge
    End Function

#End Region

#Region " Overloads: ByVal strOrderBy As String, ByVal scConnection As SqlConnection "

    ''' <summary>
    ''' Query 'clsDbqCompanyTradingName' and fill a typed table.
    ''' </summary>
    ''' <param name="strOrderBy">A string differentiating the different possible return orders.</param>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <returns>A filled 'clsDtqCompanyTradingName' typed data table.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                             ByVal scConnection As SqlConnection) As clsDtqCompanyTradingName
        ' Same query as the unsorted overload, plus an ORDER BY list that is checked before use.
        Dim dtqMerge As clsDtqCompanyTradingName
        Dim sqlSelectCommandText As String
        ' The ORDER BY check runs inside the Try, so a rejected list comes back wrapped and no
        ' command is built.
        Try
            '       0                          1                 2 
            sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                                   "FROM [qCompanyTradingName] " & _
                                   "ORDER BY " & GetCheckedOrderBy(strOrderBy)
            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                sqlSelectCommand.CommandTimeout = 30
                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    dtqMerge = New clsDtqCompanyTradingName
                    sdaFill.Fill(dtqMerge)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return dtqMerge
    End Function

#End Region

#Region " Overloads: ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter "

    ''' <summary>
    ''' Query 'clsDbqCompanyTradingName' and fill a typed table.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="aspParams">Unlimited number of SqlParameters to filter the results.
    ''' ex: New SqlParameter("@blnForSale", True). 
    ''' NOTE: Column name is equal to parameter name minus the @ sign.</param>
    ''' <returns>A filled 'clsDtqCompanyTradingName' typed data table.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDtqCompanyTradingName
        ' Each parameter becomes an equality test on the column named after it. With no parameters
        ' the result matches the plain overload.
        Dim dtqMerge As clsDtqCompanyTradingName
        Dim sqlSelectCommandText As String

        Try
            '                          0                 1                 2 
            sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                                   "FROM [qCompanyTradingName]"

            'Build param list and command
            Dim sParamList As New List(Of String)
            ' Trim("@"c) strips every @ at both ends, not only the first. If aspParams is Nothing
            ' the loop throws and the error comes back wrapped. An empty array adds no WHERE, and
            ' all rows are returned.
            For Each sp As SqlParameter In aspParams
                'Check for leading @
                If ((sp.ParameterName.StartsWith("@")) = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                'Append To List
                sParamList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            'Append Where Statement
            If (sParamList.Count > 0) Then
                ' Conditions are joined with AND only, so each extra parameter narrows the result
                ' and no OR filter can be formed.
                sqlSelectCommandText &= " WHERE " & String.Join(" AND ", sParamList.ToArray)
            End If

            ' AddRange adds the caller's SqlParameter objects themselves. A parameter can belong
            ' to one collection at a time, so pass new objects on each call rather than ones
            ' already used by another command.
            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                sqlSelectCommand.CommandTimeout = 30

                'Add Parameters
                sqlSelectCommand.Parameters.AddRange(aspParams)

                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    dtqMerge = New clsDtqCompanyTradingName
                    sdaFill.Fill(dtqMerge)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return dtqMerge
    End Function

#End Region

#Region " Overloads: ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter "

    ''' <summary>
    ''' Query 'clsDbqCompanyTradingName' and fill a typed table.
    ''' </summary>
    ''' <param name="strOrderBy">A string differentiating the different possible return orders.</param>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="aspParams">Unlimited number of SqlParameters to filter the results.
    ''' ex: New SqlParameter("@blnForSale", True). 
    ''' NOTE: Column name is equal to parameter name minus the @ sign.</param>
    ''' <returns>A filled 'clsDtqCompanyTradingName' typed data table.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                             ByVal scConnection As SqlConnection, _
                                             ByVal ParamArray aspParams() As SqlParameter) As clsDtqCompanyTradingName
        ' Equality filter as in the overload above, with ORDER BY appended after WHERE. SQL
        ' requires that order of clauses.
        Dim dtqMerge As clsDtqCompanyTradingName
        Dim sqlSelectCommandText As String

        Try
            '                          0                 1                 2 
            sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                                   "FROM [qCompanyTradingName]"

            'Build param list and command
            Dim sParamList As New List(Of String)
            ' Trim("@"c) strips every @ at both ends. An empty array leaves out WHERE but still
            ' appends ORDER BY.
            For Each sp As SqlParameter In aspParams
                'Check for leading @
                If ((sp.ParameterName.StartsWith("@")) = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                'Append To List
                sParamList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            'Append Where Statement
            If (sParamList.Count > 0) Then
                sqlSelectCommandText &= " WHERE " & String.Join(" AND ", sParamList.ToArray)
            End If

            'Append Order By Statement
            sqlSelectCommandText &= " ORDER BY " & GetCheckedOrderBy(strOrderBy)

            ' The caller's parameter objects are added as they are, so each instance can be used
            ' in only one call.
            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                sqlSelectCommand.CommandTimeout = 30

                'Add Parameters
                sqlSelectCommand.Parameters.AddRange(aspParams)

                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    dtqMerge = New clsDtqCompanyTradingName
                    sdaFill.Fill(dtqMerge)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return dtqMerge
    End Function

#End Region

#Region " Overloads: ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter  (Used for LIKE)"

    ''' <summary>
    ''' Query 'clsDbqCompanyTradingName' and fill a typed table. This sub used for LIKE.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="aspParams">Unlimited number of SqlParameters to filter the results.
    ''' ex: New SqlParameter("@strUserName", strUsername). 
    ''' NOTE: Column name is equal to parameter name minus the @ sign. Strings use LIKE operator.</param>
    ''' <returns>A filled 'clsDtqCompanyTradingName' typed data table.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                             ByVal ParamArray aspParams() As SqlParameter) As clsDtqCompanyTradingName
        ' Like the equality overload, except that String values are compared with LIKE and all
        ' other values with "=".
        Dim dtqMerge As clsDtqCompanyTradingName
        Dim sqlSelectCommandText As String

        ' Everything, including the @ check, runs inside the Try, so every failure reaches the
        ' caller as an ApplicationException.
        Try
            '                          0                 1                 2 
            sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                                   "FROM [qCompanyTradingName]"

            'Build param list and command
            Dim sParamList As New List(Of String)
            For Each sp As SqlParameter In aspParams
                'Check for leading @
                If ((sp.ParameterName.StartsWith("@")) = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                'Append To List - use LIKE
                If TypeOf sp.Value Is String Then
                    sParamList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    ' Every non-String value takes "=", DBNull.Value included. Under the default
                    ' ANSI_NULLS setting, "= NULL" matches no row, so this branch never selects
                    ' null columns.
                    sParamList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            'Append Where Statement
            If (sParamList.Count > 0) Then
                sqlSelectCommandText &= " WHERE " & String.Join(" AND ", sParamList.ToArray)
            End If

            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                sqlSelectCommand.CommandTimeout = 30

                'Add Parameters
                sqlSelectCommand.Parameters.AddRange(aspParams)

                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    dtqMerge = New clsDtqCompanyTradingName
                    sdaFill.Fill(dtqMerge)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return dtqMerge
    End Function

#End Region

#Region " Overloads: ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter  (Used for LIKE)"

    ''' <summary>
    ''' Query 'clsDbqCompanyTradingName' and fill a typed table. This sub used for LIKE.
    ''' </summary>
    ''' <param name="strOrderBy">A string differentiating the different possible return orders.</param>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="aspParams">Unlimited number of SqlParameters to filter the results.
    ''' ex: New SqlParameter("@strUserName", strUsername). 
    ''' NOTE: Column name is equal to parameter name minus the @ sign. Strings use LIKE operator.</param>
    ''' <returns>A filled 'clsDtqCompanyTradingName' typed data table.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                 ByVal scConnection As SqlConnection, _
                                                 ByVal ParamArray aspParams() As SqlParameter) As clsDtqCompanyTradingName
        ' LIKE filter as in the overload above, with ORDER BY appended after the WHERE clause.
        Dim dtqMerge As clsDtqCompanyTradingName
        Dim sqlSelectCommandText As String

        ' The ORDER BY text is checked only after the WHERE clause is built. Either check can
        ' throw, and both are wrapped.
        Try
            '                          0                 1                 2 
            sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                                   "FROM [qCompanyTradingName]"

            'Build param list and command
            Dim sParamList As New List(Of String)
            For Each sp As SqlParameter In aspParams
                'Check for leading @
                If ((sp.ParameterName.StartsWith("@")) = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                'Append To List - use LIKE
                If TypeOf sp.Value Is String Then
                    sParamList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    sParamList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            'Append Where Statement
            If (sParamList.Count > 0) Then
                sqlSelectCommandText &= " WHERE " & String.Join(" AND ", sParamList.ToArray)
            End If

            'Append Order By Statement
            sqlSelectCommandText &= " ORDER BY " & GetCheckedOrderBy(strOrderBy)

            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                sqlSelectCommand.CommandTimeout = 30

                'Add Parameters
                sqlSelectCommand.Parameters.AddRange(aspParams)

                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    dtqMerge = New clsDtqCompanyTradingName
                    sdaFill.Fill(dtqMerge)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return dtqMerge
    End Function

#End Region


#Region " Overloads: ByVal scConnection As SqlConnection, ByVal lngCompanyTradingNameID As Int64 "

    ''' <summary>
    ''' Query 'clsDbqCompanyTradingName' and fill a typed table.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="lngCompanyTradingNameID">A Int64 to be used with the WHERE statement.</param>
    ''' <returns>A filled 'clsDtqCompanyTradingName' typed data table.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                         ByVal lngCompanyTradingNameID As Int64) As clsDtqCompanyTradingName
        ' Same filter as GetDataRow, but returns the typed table, which is empty rather than
        ' Nothing when no row matches.
        Dim dtqMerge As clsDtqCompanyTradingName
        Dim sqlSelectCommandText As String
        '       0                          1                 2 
        sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                               "FROM [qCompanyTradingName] " & _
                               "WHERE [CompanyTradingNameID] = @CompanyTradingNameID"
        Try
            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                sqlSelectCommand.CommandTimeout = 30
                sqlSelectCommand.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)
                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    dtqMerge = New clsDtqCompanyTradingName
                    sdaFill.Fill(dtqMerge)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return dtqMerge
    End Function

#End Region

#Region " Overloads: ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngCompanyTradingNameID As Int64 "

    ''' <summary>
    ''' Query 'clsDbqCompanyTradingName' and fill a typed table.
    ''' </summary>
    ''' <param name="strOrderBy">A string differentiating the different possible return orders.</param>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="lngCompanyTradingNameID">A Int64 to be used with the WHERE statement.</param>
    ''' <returns>A filled 'clsDtqCompanyTradingName' typed data table.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                             ByVal scConnection As SqlConnection, _
                                             ByVal lngCompanyTradingNameID As Int64) As clsDtqCompanyTradingName
        ' The ID match comes before ORDER BY, so the sort applies only to the rows with that ID.
        Dim dtqMerge As clsDtqCompanyTradingName
        Dim sqlSelectCommandText As String
        ' GetCheckedOrderBy runs inside the Try, so an invalid list comes back wrapped and no
        ' command is built.
        Try
            '       0                          1                 2 
            sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                                   "FROM [qCompanyTradingName] " & _
                                   "WHERE [CompanyTradingNameID] = @CompanyTradingNameID " & _
                                   "ORDER BY " & GetCheckedOrderBy(strOrderBy)
            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                sqlSelectCommand.CommandTimeout = 30
                sqlSelectCommand.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)
                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    dtqMerge = New clsDtqCompanyTradingName
                    sdaFill.Fill(dtqMerge)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return dtqMerge
    End Function

#End Region

#End Region


#Region "GetDataSet"

#Region " Overloads: ByVal scConnection As SqlConnection "

    ''' <summary>
    ''' Query 'clsDbqCompanyTradingName' and fill a typed set.
    ''' </summary>
    ''' <param name="scConnection">A object.SqlConnection</param>
    ''' <returns>A filled 'clsDsqCompanyTradingName' typed dataset.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsqCompanyTradingName
        ' Reads the whole view into a new typed dataset, unordered.
        Dim dsqMerge As clsDsqCompanyTradingName
        Dim sqlSelectCommandText As String
        '       0                          1                 2 
        sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                               "FROM [qCompanyTradingName]"
        Try
            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                sqlSelectCommand.CommandTimeout = 30
                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    dsqMerge = New clsDsqCompanyTradingName
                    ' Rows go into the dataset table named "qCompanyTradingName". If the typed set
                    ' has no table of that name, the adapter adds a new untyped one by default.
                    sdaFill.Fill(dsqMerge, "qCompanyTradingName")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return dsqMerge
    End Function

#End Region

#Region " Overloads: ByVal strOrderBy As String, ByVal scConnection As SqlConnection "

    ''' <summary>
    ''' Query 'clsDbqCompanyTradingName' and fill a typed set.
    ''' </summary>
    ''' <param name="strOrderBy">A string differentiating the different possible return orders.</param>
    ''' <param name="scConnection">A object.SqlConnection</param>
    ''' <returns>A filled 'clsDsqCompanyTradingName' typed dataset.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                           ByVal scConnection As SqlConnection) As clsDsqCompanyTradingName
        ' Whole view sorted by the checked list, filled into the same dataset table as GetDataSet.
        Dim dsqMerge As clsDsqCompanyTradingName
        Dim sqlSelectCommandText As String
        ' The check happens inside the Try, so a rejected list is wrapped and no query is sent.
        Try
            '       0                          1                 2 
            sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                                   "FROM [qCompanyTradingName] " & _
                                   "ORDER BY " & GetCheckedOrderBy(strOrderBy)
            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                sqlSelectCommand.CommandTimeout = 30
                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    dsqMerge = New clsDsqCompanyTradingName
                    sdaFill.Fill(dsqMerge, "qCompanyTradingName")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return dsqMerge
    End Function

#End Region

#Region " Overloads: ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter "

    ''' <summary>
    ''' Query 'clsDbqCompanyTradingName' and fill a typed table.
    ''' </summary>
    ''' <param name="scConnection">A object.SqlConnection.</param>
    ''' <param name="aspParams">Unlimited number of SqlParameters to filter the results.
    ''' ex: New SqlParameter("@blnForSale", True). 
    ''' NOTE: Column name is equal to parameter name minus the @ sign.</param>
    ''' <returns>A filled 'clsDsqCompanyTradingName' typed dataset.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                       ByVal ParamArray aspParams() As SqlParameter) As clsDsqCompanyTradingName
        ' Equality filter built from the parameter names, filled into a typed dataset. With no
        ' parameters every row is read.
        Dim dsqMerge As clsDsqCompanyTradingName
        Dim sqlSelectCommandText As String

        Try

            '                          0                 1                 2 
            sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                                   "FROM [qCompanyTradingName]"

            'Build param list and command
            Dim sParamList As New List(Of String)
            ' Trim("@"c) strips every @ at both ends. If aspParams is Nothing the loop throws,
            ' wrapped.
            For Each sp As SqlParameter In aspParams
                'Check for leading @
                If ((sp.ParameterName.StartsWith("@")) = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                'Append To List
                sParamList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            'Append Where Statement
            If (sParamList.Count > 0) Then
                sqlSelectCommandText &= " WHERE " & String.Join(" AND ", sParamList.ToArray)
            End If

            ' The caller's parameter objects go into this command's collection, so pass fresh
            ' instances on each call.
            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                sqlSelectCommand.CommandTimeout = 30

                'Add Parameters
                sqlSelectCommand.Parameters.AddRange(aspParams)

                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    dsqMerge = New clsDsqCompanyTradingName
                    sdaFill.Fill(dsqMerge, "qCompanyTradingName")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return dsqMerge
    End Function

#End Region

#Region " Overloads: ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter "

    ''' <summary>
    ''' Query 'clsDbqCompanyTradingName' and fill a typed table.
    ''' </summary>
    ''' <param name="strOrderBy">A string differentiating the different possible return orders.</param>
    ''' <param name="scConnection">A object.SqlConnection..</param>
    ''' <param name="aspParams">Unlimited number of SqlParameters to filter the results.
    ''' ex: New SqlParameter("@blnForSale", True). 
    ''' NOTE: Column name is equal to parameter name minus the @ sign.</param>
    ''' <returns>A filled 'clsDsqCompanyTradingName' typed dataset.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                           ByVal scConnection As SqlConnection, _
                                           ByVal ParamArray aspParams() As SqlParameter) As clsDsqCompanyTradingName
        ' Equality filter plus ORDER BY, filled into a typed dataset. WHERE must be appended
        ' before ORDER BY.
        Dim dsqMerge As clsDsqCompanyTradingName
        Dim sqlSelectCommandText As String

        Try

            '                          0                 1                 2 
            sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                                   "FROM [qCompanyTradingName]"

            'Build param list and command
            Dim sParamList As New List(Of String)
            ' Every name must start with @. The same name, minus its @, picks the column that is
            ' compared.
            For Each sp As SqlParameter In aspParams
                'Check for leading @
                If ((sp.ParameterName.StartsWith("@")) = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                'Append To List
                sParamList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            'Append Where Statement
            If (sParamList.Count > 0) Then
                sqlSelectCommandText &= " WHERE " & String.Join(" AND ", sParamList.ToArray)
            End If

            'Append Order By Statement
            sqlSelectCommandText &= " ORDER BY " & GetCheckedOrderBy(strOrderBy)

            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                sqlSelectCommand.CommandTimeout = 30

                'Add Parameters
                sqlSelectCommand.Parameters.AddRange(aspParams)

                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    dsqMerge = New clsDsqCompanyTradingName
                    sdaFill.Fill(dsqMerge, "qCompanyTradingName")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return dsqMerge
    End Function

#End Region

#Region " Overloads: ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter  (Used for LIKE) "

    ''' <summary>
    ''' Query 'clsDbqCompanyTradingName' and fill a typed table. This sub used for LIKE.
    ''' </summary>
    ''' <param name="scConnection">A object.SqlConnection.</param>
    ''' <param name="aspParams">Unlimited number of SqlParameters to filter the results.
    ''' ex: New SqlParameter("@strUserName", strUsername). 
    ''' NOTE: Column name is equal to parameter name minus the @ sign. Strings use LIKE operator.</param>
    ''' <returns>A filled 'clsDsqCompanyTradingName' typed dataset.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                           ByVal ParamArray aspParams() As SqlParameter) As clsDsqCompanyTradingName
        ' LIKE filter for String values and "=" for all others, filled into a typed dataset.
        Dim dsqMerge As clsDsqCompanyTradingName
        Dim sqlSelectCommandText As String

        Try

            '                          0                 1                 2 
            sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                                   "FROM [qCompanyTradingName]"

            'Build param list and command
            Dim sParamList As New List(Of String)
            ' The type test on sp.Value decides the operator, so a number passed as a string is
            ' compared with LIKE.
            For Each sp As SqlParameter In aspParams
                'Check for leading @
                If ((sp.ParameterName.StartsWith("@")) = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                'Append To List - use LIKE
                If TypeOf sp.Value Is String Then
                    sParamList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    sParamList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            'Append Where Statement
            If (sParamList.Count > 0) Then
                sqlSelectCommandText &= " WHERE " & String.Join(" AND ", sParamList.ToArray)
            End If

            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                sqlSelectCommand.CommandTimeout = 30

                'Add Parameters
                sqlSelectCommand.Parameters.AddRange(aspParams)

                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    dsqMerge = New clsDsqCompanyTradingName
                    sdaFill.Fill(dsqMerge, "qCompanyTradingName")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return dsqMerge
    End Function

#End Region

#Region " Overloads: ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter (Used for LIKE) "

    ''' <summary>
    ''' Query 'clsDbqCompanyTradingName' and fill a typed table. This sub used for LIKE.
    ''' </summary>
    ''' <param name="strOrderBy">A string differentiating the different possible return orders.</param>
    ''' <param name="scConnection">A object.SqlConnection.</param>
    ''' <param name="aspParams">Unlimited number of SqlParameters to filter the results.
    ''' ex: New SqlParameter("@strUserName", strUsername). 
    ''' NOTE: Column name is equal to parameter name minus the @ sign. Strings use LIKE operator.</param>
    ''' <returns>A filled 'clsDsqCompanyTradingName' typed dataset.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                               ByVal scConnection As SqlConnection, _
                                               ByVal ParamArray aspParams() As SqlParameter) As clsDsqCompanyTradingName
        ' LIKE filter plus ORDER BY, filled into a typed dataset. The ORDER BY is checked after
        ' the WHERE is built.
        Dim dsqMerge As clsDsqCompanyTradingName
        Dim sqlSelectCommandText As String

        Try

            '                          0                 1                 2 
            sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                                   "FROM [qCompanyTradingName]"

            'Build param list and command
            Dim sParamList As New List(Of String)
            ' The @ check and the operator choice follow the same rules as GetDataSetLike.
            For Each sp As SqlParameter In aspParams
                'Check for leading @
                If ((sp.ParameterName.StartsWith("@")) = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                'Append To List - use LIKE
                If TypeOf sp.Value Is String Then
                    sParamList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    sParamList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            'Append Where Statement
            If (sParamList.Count > 0) Then
                sqlSelectCommandText &= " WHERE " & String.Join(" AND ", sParamList.ToArray)
            End If

            'Append Order By Statement
            sqlSelectCommandText &= " ORDER BY " & GetCheckedOrderBy(strOrderBy)

            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                sqlSelectCommand.CommandTimeout = 30

                'Add Parameters
                sqlSelectCommand.Parameters.AddRange(aspParams)

                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    dsqMerge = New clsDsqCompanyTradingName
                    sdaFill.Fill(dsqMerge, "qCompanyTradingName")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return dsqMerge
    End Function

#End Region

#Region " Overloads: ByVal scConnection As SqlConnection, ByVal lngCompanyTradingNameID As Int64 "

    ''' <summary>
    ''' This overload uses ByVal and reads a single record.
    ''' </summary>
    ''' <param name="scConnection">Pass in the SqlConnection.</param>
    ''' <param name="lngCompanyTradingNameID">A Int64 to be used with the WHERE statement.</param>
    ''' <returns>Returns a filled clsDsqCompanyTradingName object.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                   ByVal lngCompanyTradingNameID As Int64) As clsDsqCompanyTradingName
        ' Reads the rows matching one ID into a typed dataset. The dataset is returned even when
        ' no row matches, with its table left empty.
        Dim dsqMerge As clsDsqCompanyTradingName
        Dim sqlSelectCommandText As String
        '       0                          1                 2 
        sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                               "FROM [qCompanyTradingName] " & _
                               "WHERE [CompanyTradingNameID] = @CompanyTradingNameID"
        Try
            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                sqlSelectCommand.CommandTimeout = 30
                ' A bigint parameter is sent, and the ID is matched exactly.
                sqlSelectCommand.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)
                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    dsqMerge = New clsDsqCompanyTradingName
                    sdaFill.Fill(dsqMerge, "qCompanyTradingName")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return dsqMerge
    End Function

#End Region

#Region " Overloads: ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngCompanyTradingNameID As Int64 "

    ''' <summary>
    ''' This overload uses ByVal and reads a single record.
    ''' </summary>
    ''' <param name="strOrderBy">A string differentiating the different possible return orders.</param>
    ''' <param name="scConnection">Pass in the SqlConnection.</param>
    ''' <param name="lngCompanyTradingNameID">A Int64 to be used with the WHERE statement.</param>
    ''' <returns>Returns a filled clsDsqCompanyTradingName object.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                           ByVal scConnection As SqlConnection, _
                                           ByVal lngCompanyTradingNameID As Int64) As clsDsqCompanyTradingName
        ' The ID filter with a checked ORDER BY, filled into a typed dataset. The sort applies
        ' only to the rows with that ID.
        Dim dsqMerge As clsDsqCompanyTradingName
        Dim sqlSelectCommandText As String
        ' The ORDER BY check runs inside the Try, so a rejected list is wrapped like a query
        ' error.
        Try
            '       0                          1                 2 
            sqlSelectCommandText = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                                   "FROM [qCompanyTradingName] " & _
                                   "WHERE [CompanyTradingNameID] = @CompanyTradingNameID " & _
                                   "ORDER BY " & GetCheckedOrderBy(strOrderBy)
            Using sqlSelectCommand As New SqlCommand(sqlSelectCommandText, scConnection)
                sqlSelectCommand.CommandTimeout = 30
                sqlSelectCommand.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)
                Using sdaFill As New SqlDataAdapter(sqlSelectCommand)
                    dsqMerge = New clsDsqCompanyTradingName
                    ' Fill opens a closed connection and closes it again, but leaves an open
                    ' connection open.
                    sdaFill.Fill(dsqMerge, "qCompanyTradingName")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & _
                                           ex.Message, ex)
        End Try
        Return dsqMerge
    End Function

#End Region

#End Region


#Region "Helpers"

    ''' <summary>
    ''' Checks that an ORDER BY list holds only column names, each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY list.</param>
    ''' <returns>The unchanged ORDER BY list.</returns>
    ''' <remarks>This function can throw an exception.</remarks>
    Private Shared Function GetCheckedOrderBy(ByVal strOrderBy As String) As String
        ' A null or empty list is not checked and gives "(SELECT NULL)", which keeps the ORDER BY
        ' clause valid without choosing a column.
        If String.IsNullOrEmpty(strOrderBy) Then
            Return "(SELECT NULL)"
        End If
        ' The list is split on commas and each item is trimmed and checked alone, so "CompanyID
        ' DESC, [TradingNameID]" passes as two items. A bracketed name holding a comma or a space
        ' cannot pass, since the split and \w allow neither.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Each item may hold an optional qualifier and a dot, then one name of word characters
            ' in optional brackets, then an optional ASC or DESC in any case. Expressions such as
            ' "LEN(CompanyID)" or "1 + 1" fail, because \w admits only letters, digits and
            ' underscore.
            If Not Regex.IsMatch(strItem.Trim(), "^(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then
                ' The whole list is quoted in the message. Callers run this inside their Try, so
                ' it reaches them wrapped in a second ApplicationException.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next
        ' The caller's text is returned unchanged, not rebuilt, so the SQL keeps the caller's
        ' spelling, casing and spacing.
        Return strOrderBy
    End Function

#End Region


End Class
