#Region " Imports "

Option Strict On
Imports System.Data
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports System.Reflection

#End Region

Partial Friend NotInheritable Class clsDbqCompanyTradingName

#Region " Private Sort Validation "

    ''' <summary>
    ''' These are the only column names an ORDER BY may use. Every sort overload passes its
    ''' expression through GetSafeOrderBy, so a new column must be added here before callers can
    ''' sort on it.
    ''' </summary>
    Private Shared ReadOnly s_astrSortColumns As String() = {"CompanyTradingNameID", "CompanyID", "TradingNameID"}

    ''' <summary>
    ''' Checks the sort expression against the known columns of qCompanyTradingName
    ''' and returns a safe ORDER BY list. Each item may be a column name, optionally in brackets,
    ''' followed by ASC or DESC.
    ''' </summary>
    Private Shared Function GetSafeOrderBy(strOrderBy As String) As String
        ' A sort expression is required. Nothing, an empty string or only spaces is rejected here,
        ' before any SQL text is built.
        If String.IsNullOrWhiteSpace(strOrderBy) Then
            Throw New ApplicationException("Invalid sort expression: missing column name.")
        End If

        Dim colItems As New List(Of String)
        ' Each comma-separated item is checked on its own. An empty item, as in a trailing comma
        ' or "CompanyID,,TradingNameID", splits into zero parts and fails the length check below.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Several spaces between column and direction count as one separator, so "CompanyID
            ' DESC" gives two parts.
            Dim astrParts As String() = strItem.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' An item may have only a column, or a column and one direction word. "CompanyID DESC
            ' NULLS" has three parts and is rejected.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            Dim strColumn As String = astrParts(0)
            ' Brackets are stripped only when there is at least one character between them. "[]"
            ' keeps its brackets and then fails the lookup as an unknown column.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            ' The match ignores case, but the output uses the name from s_astrSortColumns and not
            ' the caller's text. For example, "companyid desc, [tradingnameid]" becomes
            ' "[CompanyID] DESC, [TradingNameID]".
            Dim strMatch As String = Array.Find(s_astrSortColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid sort column: " & strColumn)
            End If

            ' With no direction word the item carries no direction, so SQL Server sorts it
            ' ascending.
            Dim strDirection As String = ""
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
                End If
            End If

            ' Only known column names and the fixed words ASC or DESC reach the SQL text. No part
            ' of the caller's string is copied into the query.
            colItems.Add("[" & strMatch & "]" & strDirection)
        Next

        ' The result has no leading "ORDER BY". Callers add that keyword themselves.
        Return String.Join(", ", colItems.ToArray)
    End Function

#End Region

#Region " Public Sub GetDataTableSort(strOrderBy,...) "

    ''' <summary>
    ''' Fills a DataTable with records from the table qCompanyTradingName
    ''' In this overload only those records where CompanyTradingNameID = @CompanyTradingNameID are returned.
    ''' </summary>
    ''' <returns>A DataTable clsDbq.clsDtqCompanyTradingName filled with records from table qCompanyTradingName</returns>
    ''' <remarks>
    ''' The parameter strOrderBy holds the column name for ORDER BY.
    ''' </remarks>
    Friend Shared Function GetDataTableSort(strOrderBy As String, _
                                            ByVal lngCompanyTradingNameID As Int64) _
                                            As clsDbqCompanyTradingName.clsDtqCompanyTradingName

        ' dtq is assigned only inside the Try. Every failure path throws, so the Return below runs
        ' only after Fill has completed.
        Dim dtq As clsDbqCompanyTradingName.clsDtqCompanyTradingName

        Try
            ' GetSafeOrderBy runs while the string is built, before the connection opens, so an
            ' invalid sort expression never reaches the database. Its ApplicationException is
            ' caught below and wrapped in a second ApplicationException.
            Dim strSelect As String = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] FROM [qCompanyTradingName] " _
                                        & "WHERE [CompanyTradingNameID] = @CompanyTradingNameID " _
                                        & "ORDER BY " & GetSafeOrderBy(strOrderBy)
            ' The connection is owned by this method and is disposed when the Using block ends,
            ' even if Fill throws.
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()

                Using sq As New SqlClient.SqlCommand(strSelect, cn)
                    ' The value is in seconds. A query that runs longer throws a SqlException,
                    ' which is wrapped below like any other failure.
                    sq.CommandTimeout = 30
                    ' Set the parameters for the Where clause
                    sq.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)

                    ' The data adapter makes the connection to the database and returns the DataTable
                    Using da As New SqlClient.SqlDataAdapter(sq)
                        dtq = New clsDbqCompanyTradingName.clsDtqCompanyTradingName
                        ' If no row has this key, the table comes back empty and not Nothing.
                        da.Fill(dtq)
                    End Using
                End Using
                ' Disposing the connection at End Using also closes it, so this explicit Close
                ' changes nothing about when the connection returns to the pool.
                cn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that a thread abort is not reported as
            ' a data error. The runtime would raise it again at the end of the catch anyway.
            Throw

        Catch ex As Exception
            ' The original exception is kept as InnerException, so callers can still inspect the
            ' SqlException, for example its Number.
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataTable: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

        Return dtq
    End Function

#End Region

#Region " Public Sub GetDataSet... "

    ''' <summary>
    ''' Fills a DataSet with records from the table qCompanyTradingName and return the typed DataSet
    ''' </summary>
    ''' <returns>A DataSet clsDbq.clsDsqCompanyTradingName filled with records from table qCompanyTradingName</returns>
    Friend Shared Function GetDataSet() As clsDsqCompanyTradingName
        Dim dsq As clsDsqCompanyTradingName
        Try
            ' No filter and no sort, so every row comes back in whatever order the server returns
            ' it.
            Dim strSelect As String = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] FROM [qCompanyTradingName]"

            ' The connection is opened and closed automatically
            Using cn As New SqlConnection(g_strConnectionString)

                cn.Open()

                Using sq As New SqlClient.SqlCommand(strSelect, cn)

                    ' Set the query timeout
                    sq.CommandTimeout = 30
                    Using da As New SqlClient.SqlDataAdapter(sq)
                        dsq = New clsDsqCompanyTradingName
                        ' The name "qCompanyTradingName" decides which table inside the typed
                        ' DataSet receives the rows. If it does not match the typed table's name,
                        ' Fill adds a new untyped table and the typed table stays empty.
                        da.Fill(dsq, "qCompanyTradingName")
                    End Using

                End Using
                cn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try
        Return dsq
    End Function

    ''' <summary>
    ''' Fills a DataSet with records from the table qCompanyTradingName and return the typed DataSet
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String) _
                                        As clsDsqCompanyTradingName

        Dim dsq As clsDsqCompanyTradingName
        Try
            ' Same as GetDataSet() with an ORDER BY added. The sort is checked before the
            ' connection opens.
            Dim strSelect As String = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " _
                                        & "FROM [qCompanyTradingName] " _
                                        & "ORDER BY " & GetSafeOrderBy(strOrderBy)

            ' The connection is opened and closed automatically
            Using cn As New SqlConnection(g_strConnectionString)

                cn.Open()

                Using sq As New SqlClient.SqlCommand(strSelect, cn)

                    ' Set the query timeout
                    sq.CommandTimeout = 30
                    Using da As New SqlClient.SqlDataAdapter(sq)
                        dsq = New clsDsqCompanyTradingName
                        da.Fill(dsq, "qCompanyTradingName")
                    End Using

                End Using
                cn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try
        Return dsq
    End Function

    ''' <summary>
    ''' Fills a DataSet with records from the table qCompanyTradingName
    ''' Only those records that meet the condition defined by the array of parameters are returned.
    ''' </summary>
    ''' <param name="aspParams">Array of Parameters that determine which records to return. In the format [ParameterName] = @ParameterName</param>
    ''' <returns>A DataSet clsDbq.clsDsqCompanyTradingName filled with records from table qCompanyTradingName</returns>
    Friend Shared Function GetDataSet(ParamArray aspParams As SqlParameter()) _
                        As clsDsqCompanyTradingName
        Dim dsq As clsDsqCompanyTradingName
        Try
            ' Build select statement and parameter list
            Dim strWhereClause As String
            Dim spCurrent As SqlParameter
            Dim colClauses As New List(Of String)
            ' The WHERE clause is built from the parameter names themselves. A parameter named
            ' "@CompanyID" becomes the condition "[CompanyID] = @CompanyID".
            Dim strSelect As String = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] FROM [qCompanyTradingName]"

            ' With no parameters, no WHERE clause is added and every row is returned.
            For Each spCurrent In aspParams
                ' Every name must begin with '@'. The same name is used both as the SQL
                ' placeholder and, without the '@', as the column name.
                If Not spCurrent.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Build where clause
                colClauses.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
            Next
            ' All conditions are joined with AND, so each extra parameter narrows the result.
            If colClauses.Count > 0 Then
                strWhereClause = String.Join(" AND ", colClauses.ToArray)
                strSelect += " WHERE " + strWhereClause
            End If

            ' The connection is opened and closed automatically
            Using cn As New SqlConnection(g_strConnectionString)

                cn.Open()

                Using sq As New SqlClient.SqlCommand(strSelect, cn)

                    ' Set the query timeout
                    sq.CommandTimeout = 30
                    ' The SqlParameter objects are added as given, so their value, type and size
                    ' settings apply to the query unchanged.
                    sq.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(sq)
                        dsq = New clsDsqCompanyTradingName
                        da.Fill(dsq, "qCompanyTradingName")
                    End Using

                End Using
                cn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try
        Return dsq
    End Function

    ''' <summary>
    ''' Fills a DataSet with records from the table qCompanyTradingName
    ''' Only those records that meet the condition defined by the array of parameters are returned.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String,
                                          ParamArray aspParams As SqlParameter()) _
                        As clsDsqCompanyTradingName
        Dim dsq As clsDsqCompanyTradingName
        Try
            ' Build select statement and parameter list
            Dim strWhereClause As String
            Dim spCurrent As SqlParameter
            Dim colClauses As New List(Of String)
            Dim strSelect As String = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] FROM [qCompanyTradingName]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Build where clause
                colClauses.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
            Next
            If colClauses.Count > 0 Then
                strWhereClause = String.Join(" AND ", colClauses.ToArray)
                strSelect += " WHERE " + strWhereClause
            End If
            ' ORDER BY must come after the WHERE clause. It is validated only after the parameter
            ' loop, so a bad parameter name is reported before a bad sort expression.
            strSelect += " ORDER BY " & GetSafeOrderBy(strOrderBy)

            ' The connection is opened and closed automatically
            Using cn As New SqlConnection(g_strConnectionString)

                cn.Open()

                Using sq As New SqlClient.SqlCommand(strSelect, cn)

                    ' Set the query timeout
                    sq.CommandTimeout = 30
                    sq.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(sq)
                        dsq = New clsDsqCompanyTradingName
                        da.Fill(dsq, "qCompanyTradingName")
                    End Using

                End Using
                cn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try
        Return dsq
    End Function

    ''' <summary>
    ''' Works like GetDataSet(ParamArray), except that a parameter whose Value is a String is
    ''' matched with LIKE. The caller therefore supplies any wildcards, for example "%Ltd%". A value
    ''' without wildcards behaves like an exact match.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ParamArray aspParams As SqlParameter()) _
                        As clsDsqCompanyTradingName
        Dim dsq As clsDsqCompanyTradingName
        Try
            ' Build select statement and parameter list
            Dim strWhereClause As String
            Dim spCurrent As SqlParameter
            Dim colClauses As New List(Of String)
            Dim strSelect As String = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] FROM [qCompanyTradingName]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Build where clause
                If TypeOf spCurrent.Value Is String Then
                    colClauses.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] LIKE " & spCurrent.ParameterName)
                Else
                    colClauses.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
                End If
            Next
            If colClauses.Count > 0 Then
                strWhereClause = String.Join(" AND ", colClauses.ToArray)
                strSelect += " WHERE " + strWhereClause
            End If

            ' The connection is opened and closed automatically
            Using cn As New SqlConnection(g_strConnectionString)

                cn.Open()

                Using sq As New SqlClient.SqlCommand(strSelect, cn)

                    ' Set the query timeout
                    sq.CommandTimeout = 30
                    sq.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(sq)
                        dsq = New clsDsqCompanyTradingName
                        da.Fill(dsq, "qCompanyTradingName")
                    End Using

                End Using
                cn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try
        Return dsq
    End Function

    ''' <summary>
    ''' The LIKE-or-= rule of GetDataSetLike with an ORDER BY added after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String,
                                              ParamArray aspParams As SqlParameter()) _
                        As clsDsqCompanyTradingName
        Dim dsq As clsDsqCompanyTradingName
        Try
            ' Build select statement and parameter list
            Dim strWhereClause As String
            Dim spCurrent As SqlParameter
            Dim colClauses As New List(Of String)
            Dim strSelect As String = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] FROM [qCompanyTradingName]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Build where clause
                If TypeOf spCurrent.Value Is String Then
                    colClauses.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] LIKE " & spCurrent.ParameterName)
                Else
                    colClauses.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
                End If
            Next
            If colClauses.Count > 0 Then
                strWhereClause = String.Join(" AND ", colClauses.ToArray)
                strSelect += " WHERE " + strWhereClause
            End If
            ' The sort is checked after the conditions are built, so an invalid sort still fails
            ' before the connection opens.
            strSelect += " ORDER BY " & GetSafeOrderBy(strOrderBy)

            ' The connection is opened and closed automatically
            Using cn As New SqlConnection(g_strConnectionString)

                cn.Open()

                Using sq As New SqlClient.SqlCommand(strSelect, cn)

                    ' Set the query timeout
                    sq.CommandTimeout = 30
                    sq.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(sq)
                        dsq = New clsDsqCompanyTradingName
                        da.Fill(dsq, "qCompanyTradingName")
                    End Using

                End Using
                cn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try
        Return dsq
    End Function

    ''' <summary>
    ''' Fills a DataSet with records from the table qCompanyTradingName
    ''' In this overload only those records where CompanyTradingNameID = @CompanyTradingNameID are returned.
    ''' </summary>
    ''' <returns>A DataSet clsDbq.clsDsqCompanyTradingName filled with records from table qCompanyTradingName</returns>
    Friend Shared Function GetDataSet(ByVal lngCompanyTradingNameID As Int64) _
                        As clsDsqCompanyTradingName

        ' Filters only on the key. Callers get a DataSet, not a DataTable, with the rows in the
        ' qCompanyTradingName table.
        Dim dsq As clsDsqCompanyTradingName
        Try
            Dim strSelect As String = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " _
                                        & "FROM [qCompanyTradingName] " _
                                        & "WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

            ' The connection is opened and closed automatically
            Using cn As New SqlConnection(g_strConnectionString)

                cn.Open()

                Using sq As New SqlClient.SqlCommand(strSelect, cn)

                    ' Set the query timeout
                    sq.CommandTimeout = 30
                    ' Set the parameters for the Where clause
                    sq.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)

                    ' The data adapter makes the connection to the database and returns the DataTable
                    Using da As New SqlClient.SqlDataAdapter(sq)
                        dsq = New clsDsqCompanyTradingName
                        da.Fill(dsq, "qCompanyTradingName")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try
        Return dsq
    End Function

    ''' <summary>
    ''' Fills a DataSet with records from the table qCompanyTradingName
    ''' In this overload only those records where CompanyTradingNameID = @CompanyTradingNameID are returned.
    ''' </summary>
    ''' <returns>A DataSet clsDbq.clsDsqCompanyTradingName filled with records from table qCompanyTradingName</returns>
    Friend Shared Function GetDataSetSort(strOrderBy As String,
                                          ByVal lngCompanyTradingNameID As Int64) _
                        As clsDsqCompanyTradingName

        ' The key filter of GetDataSet(Int64) with a checked sort. The ORDER BY is validated
        ' before the connection opens.
        Dim dsq As clsDsqCompanyTradingName
        Try
            Dim strSelect As String = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " _
                                        & "FROM [qCompanyTradingName] " _
                                        & "WHERE [CompanyTradingNameID] = @CompanyTradingNameID " _
                                        & "ORDER BY " & GetSafeOrderBy(strOrderBy)

            ' The connection is opened and closed automatically
            Using cn As New SqlConnection(g_strConnectionString)

                cn.Open()

                Using sq As New SqlClient.SqlCommand(strSelect, cn)

                    ' Set the query timeout
                    sq.CommandTimeout = 30
                    ' Set the parameters for the Where clause
                    sq.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)

                    ' The data adapter makes the connection to the database and returns the DataTable
                    Using da As New SqlClient.SqlDataAdapter(sq)
                        dsq = New clsDsqCompanyTradingName
                        da.Fill(dsq, "qCompanyTradingName")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try
        Return dsq
    End Function

#End Region

#Region " Public Sub GetRecord... "

    ''' <summary>
    ''' Retrieve only one record from the table qCompanyTradingName and return the typed DataSet
    ''' In this overload only those record where CompanyTradingNameID = @CompanyTradingNameID are returned.
    ''' </summary>
    ''' <param name="lngCompanyTradingNameID">The unique primary key of type Int64 for the record to return.</param>
    ''' <returns>clsDsqCompanyTradingName filled with 0 or 1 records from qCompanyTradingName. The DataSet is not nothing even if there was no record.</returns>
    Friend Shared Function GetRecord(ByVal lngCompanyTradingNameID As Int64) As clsDsqCompanyTradingName

        Dim dsq As clsDsqCompanyTradingName
        Try
            ' The same query as GetDataSet(Int64). The DataSet is created inside the Using block,
            ' so on success it is never Nothing, even when no row matches.
            Dim strSelect As String = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " _
                                        & "FROM [qCompanyTradingName] " _
                                        & "WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

            ' The connection is opened and closed automatically
            Using cn As New SqlConnection(g_strConnectionString)

                cn.Open()

                Using sq As New SqlClient.SqlCommand(strSelect, cn)

                    ' Set the query timeout
                    sq.CommandTimeout = 30
                    ' Set the parameters for the Where clause
                    sq.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)

                    ' The data adapter makes the connection to the database and returns the typed DataSet
                    Using da As New SqlClient.SqlDataAdapter(sq)
                        dsq = New clsDsqCompanyTradingName
                        da.Fill(dsq, "qCompanyTradingName")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetRecord: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

        Return dsq
    End Function

    ''' <summary>
    ''' Retrieve only one record from the table qCompanyTradingName and return the typed DataSet
    ''' In this overload only those record that meet the condition defined by the parameter array are returned.
    ''' </summary>
    ''' <param name="aspParams">Array of Parameters that determine which record to return. In the format [ParameterName] = @ParameterName</param>
    ''' <returns>clsDsqCompanyTradingName filled with 0 or 1 records from qCompanyTradingName. The DataSet is not nothing even if there was no record.</returns>
    Friend Shared Function GetRecord(ParamArray aspParams As SqlParameter()) _
                        As clsDsqCompanyTradingName
        Dim dsq As clsDsqCompanyTradingName
        Try
            ' Build select statement and parameter list
            Dim strWhereClause As String
            Dim spCurrent As SqlParameter
            Dim colClauses As New List(Of String)
            ' The rows returned are exactly those that match the AND-joined conditions. This
            ' method adds no further limit on the row count.
            Dim strSelect As String = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] FROM [qCompanyTradingName]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Build where clause
                colClauses.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
            Next
            If colClauses.Count > 0 Then
                strWhereClause = String.Join(" AND ", colClauses.ToArray)
                strSelect += " WHERE " + strWhereClause
            End If

            ' The connection is opened and closed automatically
            Using cn As New SqlConnection(g_strConnectionString)

                cn.Open()

                Using sq As New SqlClient.SqlCommand(strSelect, cn)

                    ' Set the query timeout
                    sq.CommandTimeout = 30
                    sq.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(sq)
                        dsq = New clsDsqCompanyTradingName
                        da.Fill(dsq, "qCompanyTradingName")
                    End Using

                End Using
                cn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetRecord: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try
        Return dsq
    End Function

    ''' <summary>
    ''' Retrieve only one record from the table qCompanyTradingName and return the typed DataSet
    ''' In this overload only those record that meet the condition defined by the parameter array are returned.
    ''' </summary>
    ''' <param name="aspParams">Array of Parameters that determine which record to return. In the format [ParameterName] = @ParameterName</param>
    ''' <returns>clsDsqCompanyTradingName filled with 0 or 1 records from qCompanyTradingName. The DataSet is not nothing even if there was no record.</returns>
    Friend Shared Function GetRecordLike(ParamArray aspParams As SqlParameter()) _
                        As clsDsqCompanyTradingName
        ' String values are matched with LIKE and other values with =, as in GetDataSetLike.
        Dim dsq As clsDsqCompanyTradingName
        Try
            ' Build select statement and parameter list
            Dim strWhereClause As String
            Dim spCurrent As SqlParameter
            Dim colClauses As New List(Of String)
            Dim strSelect As String = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] FROM [qCompanyTradingName]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Build where clause
                If TypeOf spCurrent.Value Is String Then
                    colClauses.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] LIKE " & spCurrent.ParameterName)
                Else
                    colClauses.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
                End If
            Next
            If colClauses.Count > 0 Then
                strWhereClause = String.Join(" AND ", colClauses.ToArray)
                strSelect += " WHERE " + strWhereClause
            End If

            ' The connection is opened and closed automatically
            Using cn As New SqlConnection(g_strConnectionString)

                cn.Open()

                Using sq As New SqlClient.SqlCommand(strSelect, cn)

                    ' Set the query timeout
                    sq.CommandTimeout = 30
                    sq.Parameters.AddRange(aspParams)
                    Using da As New SqlClient.SqlDataAdapter(sq)
                        dsq = New clsDsqCompanyTradingName
                        da.Fill(dsq, "qCompanyTradingName")
                    End Using

                End Using
                cn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetRecord: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try
        Return dsq
    End Function

#End Region

#Region " Public Sub GetDataRow(... "

    ''' <summary>
    ''' Returns the first DataRow from the table qCompanyTradingName in a typed DataTable filled with 0 or 1 records
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) _
            As clsDbqCompanyTradingName.clsDrqCompanyTradingName

        ' drq stays Nothing when the query returns no rows, so callers must check for Nothing
        ' before use.
        Dim drq As clsDbqCompanyTradingName.clsDrqCompanyTradingName = Nothing

        Try
            ' There is no WHERE and no ORDER BY here, so the query does not decide which row comes
            ' first.
            Dim strSelect As String = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] FROM [qCompanyTradingName]"
            ' The connection belongs to the caller and is neither opened nor closed here. If it is
            ' closed, Fill opens it and closes it again; if it is open, it stays open.
            Using sq As New SqlClient.SqlCommand(strSelect, scConnection)

                sq.CommandTimeout = 30

                Using da As New SqlClient.SqlDataAdapter(sq)
                    Using dtq As New clsDbqCompanyTradingName.clsDtqCompanyTradingName
                        da.Fill(dtq)
                        ' Only the first row is returned. Any further rows that were fetched are
                        ' not passed to the caller.
                        If dtq.Rows.Count > 0 Then
                            drq = CType(dtq.Rows(0), clsDbqCompanyTradingName.clsDrqCompanyTradingName)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataRow: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try

        Return drq
    End Function

    ''' <summary>
    ''' Returns the first DataRow from the table qCompanyTradingName in a typed DataTable filled with 0 or 1 records
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ParamArray aspParams As SqlParameter()) _
                                      As clsDbqCompanyTradingName.clsDrqCompanyTradingName

        ' drq stays Nothing when no row matches the conditions.
        Dim drq As clsDbqCompanyTradingName.clsDrqCompanyTradingName = Nothing
        Try
            ' Build select statement and parameter list
            Dim strWhereClause As String
            Dim spCurrent As SqlParameter
            Dim colClauses As New List(Of String)
            ' Conditions are built from the parameter names as in GetDataSet(ParamArray). With no
            ' parameters, this reads the whole table just to return its first row.
            Dim strSelect As String = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] FROM [qCompanyTradingName]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Build where clause
                colClauses.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
            Next
            If colClauses.Count > 0 Then
                strWhereClause = String.Join(" AND ", colClauses.ToArray)
                strSelect += " WHERE " + strWhereClause
            End If

            ' This runs on the caller's connection, so it can take part in a transaction the
            ' caller already holds only if the caller also sets that transaction on the command.
            Using sq As New SqlClient.SqlCommand(strSelect, scConnection)

                sq.CommandTimeout = 30
                sq.Parameters.AddRange(aspParams)

                Using da As New SqlClient.SqlDataAdapter(sq)
                    Using dtq As New clsDbqCompanyTradingName.clsDtqCompanyTradingName
                        da.Fill(dtq)
                        If dtq.Rows.Count > 0 Then
                            drq = CType(dtq.Rows(0), clsDbqCompanyTradingName.clsDrqCompanyTradingName)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataRow: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try
        Return drq
    End Function

    ''' <summary>
    ''' Returns the first DataRow from the table qCompanyTradingName in a typed DataTable filled with 0 or 1 records
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                      ParamArray aspParams As SqlParameter()) _
                                      As clsDbqCompanyTradingName.clsDrqCompanyTradingName

        ' Like GetDataRow(SqlConnection, ParamArray), but string values are matched with LIKE. A
        ' pattern can match many rows, and only the first is returned.
        Dim drq As clsDbqCompanyTradingName.clsDrqCompanyTradingName = Nothing
        Try
            ' Build select statement and parameter list
            Dim strWhereClause As String

            Dim spCurrent As SqlParameter
            Dim colClauses As New List(Of String)
            ' There is no ORDER BY, so when a pattern matches several rows, which one comes first
            ' is not fixed by the query.
            Dim strSelect As String = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] FROM [qCompanyTradingName]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Build where clause
                If TypeOf spCurrent.Value Is String Then
                    colClauses.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] LIKE " & spCurrent.ParameterName)
                Else
                    colClauses.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
                End If
            Next
            If colClauses.Count > 0 Then
                strWhereClause = String.Join(" AND ", colClauses.ToArray)
                strSelect += " WHERE " + strWhereClause
            End If

            Using sq As New SqlClient.SqlCommand(strSelect, scConnection)

                sq.CommandTimeout = 30
                sq.Parameters.AddRange(aspParams)

                Using da As New SqlClient.SqlDataAdapter(sq)
                    Using dtq As New clsDbqCompanyTradingName.clsDtqCompanyTradingName
                        da.Fill(dtq)
                        If dtq.Rows.Count > 0 Then
                            drq = CType(dtq.Rows(0), clsDbqCompanyTradingName.clsDrqCompanyTradingName)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.GetDataRow: Error retrieving data from table ""qCompanyTradingName"": " & ex.Message, ex)

        End Try
        Return drq
    End Function

#End Region

End Class
