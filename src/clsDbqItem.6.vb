#Region "Imports"

Imports System.Threading
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

#End Region

#Region "qItem"

Partial Friend NotInheritable Class clsDbqItem

#Region "Methods (20)"

#Region "Public Methods (20)"

    ''' <summary>
    ''' Returns a clsDsqItem object filled with the data retrieved using the given Sql Statement and
    ''' provides a parameter for each parameter found in the WHERE clause of the Sql Statement.
    ''' </summary>
    ''' <param name="scConnection">Sql Connection to use.</param>
    ''' <param name="aspParams">List of SqlParameters corresponding to those in the Sql Statement.</param>
    ''' <returns>A clsDsqItem filled with one or more clsDsqItem.clsDrqItem objects.</returns>
    ''' <remarks>A clsDsqItem.clsDrqItem object may contain one or more specific domain object(s).</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqItem

        ' Builds one equality test per parameter against qItem. With no parameters there is no
        ' WHERE clause and every row is returned. Any failure, including a Nothing parameter
        ' array, surfaces as an ApplicationException.
        Try

            Dim strSQL As String
            Dim spWhere As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Create the SQL statement using the given parameters
            strSQL = "SELECT [ItemID]," & _
                           " [ItemCode]," & _
                           " [ItemDescription]," & _
                           " [ItemPrice]," & _
                           " [ItemNote]," & _
                           " [ItemIsActive]," & _
                           " [CompanyID]," & _
                           " [WarrantyID]," & _
                           " [LeadTimeID]," & _
                           " [ItemIsTaxable]," & _
                           " [ItemTypeID]," & _
                           " [ItemImage]," & _
                           " [ItemBrochureLink]" & _
                           " FROM [qItem]"

            ' The parameter name doubles as the column name: "@ItemCode" becomes "[ItemCode] =
            ' @ItemCode". A name that matches no column of qItem is not caught here and fails on
            ' the server.
            For Each spWhere In aspParams
                ' Without the leading "@", trimming would leave the placeholder as the bare column
                ' name, so "[ItemCode] = ItemCode" would compare the column with itself and
                ' silently match every non-null row. The name is therefore rejected before any SQL
                ' is built.
                If Not spWhere.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {"@"c}) & "] = " & spWhere.ParameterName)
            Next
            ' Conditions are joined with AND. Two parameters give " WHERE [ItemCode] = @ItemCode
            ' AND [CompanyID] = @CompanyID". The clause is appended only when at least one
            ' condition exists, so an empty list leaves a valid unfiltered query.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create a SqlCommand and SqlDataAdapter to return a filled clsDsqItem
            Using cmdLoad As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Thirty seconds matches the SqlCommand default. A timeout raises a SqlException
                ' that the Catch below wraps.
                cmdLoad.CommandTimeout = 30
                ' The SqlParameter objects now belong to this command's collection, and disposing
                ' the command does not detach them. SqlClient refuses to add a parameter that
                ' already belongs to another collection, so build fresh parameters for each call.
                cmdLoad.Parameters.AddRange(aspParams)
                Using daLoad As New SqlClient.SqlDataAdapter(cmdLoad)

                    Dim dsqNew As New clsDsqItem
                    ' The source table name "qItem" maps the rows onto the data set table of that
                    ' name; if no such table exists, Fill adds a new untyped one. Fill opens a
                    ' closed connection and closes it again, but leaves an already open connection
                    ' open.
                    daLoad.Fill(dsqNew, "qItem")
                    Return dsqNew

                End Using
            End Using

        Catch exAbort As Threading.ThreadAbortException
            ' This Catch must stay ahead of the general one, or a thread abort would be wrapped in
            ' an ApplicationException and lose its type. The runtime re-raises the abort at the
            ' end of the handler regardless.
            Throw ' Rethrow ThreadAbortException.
        Catch ex As Exception
            ' The original exception is kept as InnerException, so SqlException details such as
            ' the server error number stay reachable.
            Throw New ApplicationException("clsDbqItem.GetDataSet: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsqItem object filled with the data retrieved using the given Sql Statement and
    ''' provides a parameter for each parameter found in the WHERE clause of the Sql Statement.
    ''' </summary>
    ''' <param name="strOrderBy">A comma-separated list of database columns to sort on.</param>
    ''' <param name="scConnection">Sql Connection to use.</param>
    ''' <param name="aspParams">List of SqlParameters corresponding to those in the Sql Statement.</param>
    ''' <returns>A clsDsqItem filled with one or more clsDsqItem.clsDrqItem objects.</returns>
    ''' <remarks>A clsDsqItem.clsDrqItem object may contain one or more specific domain object(s).</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqItem

        ' Same query as GetDataSet with parameters, followed by ORDER BY strOrderBy.
        Try

            Dim strSQL As String
            Dim spWhere As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Create the SQL statement using the given parameters
            strSQL = "SELECT [ItemID]," & _
                           " [ItemCode]," & _
                           " [ItemDescription]," & _
                           " [ItemPrice]," & _
                           " [ItemNote]," & _
                           " [ItemIsActive]," & _
                           " [CompanyID]," & _
                           " [WarrantyID]," & _
                           " [LeadTimeID]," & _
                           " [ItemIsTaxable]," & _
                           " [ItemTypeID]," & _
                           " [ItemImage]," & _
                           " [ItemBrochureLink]" & _
                           " FROM [qItem]"

            For Each spWhere In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {"@"c}) & "] = " & spWhere.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' The ORDER BY text cannot be sent as a parameter, so it is limited to a comma-separated
            ' list of column names, each optionally followed by ASC or DESC. "[ItemCode] DESC,
            ' ItemPrice" passes, while other words, quotes, semicolons, parentheses and hyphens are
            ' rejected. Nothing skips this check.
            If strOrderBy IsNot Nothing AndAlso Not SQLHelper.IsColumnList(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' ORDER BY must follow the WHERE clause, so this append has to stay after it. For
            ' Nothing or a blank string it is left out.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            ' Create a SqlCommand and SqlDataAdapter to return a filled clsDsqItem
            Using cmdLoad As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                cmdLoad.Parameters.AddRange(aspParams)
                Using daLoad As New SqlClient.SqlDataAdapter(cmdLoad)

                    Dim dsqNew As New clsDsqItem
                    daLoad.Fill(dsqNew, "qItem")
                    Return dsqNew

                End Using
            End Using

        Catch exAbort As Threading.ThreadAbortException
            Throw ' Rethrow ThreadAbortException.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataSet: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsqItem object filled with the data retrieved using the given Sql Statement and
    ''' provides a parameter for each parameter found in the WHERE clause of the Sql Statement.
    ''' </summary>
    ''' <param name="scConnection">Sql Connection to use.</param>
    ''' <param name="aspParams">List of SqlParameters corresponding to those in the Sql Statement.</param>
    ''' <returns>A clsDsqItem filled with one or more clsDsqItem.clsDrqItem objects.</returns>
    ''' <remarks>
    ''' A clsDsqItem.clsDrqItem object may contain one or more specific domain object(s).
    ''' The comparison operator of each parameter is determined based on of the type of data
    ''' contained by the SqlParameter: strings compare using "LIKE" while all other data types
    ''' compare using "=".
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqItem

        ' Same as GetDataSet with parameters, except that string values are matched with LIKE.
        Try

            Dim strSQL As String
            Dim spWhere As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Create the SQL statement using the given parameters
            strSQL = "SELECT [ItemID]," & _
                           " [ItemCode]," & _
                           " [ItemDescription]," & _
                           " [ItemPrice]," & _
                           " [ItemNote]," & _
                           " [ItemIsActive]," & _
                           " [CompanyID]," & _
                           " [WarrantyID]," & _
                           " [LeadTimeID]," & _
                           " [ItemIsTaxable]," & _
                           " [ItemTypeID]," & _
                           " [ItemImage]," & _
                           " [ItemBrochureLink]" & _
                           " FROM [qItem]"

            For Each spWhere In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                ' Only a String value selects LIKE, and the caller supplies any wildcards: "AB%"
                ' matches every code starting with AB. A value without "%" still treats "_" and
                ' "[" as pattern characters. A DBNull value is not a String and gets "=", which
                ' never matches NULL under the ANSI_NULLS setting SqlClient uses.
                If TypeOf spWhere.Value Is String Then
                    lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spWhere.ParameterName)
                Else
                    lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {"@"c}) & "] = " & spWhere.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create a SqlCommand and SqlDataAdapter to return a filled clsDsqItem
            Using cmdLoad As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                cmdLoad.Parameters.AddRange(aspParams)
                Using daLoad As New SqlClient.SqlDataAdapter(cmdLoad)

                    Dim dsqNew As New clsDsqItem
                    daLoad.Fill(dsqNew, "qItem")
                    Return dsqNew

                End Using
            End Using

        Catch exAbort As Threading.ThreadAbortException
            Throw ' Rethrow ThreadAbortException.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataSet: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsqItem object filled with the data retrieved using the given Sql Statement and
    ''' provides a parameter for each parameter found in the WHERE clause of the Sql Statement.
    ''' </summary>
    ''' <param name="strOrderBy">A comma-separated list of database columns to sort on.</param>
    ''' <param name="scConnection">Sql Connection to use.</param>
    ''' <param name="aspParams">List of SqlParameters corresponding to those in the Sql Statement.</param>
    ''' <returns>A clsDsqItem filled with one or more clsDsqItem.clsDrqItem objects.</returns>
    ''' <remarks>
    ''' A clsDsqItem.clsDrqItem object may contain one or more specific domain object(s).
    ''' The comparison operator of each parameter is determined based on of the type of data
    ''' contained by the SqlParameter: strings compare using "LIKE" while all other data types
    ''' compare using "=".
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqItem

        ' Combines GetDataSetLike and GetDataSetSort: string values use LIKE, then the rows are
        ' sorted by strOrderBy.
        Try

            Dim strSQL As String
            Dim spWhere As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Create the SQL statement using the given parameters
            strSQL = "SELECT [ItemID]," & _
                           " [ItemCode]," & _
                           " [ItemDescription]," & _
                           " [ItemPrice]," & _
                           " [ItemNote]," & _
                           " [ItemIsActive]," & _
                           " [CompanyID]," & _
                           " [WarrantyID]," & _
                           " [LeadTimeID]," & _
                           " [ItemIsTaxable]," & _
                           " [ItemTypeID]," & _
                           " [ItemImage]," & _
                           " [ItemBrochureLink]" & _
                           " FROM [qItem]"

            For Each spWhere In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                If TypeOf spWhere.Value Is String Then
                    lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spWhere.ParameterName)
                Else
                    lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {"@"c}) & "] = " & spWhere.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Same whitelist as GetDataSetSort, applied after the WHERE clause is built.
            If strOrderBy IsNot Nothing AndAlso Not SQLHelper.IsColumnList(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            ' Create a SqlCommand and SqlDataAdapter to return a filled clsDsqItem
            Using cmdLoad As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                cmdLoad.Parameters.AddRange(aspParams)
                Using daLoad As New SqlClient.SqlDataAdapter(cmdLoad)

                    Dim dsqNew As New clsDsqItem
                    daLoad.Fill(dsqNew, "qItem")
                    Return dsqNew

                End Using
            End Using

        Catch exAbort As Threading.ThreadAbortException
            Throw ' Rethrow ThreadAbortException.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataSet: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsqItem object filled with the data retrieved using the given Sql Statement and paramters.
    ''' </summary>
    ''' <param name="scConnection">Sql Connection to use.</param>
    ''' <param name="lngItemID">Required WHERE parameter in the Sql Statement.</param>
    ''' <returns>A clsDsqItem filled with one or more clsDsqItem.clsDrqItem objects.</returns>
    ''' <remarks>A clsDsqItem.clsDrqItem object may contain one or more specific domain object(s).</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngItemID As Long) As clsDsqItem

        ' Loads the rows whose ItemID equals lngItemID. No match still returns a clsDsqItem, never
        ' Nothing, so callers must check the row count.
        Try
            ' Create the SQL statement using the given parameters
            Dim strSQL As String = "SELECT [ItemID]," & _
                                           " [ItemCode]," & _
                                           " [ItemDescription]," & _
                                           " [ItemPrice]," & _
                                           " [ItemNote]," & _
                                           " [ItemIsActive]," & _
                                           " [CompanyID]," & _
                                           " [WarrantyID]," & _
                                           " [LeadTimeID]," & _
                                           " [ItemIsTaxable]," & _
                                           " [ItemTypeID]," & _
                                           " [ItemImage]," & _
                                           " [ItemBrochureLink]" & _
                                           " FROM [qItem]" & _
                                           " WHERE [ItemID] = @ItemID"

            ' Create a SqlCommand and SqlDataAdapter to return a filled clsDsqItem
            Using cmdLoad As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, so the value is sent as bigint.
                cmdLoad.Parameters.AddWithValue("@ItemID", lngItemID)
                Using daLoad As New SqlClient.SqlDataAdapter(cmdLoad)

                    Dim dsqNew As New clsDsqItem
                    daLoad.Fill(dsqNew, "qItem")
                    Return dsqNew

                End Using
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw ' Rethrow ThreadAbortException.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataSet: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsqItem object filled with the data retrieved using the given Sql Statement and paramters.
    ''' </summary>
    ''' <param name="strOrderBy">A comma-separated list of database columns to sort on.</param>
    ''' <param name="scConnection">Sql Connection to use.</param>
    ''' <param name="lngItemID">Required WHERE parameter in the Sql Statement.</param>
    ''' <returns>A clsDsqItem filled with one or more clsDsqItem.clsDrqItem objects.</returns>
    ''' <remarks>A clsDsqItem.clsDrqItem object may contain one or more specific domain object(s).</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngItemID As Long) As clsDsqItem

        ' Same lookup by ItemID as GetDataSet, with strOrderBy appended after the WHERE clause.
        Try
            ' The clause is checked before the SQL string exists, so a rejected clause never
            ' reaches a command. Nothing or a blank string passes here, and ORDER BY is then left
            ' out.
            If strOrderBy IsNot Nothing AndAlso Not SQLHelper.IsColumnList(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' Create the SQL statement using the given parameters
            Dim strSQL As String = "SELECT [ItemID]," & _
                                           " [ItemCode]," & _
                                           " [ItemDescription]," & _
                                           " [ItemPrice]," & _
                                           " [ItemNote]," & _
                                           " [ItemIsActive]," & _
                                           " [CompanyID]," & _
                                           " [WarrantyID]," & _
                                           " [LeadTimeID]," & _
                                           " [ItemIsTaxable]," & _
                                           " [ItemTypeID]," & _
                                           " [ItemImage]," & _
                                           " [ItemBrochureLink]" & _
                                           " FROM [qItem]" & _
                                           " WHERE [ItemID] = @ItemID" & _
                                           If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create a SqlCommand and SqlDataAdapter to return a filled clsDsqItem
            Using cmdLoad As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                cmdLoad.Parameters.AddWithValue("@ItemID", lngItemID)
                Using daLoad As New SqlClient.SqlDataAdapter(cmdLoad)

                    Dim dsqNew As New clsDsqItem
                    daLoad.Fill(dsqNew, "qItem")
                    Return dsqNew

                End Using
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw ' Rethrow ThreadAbortException.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataSet: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsqItem object filled with the data retrieved using the given Sql Statement and paramters.
    ''' </summary>
    ''' <param name="scConnection">Sql Connection to use.</param>
    ''' <param name="lngItemID">Required WHERE parameter in the Sql Statement.</param>
    ''' <returns>A clsDsqItem filled with one or more clsDsqItem.clsDrqItem objects.</returns>
    ''' <remarks>A clsDsqItem.clsDrqItem object may contain one or more specific domain object(s).</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngItemID As Long) As clsDsqItem

        ' Same query and result as GetDataSet by ID; only the method name in the error message
        ' differs.
        Try
            ' Create the SQL statement using the given parameters
            Dim strSQL As String = "SELECT [ItemID]," & _
                                           " [ItemCode]," & _
                                           " [ItemDescription]," & _
                                           " [ItemPrice]," & _
                                           " [ItemNote]," & _
                                           " [ItemIsActive]," & _
                                           " [CompanyID]," & _
                                           " [WarrantyID]," & _
                                           " [LeadTimeID]," & _
                                           " [ItemIsTaxable]," & _
                                           " [ItemTypeID]," & _
                                           " [ItemImage]," & _
                                           " [ItemBrochureLink]" & _
                                           " FROM [qItem]" & _
                                           " WHERE [ItemID] = @ItemID"

            ' Create a SqlCommand and SqlDataAdapter to return a filled clsDsqItem
            Using cmdLoad As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                cmdLoad.Parameters.AddWithValue("@ItemID", lngItemID)
                Using daLoad As New SqlClient.SqlDataAdapter(cmdLoad)

                    Dim dsqNew As New clsDsqItem
                    daLoad.Fill(dsqNew, "qItem")
                    Return dsqNew

                End Using
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw ' Rethrow ThreadAbortException.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetRecord: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsqItem object filled with the data retrieved using the given Sql Statement and paramters.
    ''' </summary>
    ''' <param name="scConnection">Sql Connection to use.</param>
    ''' <param name="aspParams">List of SqlParameters corresponding to the WHERE clauses in the Sql Statement.</param>
    ''' <returns>A clsDsqItem filled with one or more clsDsqItem.clsDrqItem objects.</returns>
    ''' <remarks>
    ''' A clsDsqItem.clsDrqItem object may contain one or more specific domain object(s).
    ''' The left-side operand must be the name of the database column; the right-side operand is the name of the parameter.
    ''' When multple parameters are given, the logical operator between each comparsion is "AND".
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqItem

        ' Same SQL as GetDataSet with parameters, and every matching row is returned. Errors are
        ' labelled GetRecord.
        Try

            Dim strSQL As String
            Dim spWhere As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Create the SQL statement using the given parameters
            strSQL = "SELECT [ItemID]," & _
                           " [ItemCode]," & _
                           " [ItemDescription]," & _
                           " [ItemPrice]," & _
                           " [ItemNote]," & _
                           " [ItemIsActive]," & _
                           " [CompanyID]," & _
                           " [WarrantyID]," & _
                           " [LeadTimeID]," & _
                           " [ItemIsTaxable]," & _
                           " [ItemTypeID]," & _
                           " [ItemImage]," & _
                           " [ItemBrochureLink]" & _
                           " FROM [qItem]"

            For Each spWhere In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {"@"c}) & "] = " & spWhere.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create a SqlCommand and SqlDataAdapter to return a filled clsDsqItem
            Using cmdLoad As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                cmdLoad.Parameters.AddRange(aspParams)
                Using daLoad As New SqlClient.SqlDataAdapter(cmdLoad)

                    Dim dsqNew As New clsDsqItem
                    daLoad.Fill(dsqNew, "qItem")
                    Return dsqNew

                End Using
            End Using

        Catch exAbort As Threading.ThreadAbortException
            Throw ' Rethrow ThreadAbortException.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetRecord: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsqItem object filled with the data retrieved using the given Sql Statement and paramters.
    ''' </summary>
    ''' <param name="scConnection">Sql Connection to use.</param>
    ''' <param name="aspParams">List of SqlParameters corresponding to the WHERE clauses in the Sql Statement.</param>
    ''' <returns>A clsDsqItem filled with one or more clsDsqItem.clsDrqItem objects.</returns>
    ''' <remarks>
    ''' A clsDsqItem.clsDrqItem object may contain one or more specific domain object(s).
    ''' The left-side operand must be the name of the database column; the right-side operand is the name of the parameter.
    ''' When multple parameters are given, the logical operator between each comparsion is "AND".
    ''' The comparison operator of each parameter is determined based on of the type of data
    ''' contained by the SqlParameter: strings compare using "LIKE" while all other data types
    ''' compare using "=".
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqItem

        ' Same as GetDataSetLike, with errors labelled GetRecord.
        Try

            Dim strSQL As String
            Dim spWhere As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Create the SQL statement using the given parameters
            strSQL = "SELECT [ItemID]," & _
                           " [ItemCode]," & _
                           " [ItemDescription]," & _
                           " [ItemPrice]," & _
                           " [ItemNote]," & _
                           " [ItemIsActive]," & _
                           " [CompanyID]," & _
                           " [WarrantyID]," & _
                           " [LeadTimeID]," & _
                           " [ItemIsTaxable]," & _
                           " [ItemTypeID]," & _
                           " [ItemImage]," & _
                           " [ItemBrochureLink]" & _
                           " FROM [qItem]"

            For Each spWhere In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                If TypeOf spWhere.Value Is String Then
                    lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spWhere.ParameterName)
                Else
                    lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {"@"c}) & "] = " & spWhere.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create a SqlCommand and SqlDataAdapter to return a filled clsDsqItem
            Using cmdLoad As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                cmdLoad.Parameters.AddRange(aspParams)
                Using daLoad As New SqlClient.SqlDataAdapter(cmdLoad)

                    Dim dsqNew As New clsDsqItem
                    daLoad.Fill(dsqNew, "qItem")
                    Return dsqNew

                End Using
            End Using

        Catch exAbort As Threading.ThreadAbortException
            Throw ' Rethrow ThreadAbortException.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetRecord: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsqItem object filled with the data retrieved using the given Sql Statement and
    ''' provides a parameter for each parameter found in the WHERE clause of the Sql Statement.
    ''' </summary>
    ''' <param name="scConnection">Sql Connection to use.</param>
    ''' <param name="stTransaction">Sql Transaction to use.</param>
    ''' <returns>A clsDsqItem filled with one or more clsDsqItem.clsDrqItem objects.</returns>
    ''' <remarks>A clsDsqItem.clsDrqItem object may contain one or more specific domain object(s).</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbqItem.clsDrqItem

        ' Stays Nothing when the query returns no rows, so the caller must test for Nothing.
        Dim drqFill As clsDrqItem = Nothing

        ' There is no WHERE and no ORDER BY: the whole table is read, only its first row is kept,
        ' and which row comes first is up to the server. If the connection has a pending local
        ' transaction, SqlClient requires the command to use that same transaction.
        Try
            ' Create the SQL statement using the given parameters
            Dim strSQL As String = "SELECT [ItemID]," & _
                                           " [ItemCode]," & _
                                           " [ItemDescription]," & _
                                           " [ItemPrice]," & _
                                           " [ItemNote]," & _
                                           " [ItemIsActive]," & _
                                           " [CompanyID]," & _
                                           " [WarrantyID]," & _
                                           " [LeadTimeID]," & _
                                           " [ItemIsTaxable]," & _
                                           " [ItemTypeID]," & _
                                           " [ItemImage]," & _
                                           " [ItemBrochureLink]" & _
                                           " FROM [qItem]"

            ' Create a SqlCommand and SqlDataAdapter to return a filled clsDsqItem
            Using cmdLoad As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdLoad.CommandTimeout = 30
                Using daLoad As New SqlClient.SqlDataAdapter(cmdLoad)

                    Using dtqFill As New clsDtqItem
                        ' The whole result is read into memory even though only one row is used.
                        daLoad.Fill(dtqFill)
                        If dtqFill.Rows.Count > 0 Then ' Return the first data row
                            ' Rows(0) is typed as DataRow. The narrowing conversion succeeds only
                            ' if clsDtqItem creates its rows as clsDrqItem; otherwise the
                            ' InvalidCastException is wrapped below. The row is still reachable
                            ' after dtqFill leaves its Using block.
                            drqFill = dtqFill.Rows(0)
                        End If

                    End Using
                End Using
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw ' Rethrow ThreadAbortException.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataRow: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

        Return drqFill

    End Function

    ''' <summary>
    ''' Returns a clsDsqItem object filled with the data retrieved using the given Sql Statement and paramters.
    ''' </summary>
    ''' <param name="scConnection">Sql Connection to use.</param>
    ''' <param name="stTransaction">Sql Transaction to use.</param>
    ''' <param name="aspParams">List of SqlParameters corresponding to the WHERE clauses in the Sql Statement.</param>
    ''' <returns>A clsDsqItem filled with one or more clsDsqItem.clsDrqItem objects.</returns>
    ''' <remarks>
    ''' A clsDsqItem.clsDrqItem object may contain one or more specific domain object(s).
    ''' The left-side operand must be the name of the database column; the right-side operand is the name of the parameter.
    ''' When multple parameters are given, the logical operator between each comparsion is "AND".
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbqItem.clsDrqItem

        ' Returns the first row matching every parameter with "=", or Nothing when none match.
        ' With several matches, which one is returned is undefined because there is no ORDER BY.
        Dim drqFill As clsDrqItem = Nothing

        Try

            Dim strSQL As String
            Dim spWhere As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Create the SQL statement using the given parameters
            strSQL = "SELECT [ItemID]," & _
                           " [ItemCode]," & _
                           " [ItemDescription]," & _
                           " [ItemPrice]," & _
                           " [ItemNote]," & _
                           " [ItemIsActive]," & _
                           " [CompanyID]," & _
                           " [WarrantyID]," & _
                           " [LeadTimeID]," & _
                           " [ItemIsTaxable]," & _
                           " [ItemTypeID]," & _
                           " [ItemImage]," & _
                           " [ItemBrochureLink]" & _
                           " FROM [qItem]"

            For Each spWhere In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {"@"c}) & "] = " & spWhere.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create a SqlCommand and SqlDataAdapter to return a filled clsDsqItem
            Using cmdLoad As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdLoad.CommandTimeout = 30
                ' The parameters attach to this command as in GetDataSet, and the command must use
                ' the connection's pending transaction if there is one.
                cmdLoad.Parameters.AddRange(aspParams)
                Using daLoad As New SqlClient.SqlDataAdapter(cmdLoad)

                    Using dtqFill As New clsDtqItem
                        daLoad.Fill(dtqFill)
                        If dtqFill.Rows.Count > 0 Then ' Return the first data row
                            drqFill = dtqFill.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exAbort As Threading.ThreadAbortException
            Throw ' Rethrow ThreadAbortException.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataRow: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

        Return drqFill

    End Function

    ''' <summary>
    ''' Returns a clsDsqItem object filled with the data retrieved using the given Sql Statement and paramters.
    ''' </summary>
    ''' <param name="scConnection">Sql Connection to use.</param>
    ''' <param name="stTransaction">Sql Transaction to use.</param>
    ''' <param name="aspParams">List of SqlParameters corresponding to the WHERE clauses in the Sql Statement.</param>
    ''' <returns>A clsDsqItem filled with one or more clsDsqItem.clsDrqItem objects.</returns>
    ''' <remarks>
    ''' A clsDsqItem.clsDrqItem object may contain one or more specific domain object(s).
    ''' The left-side operand must be the name of the database column; the right-side operand is the name of the parameter.
    ''' When multple parameters are given, the logical operator between each comparsion is "AND".
    ''' The comparison operator of each parameter is determined based on of the type of data
    ''' contained by the SqlParameter: strings compare using "LIKE" while all other data types
    ''' compare using "=".
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbqItem.clsDrqItem

        ' Same as GetDataRow with parameters, except that string values use LIKE. A pattern can
        ' match many rows, and only the first is returned.
        Dim drqFill As clsDrqItem = Nothing

        Try

            Dim strSQL As String
            Dim spWhere As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Create the SQL statement using the given parameters
            strSQL = "SELECT [ItemID]," & _
                           " [ItemCode]," & _
                           " [ItemDescription]," & _
                           " [ItemPrice]," & _
                           " [ItemNote]," & _
                           " [ItemIsActive]," & _
                           " [CompanyID]," & _
                           " [WarrantyID]," & _
                           " [LeadTimeID]," & _
                           " [ItemIsTaxable]," & _
                           " [ItemTypeID]," & _
                           " [ItemImage]," & _
                           " [ItemBrochureLink]" & _
                           " FROM [qItem]"

            For Each spWhere In aspParams
                If Not spWhere.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spWhere.ParameterName)
                ' Same String test as GetDataSetLike: wildcards come from the caller, and DBNull
                ' falls back to "=".
                If TypeOf spWhere.Value Is String Then
                    lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spWhere.ParameterName)
                Else
                    lstWhere.Add("[" & spWhere.ParameterName.Trim(New Char() {"@"c}) & "] = " & spWhere.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create a SqlCommand and SqlDataAdapter to return a filled clsDsqItem
            Using cmdLoad As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdLoad.CommandTimeout = 30
                cmdLoad.Parameters.AddRange(aspParams)
                Using daLoad As New SqlClient.SqlDataAdapter(cmdLoad)

                    Using dtqFill As New clsDtqItem
                        daLoad.Fill(dtqFill)
                        If dtqFill.Rows.Count > 0 Then ' Return the first data row
                            drqFill = dtqFill.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exAbort As Threading.ThreadAbortException
            Throw ' Rethrow ThreadAbortException.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataRow: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

        Return drqFill

    End Function

    ''' <summary>
    ''' Returns a clsDsqItem object filled with the data retrieved using the given Sql Statement and paramters.
    ''' </summary>
    ''' <param name="scConnection">Sql Connection to use.</param>
    ''' <param name="stTransaction">Sql Transaction to use.</param>
    ''' <param name="lngItemID">Required WHERE parameter in the Sql Statement.</param>
    ''' <returns>A clsDsqItem filled with one or more clsDsqItem.clsDrqItem objects.</returns>
    ''' <remarks>A clsDsqItem.clsDrqItem object may contain one or more specific domain object(s).</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngItemID As Long) As clsDbqItem.clsDrqItem

        ' Because the command runs inside stTransaction, rows written but not yet committed in
        ' that same transaction are visible here. Returns Nothing when no row has this ID.
        Dim drqFill As clsDrqItem = Nothing

        Try
            ' Create the SQL statement using the given parameters
            Dim strSQL As String = "SELECT [ItemID]," & _
                                           " [ItemCode]," & _
                                           " [ItemDescription]," & _
                                           " [ItemPrice]," & _
                                           " [ItemNote]," & _
                                           " [ItemIsActive]," & _
                                           " [CompanyID]," & _
                                           " [WarrantyID]," & _
                                           " [LeadTimeID]," & _
                                           " [ItemIsTaxable]," & _
                                           " [ItemTypeID]," & _
                                           " [ItemImage]," & _
                                           " [ItemBrochureLink]" & _
                                           " FROM [qItem]" & _
                                           " WHERE [ItemID] = @ItemID"

            ' Create a SqlCommand and SqlDataAdapter to return a filled clsDsqItem
            Using cmdLoad As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdLoad.CommandTimeout = 30
                cmdLoad.Parameters.AddWithValue("@ItemID", lngItemID)
                Using daLoad As New SqlClient.SqlDataAdapter(cmdLoad)

                    Using dtqFill As New clsDtqItem
                        daLoad.Fill(dtqFill)
                        If dtqFill.Rows.Count > 0 Then ' Return the first data row
                            drqFill = dtqFill.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch exAbort As Threading.ThreadAbortException
            Throw ' Rethrow ThreadAbortException.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataRow: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

        Return drqFill

    End Function

    ''' <summary>
    ''' Returns a clsDtqItem object filled with data from the table.
    ''' </summary>
    ''' <param name="scConnection">Sql Connection to use.</param>
    ''' <param name="stTransaction">Sql Transaction to use.</param>
    ''' <returns>A clsDtqItem populated with clsDtqItem.clsDrqItem objects representing the details of the data.</returns>
    ''' <remarks>A clsDtqItem.clsDrqItem object may contain one or more specific domain object(s).</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbqItem.clsDtqItem

        ' Reads the entire qItem table, unfiltered and unsorted, into a new clsDtqItem. The table
        ' is not disposed here; the caller owns it.
        Try

            ' Create the SQL statement using the given parameters
            Dim strSQL As String = "SELECT [ItemID]," & _
                                           " [ItemCode]," & _
                                           " [ItemDescription]," & _
                                           " [ItemPrice]," & _
                                           " [ItemNote]," & _
                                           " [ItemIsActive]," & _
                                           " [CompanyID]," & _
                                           " [WarrantyID]," & _
                                           " [LeadTimeID]," & _
                                           " [ItemIsTaxable]," & _
                                           " [ItemTypeID]," & _
                                           " [ItemImage]," & _
                                           " [ItemBrochureLink]" & _
                                           " FROM [qItem]"

            ' Create a SqlCommand and SqlDataAdapter to return a filled clsDsqItem
            Using cmdLoad As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdLoad.CommandTimeout = 30
                Using daLoad As New SqlClient.SqlDataAdapter(cmdLoad)

                    Dim dtqNew As New clsDtqItem
                    ' Fill with a table argument ignores table names, so unlike the data set
                    ' methods no "qItem" mapping is needed.
                    daLoad.Fill(dtqNew)
                    Return dtqNew

                End Using
            End Using

        Catch exAbort As Threading.ThreadAbortException
            Throw ' Rethrow ThreadAbortException.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDtqItem object filled with data from the table.
    ''' </summary>
    ''' <param name="strOrderBy">A comma-separated list of database columns to sort on.</param>
    ''' <param name="scConnection">Sql Connection to use.</param>
    ''' <param name="stTransaction">Sql Transaction to use.</param>
    ''' <returns>A clsDtqItem populated with clsDtqItem.clsDrqItem objects representing the details of the data.</returns>
    ''' <remarks>A clsDtqItem.clsDrqItem object may contain one or more specific domain object(s).</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbqItem.clsDtqItem

        ' Same as GetDataTable, with the rows sorted by strOrderBy.
        Try

            ' Same whitelist as the other Sort methods. It runs before the SQL is built, and for
            ' Nothing or a blank string ORDER BY is left out.
            If strOrderBy IsNot Nothing AndAlso Not SQLHelper.IsColumnList(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' Create the SQL statement using the given parameters
            Dim strSQL As String = "SELECT [ItemID]," & _
                                           " [ItemCode]," & _
                                           " [ItemDescription]," & _
                                           " [ItemPrice]," & _
                                           " [ItemNote]," & _
                                           " [ItemIsActive]," & _
                                           " [CompanyID]," & _
                                           " [WarrantyID]," & _
                                           " [LeadTimeID]," & _
                                           " [ItemIsTaxable]," & _
                                           " [ItemTypeID]," & _
                                           " [ItemImage]," & _
                                           " [ItemBrochureLink]" & _
                                           " FROM [qItem]" & _
                                           If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create a SqlCommand and SqlDataAdapter to return a filled clsDsqItem
            Using cmdLoad As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdLoad.CommandTimeout = 30
                Using daLoad As New SqlClient.SqlDataAdapter(cmdLoad)

                    Dim dtqNew As New clsDtqItem
                    daLoad.Fill(dtqNew)
                    Return dtqNew

                End Using
            End Using

        Catch exAbort As Threading.ThreadAbortException
            Throw ' Rethrow ThreadAbortException.
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#End Region

End Class

#End Region
