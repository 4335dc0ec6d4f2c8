Option Explicit On
Option Infer Off
Option Strict On

Imports System.Text.RegularExpressions

''' <summary>
''' Data access methods for table [xAddresses].
''' </summary>
Partial Friend NotInheritable Class clsDbxAddresses
#Region " Get Data "

    ''' <summary>
    ''' Gets one row from the [xAddresses] table based on search parameters.
    ''' </summary>
    ''' <param name="aspParams">SqlParameter array to add to command object.  Each SqlParameter object should include a parameter name, type and value.  Parameter names must include the '@' prefix.</param>
    ''' <returns>An instance of clsDrxAddresses, or Nothing if not found.</returns>
    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxAddresses
        ' Starts as Nothing so that a query matching no rows returns Nothing instead of throwing.
        ' Any failure below leaves through the catch and never returns a value.
        GetDataRow = Nothing

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alstTemp As New List(Of String)

            strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

            ' Each parameter name is also used as the column name: "@SuburbID" becomes "[SuburbID]
            ' = @SuburbID". Trim removes every leading and trailing '@', so the rest of the name
            ' must be a column of [xAddresses]. With no parameters, no WHERE clause is added and
            ' every row is read.
            For Each spParam In aspParams
                ' Validate parameter prefix.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    ' This is thrown inside the Try, so the catch below wraps it again and adds
                    ' the method prefix to its message.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Build up WHERE clause.
                alstTemp.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Append WHERE clause.
            If alstTemp.Count > 0 Then
                ' With @SuburbID and @StateID this appends " WHERE [SuburbID] = @SuburbID AND
                ' [StateID] = @StateID", and a row must meet every condition.
                strSql &= " WHERE " & Join(alstTemp.ToArray, " AND ")
            End If

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    ' The timeout is in seconds. A query that runs longer fails with a
                    ' SqlException, which reaches the caller wrapped in an ApplicationException.
                    cm.CommandTimeout = 30

                    ' These are the same parameter objects whose names were written into the WHERE
                    ' text, so the names in the SQL and the names in the collection always match.
                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlClient.SqlDataAdapter(cm)
                        Using dt As New clsDtxAddresses
                            da.Fill(dt)

                            ' Only the first row is returned. Without an ORDER BY, which row comes
                            ' first is not fixed when several rows match. The cast holds only
                            ' while clsDtxAddresses creates rows of type clsDrxAddresses.
                            If dt.Rows.Count > 0 Then GetDataRow = CType(dt.Rows(0), clsDrxAddresses)
                        End Using
                    End Using
                End Using

                ' This closes the connection on the normal path. If an exception is thrown, the
                ' Using block still disposes the connection.
                cn.Close()
            End Using
        Catch tex As Threading.ThreadAbortException
            ' The exception is rethrown unchanged so that an aborted thread is not reported as a
            ' data error inside an ApplicationException.
            Throw

        Catch ex As Exception
            ' The original exception is kept as InnerException. Apart from thread aborts, callers
            ' only ever see an ApplicationException.
            Throw New ApplicationException("clsDbxAddresses.GetDataRow: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets one row from the [xAddresses] table based on search parameters.
    ''' </summary>
    ''' <param name="aspParams">SqlParameter array to add to command object.  Each SqlParameter object should include a parameter name, type and value.  Parameter names must include the '@' prefix.</param>
    ''' <returns>An instance of clsDrxAddresses, or Nothing if not found.</returns>
    ''' <remarks>String-type parameter values use a LIKE comparison.</remarks>
    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxAddresses
        ' Starts as Nothing so that a search matching no rows returns Nothing.
        GetDataRowLike = Nothing

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alstTemp As New List(Of String)

            strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

            For Each spParam In aspParams
                ' Validate parameter prefix.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Build up WHERE clause.
                If TypeOf spParam.Value Is String Then
                    alstTemp.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alstTemp.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Append WHERE clause.
            If alstTemp.Count > 0 Then
                strSql &= " WHERE " & Join(alstTemp.ToArray, " AND ")
            End If

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30

                    ' The parameter names match the WHERE text built above, whether a condition
                    ' uses LIKE or "=".
                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlClient.SqlDataAdapter(cm)
                        Using dt As New clsDtxAddresses
                            da.Fill(dt)

                            ' A pattern can match many rows, and only the first one the server
                            ' returns is kept.
                            If dt.Rows.Count > 0 Then GetDataRowLike = CType(dt.Rows(0), clsDrxAddresses)
                        End Using
                    End Using
                End Using

                cn.Close()
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataRow: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets one row from the [xAddresses] table based on its primary key.
    ''' </summary>
    ''' <param name="lngAddressID">Primary key value to use.</param>
    ''' <returns>An instance of clsDrxAddresses, or Nothing if not found.</returns>
    Friend Shared Function GetDataRow(ByVal lngAddressID As Long) As clsDrxAddresses
        ' Starts as Nothing so that an unknown key returns Nothing.
        GetDataRow = Nothing

        Try
            Dim strSql As String

            strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses] WHERE [AddressID] = @AddressID"

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30

                    ' AddWithValue infers BigInt from the Long argument.
                    cm.Parameters.AddWithValue("@AddressID", lngAddressID)

                    Using da As New SqlClient.SqlDataAdapter(cm)
                        Using dt As New clsDtxAddresses
                            da.Fill(dt)

                            ' A key lookup yields zero or one row, so reading the first row is
                            ' enough.
                            If dt.Rows.Count > 0 Then GetDataRow = CType(dt.Rows(0), clsDrxAddresses)
                        End Using
                    End Using
                End Using

                cn.Close()
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataRow: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets rows from the [xAddresses] table.
    ''' </summary>
    ''' <returns>A DataTable containing the results.</returns>
    Friend Shared Function GetDataTable() As clsDtxAddresses
        Try
            Dim strSql As String

            strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30

                    Using da As New SqlClient.SqlDataAdapter(cm)
                        ' The table is created only after the connection is open. If Fill throws,
                        ' the catch rethrows and no partly filled table is returned.
                        GetDataTable = New clsDtxAddresses

                        da.Fill(GetDataTable)
                    End Using
                End Using

                cn.Close()
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets rows from the [xAddresses] table.
    ''' </summary>
    ''' <param name="strOrderBy">Value to be used in an SQL ORDER BY clause.</param>
    ''' <returns>A DataTable containing the results.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtxAddresses
        Try
            Dim strSql As String

            ' The value is checked before the SQL text is built and before any connection opens,
            ' so a rejected value never reaches the server.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY value: " & strOrderBy)
            End If

            ' strOrderBy is joined into the SQL text instead of being passed as a parameter,
            ' because ORDER BY column names cannot be parameters. The check above is the only
            ' limit on what it may contain.
            strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses] ORDER BY " & strOrderBy

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30

                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataTableSort = New clsDtxAddresses

                        da.Fill(GetDataTableSort)
                    End Using
                End Using

                cn.Close()
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets rows from the [xAddresses] table.
    ''' </summary>
    ''' <param name="aspParams">SqlParameter array to add to command object.  Each SqlParameter object should include a parameter name, type and value.  Parameter names must include the '@' prefix.</param>
    ''' <returns>A DataTable containing the results.</returns>
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxAddresses
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alstTemp As New List(Of String)

            strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

            ' This builds the same equality filter as GetDataRow, but every matching row is kept
            ' instead of only the first.
            For Each spParam In aspParams
                ' Validate parameter prefix.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Build up WHERE clause.
                alstTemp.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Append WHERE clause.
            If alstTemp.Count > 0 Then
                strSql &= " WHERE " & Join(alstTemp.ToArray, " AND ")
            End If

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30

                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlClient.SqlDataAdapter(cm)
                        ' An empty table, not Nothing, is returned when nothing matches.
                        GetDataTable = New clsDtxAddresses

                        da.Fill(GetDataTable)
                    End Using
                End Using

                cn.Close()
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets rows from the [xAddresses] table.
    ''' </summary>
    ''' <param name="strOrderBy">Value to be used in an SQL ORDER BY clause.</param>
    ''' <param name="aspParams">SqlParameter array to add to command object.  Each SqlParameter object should include a parameter name, type and value.  Parameter names must include the '@' prefix.</param>
    ''' <returns>A DataTable containing the results.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxAddresses
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alstTemp As New List(Of String)

            strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

            ' Parameter names must be checked before the sort value is checked, so a bad name is
            ' reported first.
            For Each spParam In aspParams
                ' Validate parameter prefix.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Build up WHERE clause.
                alstTemp.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Append WHERE clause.
            If alstTemp.Count > 0 Then
                strSql &= " WHERE " & Join(alstTemp.ToArray, " AND ")
            End If

            ' This check runs after the WHERE loop but still before connecting, so neither kind of
            ' bad input opens a connection.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY value: " & strOrderBy)
            End If

            ' With @StateID and "[SuburbID] DESC", the statement ends in " WHERE [StateID] =
            ' @StateID ORDER BY [SuburbID] DESC". ORDER BY must come after WHERE, so this append
            ' must stay after the WHERE append.
            strSql &= " ORDER BY " & strOrderBy

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30

                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataTableSort = New clsDtxAddresses

                        da.Fill(GetDataTableSort)
                    End Using
                End Using

                cn.Close()
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets rows from the [xAddresses] table.
    ''' </summary>
    ''' <param name="aspParams">SqlParameter array to add to command object.  Each SqlParameter object should include a parameter name, type and value.  Parameter names must include the '@' prefix.</param>
    ''' <returns>A DataTable containing the results.</returns>
    ''' <remarks>String-type parameter values use a LIKE comparison.</remarks>
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxAddresses
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alstTemp As New List(Of String)

            strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

            For Each spParam In aspParams
                ' Validate parameter prefix.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Build up WHERE clause.
                If TypeOf spParam.Value Is String Then
                    alstTemp.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alstTemp.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Append WHERE clause.
            If alstTemp.Count > 0 Then
                strSql &= " WHERE " & Join(alstTemp.ToArray, " AND ")
            End If

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30

                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlClient.SqlDataAdapter(cm)
                        ' An empty table is returned when no pattern matches.
                        GetDataTableLike = New clsDtxAddresses

                        da.Fill(GetDataTableLike)
                    End Using
                End Using

                cn.Close()
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets rows from the [xAddresses] table.
    ''' </summary>
    ''' <param name="strOrderBy">Value to be used in an SQL ORDER BY clause.</param>
    ''' <param name="aspParams">SqlParameter array to add to command object.  Each SqlParameter object should include a parameter name, type and value.  Parameter names must include the '@' prefix.</param>
    ''' <returns>A DataTable containing the results.</returns>
    ''' <remarks>String-type parameter values use a LIKE comparison.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxAddresses
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alstTemp As New List(Of String)

            strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

            For Each spParam In aspParams
                ' Validate parameter prefix.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Build up WHERE clause.
                If TypeOf spParam.Value Is String Then
                    alstTemp.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alstTemp.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Append WHERE clause.
            If alstTemp.Count > 0 Then
                strSql &= " WHERE " & Join(alstTemp.ToArray, " AND ")
            End If

            ' Both the LIKE and "=" conditions are already in strSql, so the sort clause is
            ' appended last.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY value: " & strOrderBy)
            End If

            strSql &= " ORDER BY " & strOrderBy

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30

                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataTableLikeSort = New clsDtxAddresses

                        da.Fill(GetDataTableLikeSort)
                    End Using
                End Using

                cn.Close()
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets rows from the [xAddresses] table.
    ''' </summary>
    ''' <param name="lngAddressID">Value for the [AddressID] parameter.</param>
    ''' <returns>A DataTable containing the results.</returns>
    Friend Shared Function GetDataTable(ByVal lngAddressID As Long) As clsDtxAddresses
        Try
            Dim strSql As String

            ' Unlike GetDataRow(Long), this returns a table, which holds zero rows when the key is
            ' unknown.
            strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses] WHERE [AddressID] = @AddressID"

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30

                    cm.Parameters.AddWithValue("@AddressID", lngAddressID)

                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataTable = New clsDtxAddresses

                        da.Fill(GetDataTable)
                    End Using
                End Using

                cn.Close()
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets rows from the [xAddresses] table.
    ''' </summary>
    ''' <param name="strOrderBy">Value to be used in an SQL ORDER BY clause.</param>
    ''' <param name="lngAddressID">Value for the [AddressID] parameter.</param>
    ''' <returns>A DataTable containing the results.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngAddressID As Long) As clsDtxAddresses
        Try
            Dim strSql As String

            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY value: " & strOrderBy)
            End If

            ' The WHERE clause filters on one key, so the sort only matters if more than one row
            ' shares that AddressID.
            strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses] WHERE [AddressID] = @AddressID ORDER BY " & strOrderBy

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30

                    ' BigInt is inferred from the Long, as in the other key lookups.
                    cm.Parameters.AddWithValue("@AddressID", lngAddressID)

                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataTableSort = New clsDtxAddresses

                        da.Fill(GetDataTableSort)
                    End Using
                End Using

                cn.Close()
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets rows from the [xAddresses] table.
    ''' </summary>
    ''' <returns>A DataSet containing the results.</returns>
    Friend Shared Function GetDataSet() As clsDsxAddresses
        Try
            Dim strSql As String

            strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30

                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataSet = New clsDsxAddresses

                        ' Fill writes into the table named "xAddresses" in the data set. If the
                        ' data set has no table of that name, the adapter creates one, and callers
                        ' reading by that name still find the rows.
                        da.Fill(GetDataSet, "xAddresses")
                    End Using
                End Using

                cn.Close()
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets rows from the [xAddresses] table.
    ''' </summary>
    ''' <param name="strOrderBy">Value to be used in an SQL ORDER BY clause.</param>
    ''' <returns>A DataSet containing the results.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsxAddresses
        Try
            Dim strSql As String

            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY value: " & strOrderBy)
            End If

            ' The value is concatenated without a WHERE clause and was checked above, before any
            ' connection opens.
            strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses] ORDER BY " & strOrderBy

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30

                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataSetSort = New clsDsxAddresses

                        ' The table name passed to Fill must stay "xAddresses" to match the other
                        ' data set methods.
                        da.Fill(GetDataSetSort, "xAddresses")
                    End Using
                End Using

                cn.Close()
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets rows from the [xAddresses] table based on search parameters.
    ''' </summary>
    ''' <param name="aspParams">SqlParameter array to add to command object.  Each SqlParameter object should include a parameter name, type and value.  Parameter names must include the '@' prefix.</param>
    ''' <returns>A DataSet containing the results.</returns>
    Friend Shared Function GetDataSet(ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxAddresses
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alstTemp As New List(Of String)

            strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

            For Each spParam In aspParams
                ' Validate parameter prefix.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Build up WHERE clause.
                alstTemp.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Append WHERE clause.
            If alstTemp.Count > 0 Then
                strSql &= " WHERE " & Join(alstTemp.ToArray, " AND ")
            End If

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30

                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataSet = New clsDsxAddresses

                        ' The filter matches GetDataTable with parameters, but the rows land in
                        ' the data set's "xAddresses" table.
                        da.Fill(GetDataSet, "xAddresses")
                    End Using
                End Using

                cn.Close()
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets rows from the [xAddresses] table based on search parameters.
    ''' </summary>
    ''' <param name="strOrderBy">Value to be used in an SQL ORDER BY clause.</param>
    ''' <param name="aspParams">SqlParameter array to add to command object.  Each SqlParameter object should include a parameter name, type and value.  Parameter names must include the '@' prefix.</param>
    ''' <returns>A DataSet containing the results.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxAddresses
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alstTemp As New List(Of String)

            strSql = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], [PostcodeID], [CountryID], [CompanyID] FROM [xAddresses]"

            For Each spParam In aspParams
                ' Validate parameter prefix.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Build up WHERE clause.
                alstTemp.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Append WHERE clause.
            If alstTemp.Count > 0 Then
                strSql &= " WHERE " & Join(alstTemp.ToArray, " AND ")
            End If

            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY value: " & strOrderBy)
            End If

            ' ORDER BY follows the WHERE clause, and the value has already passed IsSafeOrderBy.
            strSql &= " ORDER BY " & strOrderBy

            Using cn As New SqlClient.SqlConnection(g_strConnectionString)
                cn.Open()

                Using cm As New SqlClient.SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30

                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlClient.SqlDataAdapter(cm)
                        GetDataSetSort = New clsDsxAddresses

                        da.Fill(GetDataSetSort, "xAddresses")
                    End Using
                End Using

                cn.Close()
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Checks that an ORDER BY value holds only column names, each with an optional sort direction.
    ''' </summary>
    ''' <param name="strOrderBy">Value to be used in an SQL ORDER BY clause.</param>
    ''' <returns>True if the value is safe to append to an SQL statement.</returns>
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' Nothing is rejected here instead of being passed to Regex.IsMatch, which throws
        ' ArgumentNullException for a null input.
        If strOrderBy Is Nothing Then Return False

        ' The whole string must be a comma-separated list of names. Each name may be bracketed and
        ' may be followed by ASC or DESC in any case. For example, "AddressID desc, [StateID]"
        ' passes, while "" and " " fail because each item needs at least one word character.
        ' "AddressID; x" and "LEN(AddressLine1)" also fail, because ';' and '(' are not allowed.
        ' \w also matches digits, so "2 DESC" passes, and SQL Server treats it as a column
        ' position.
        Return Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase)
    End Function

#End Region
End Class
