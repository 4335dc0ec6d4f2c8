Option Explicit On
Option Strict On

#Region " Namespace Imports "

Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient

#End Region

#Region " clsDbxSalutation "

Partial Friend NotInheritable Class clsDbxSalutation

#Region " GetDataRow() "

    ''' <summary>
    ''' Gets one specific Data Row from the Database.
    ''' </summary>
    ''' <param name="scConnection">An open SQL Connection to use</param>
    ''' <param name="stTransaction">The SQL Transaction to use, or Nothing</param>
    ''' <param name="lngSalutationID">The record key value to get.</param>
    ''' <returns>A clsDrxSalutation object containing the requested row.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal lngSalutationID As Int64) As clsDrxSalutation

        ' Stays Nothing when no row has the key, so callers must test the result before use.
        Dim drxSelectedRow As clsDrxSalutation = Nothing

        ' stTransaction must be the transaction pending on scConnection, or Nothing when none is
        ' open. SqlClient refuses to run a command on a connection with a pending local
        ' transaction unless that transaction is set. If scConnection is closed, Fill opens it and
        ' closes it again.
        Try

            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] WHERE [SalutationID] = @SalutationID"

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(SQL_SELECT, scConnection, stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Add parameters
                cmdSql.Parameters.AddWithValue("@SalutationID", lngSalutationID)

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the datatable (automatically disposed in all cases)
                    Using dtxSelected As New clsDtxSalutation

                        ' Load the datatable
                        adpSql.Fill(dtxSelected)

                        ' Get the DataRow
                        If dtxSelected.Rows.Count > 0 Then
                            ' Only the first row is taken. The cast relies on clsDtxSalutation
                            ' creating clsDrxSalutation rows; any other row type throws here and
                            ' is reported as a retrieval error. The returned row still belongs to
                            ' dtxSelected, the table this Using block disposes.
                            drxSelectedRow = DirectCast(dtxSelected.Rows(0), clsDrxSalutation)
                        End If

                    End Using ' dtxSelected 

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            ' Every failure other than a thread abort is wrapped here with the table name and the
            ' original message. The original exception is kept as InnerException. The thread abort
            ' handler above rethrows unchanged, so it is never wrapped.
            Throw New ApplicationException( _
                "clsDbxSalutation.GetDataRow: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        ' Nothing here means no matching record; failures never reach this line because they
        ' throw.
        Return drxSelectedRow

    End Function

#End Region

#Region " GetDataTable() - no parameters "

    ''' <summary>
    ''' Gets a strongly typed DataTable containing all Records from [xSalutation] table.
    ''' </summary>
    ''' <returns>A clsDtxSalutation instance containing the records.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) As clsDtxSalutation

        ' No rows gives an empty clsDtxSalutation, never Nothing.
        Dim dtxData As clsDtxSalutation

        Try
            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(SQL_SELECT, scConnection, stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the datatable
                    dtxData = New clsDtxSalutation

                    ' Load the datatable
                    adpSql.Fill(dtxData)

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        ' Reached only after Fill succeeded; every failure path leaves by Throw, so dtxData is
        ' always assigned here.
        Return dtxData

    End Function

#End Region

#Region " GetDataTableSort() - no parameters, sorted "

    ''' <summary>
    ''' Gets a strongly typed DataTable containing all Records from [xSalutation] table.
    ''' </summary>
    ''' <returns>A clsDtxSalutation instance containing the records.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) As clsDtxSalutation

        ' strOrderBy is required here, because GetOrderByClause rejects null or empty input.
        Dim dtxData As clsDtxSalutation

        Try

            ' This constant ends in ORDER BY and is only valid with GetOrderByClause's result
            ' appended.
            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] ORDER BY "

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(SQL_SELECT & GetOrderByClause(strOrderBy), scConnection, _
                stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the datatable
                    dtxData = New clsDtxSalutation

                    ' Load the datatable
                    adpSql.Fill(dtxData)

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        Return dtxData

    End Function

#End Region

#Region " GetDataTable() - with parameters "

    ''' <summary>
    ''' Gets a strongly typed DataTable containing all Records from [xSalutation] table where conditions specified
    ''' through the parameters match.
    ''' </summary>
    ''' <returns>A clsDtxSalutation instance containing the records.</returns>
    ''' <remarks>The optional parameters must be listed in the format "@ParameterName"</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxSalutation

        ' The caller's SqlParameter objects are added to this command's collection as they are.
        ' SqlClient lets a parameter sit in only one collection at a time, so the same instances
        ' passed to another command can fail; build new parameters for each call.
        Dim dtxData As clsDtxSalutation

        Try
            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            ' Parse the parameter list to build the WHERE clause
            Dim lstWhere As New List(Of String)
            Dim strSql As String = SQL_SELECT
            ' An empty ParamArray adds no WHERE clause and returns every row. The '@' check runs
            ' before anything is sent to the server, so one badly named parameter fails the whole
            ' call.
            For Each spParameter As SqlParameter In aspParams
                ' Get the field name from the parameter name
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' The column name is the parameter name with every leading and trailing '@'
                ' trimmed off. "@SalutationName" yields "[SalutationName] = @SalutationName". A
                ' parameter must therefore be named exactly after a column of [xSalutation].
                lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                ' Every condition is joined with AND; these overloads cannot express OR.
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Add parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the datatable
                    dtxData = New clsDtxSalutation

                    ' Load the datatable
                    adpSql.Fill(dtxData)

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        Return dtxData

    End Function

#End Region

#Region " GetDataTableSort() - with parameters, sorted "

    ''' <summary>
    ''' Gets a strongly typed DataTable containing all Records from [xSalutation] table where conditions specified
    ''' through the parameters match.
    ''' </summary>
    ''' <returns>A clsDtxSalutation instance containing the records.</returns>
    ''' <remarks>The optional parameters must be listed in the format "@ParameterName"</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxSalutation

        ' The filter follows the same rules as the parameter overload of GetDataTable. The sort
        ' follows GetOrderByClause's rules, so an empty strOrderBy fails the call.
        Dim dtxData As clsDtxSalutation

        Try

            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            ' Parse the parameter list to build the WHERE clause
            Dim lstWhere As New List(Of String)
            Dim strSql As String = SQL_SELECT
            For Each spParameter As SqlParameter In aspParams
                ' Get the field name from the parameter name
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' ORDER BY has to follow the WHERE clause, so it is appended only after the filter is
            ' complete.
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Add parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the datatable
                    dtxData = New clsDtxSalutation

                    ' Load the datatable
                    adpSql.Fill(dtxData)

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        Return dtxData

    End Function

#End Region

#Region " GetDataTableLike() - with parameters, like "

    ''' <summary>
    ''' Gets a strongly typed DataTable containing all Records from [xSalutation] table where conditions specified
    ''' through the parameters match, using SQL Operator LIKE for strings.
    ''' </summary>
    ''' <returns>A clsDtxSalutation instance containing the records.</returns>
    ''' <remarks>The optional parameters must be listed in the format "@ParameterName"</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxSalutation

        ' Like the parameter overload of GetDataTable, except that String values are compared with
        ' LIKE.
        Dim dtxData As clsDtxSalutation

        Try
            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            ' Parse the parameter list to build the WHERE clause
            Dim lstWhere As New List(Of String)
            Dim strSql As String = SQL_SELECT
            For Each spParameter As SqlParameter In aspParams
                ' Get the field name from the parameter name
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' Only values whose runtime type is String get LIKE; the test looks at Value, not
                ' at the parameter's SqlDbType. The caller supplies any wildcards. A value of "M%"
                ' for @SalutationName gives "[SalutationName] LIKE @SalutationName" and matches
                ' every name starting with M. A value with no wildcard characters behaves much
                ' like an equality test. Nothing and DBNull.Value are not String, so they get "=".
                If TypeOf spParameter.Value Is String Then
                    lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Add parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the datatable
                    dtxData = New clsDtxSalutation

                    ' Load the datatable
                    adpSql.Fill(dtxData)

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        Return dtxData

    End Function

#End Region

#Region " GetDataTableLikeSort() - with parameters, like, sorted "

    ''' <summary>
    ''' Gets a strongly typed DataTable containing all Records from [xSalutation] table where conditions specified
    ''' through the parameters match, using SQL Operator LIKE for strings.
    ''' </summary>
    ''' <returns>A clsDtxSalutation instance containing the records.</returns>
    ''' <remarks>The optional parameters must be listed in the format "@ParameterName"</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxSalutation

        ' Combines the LIKE filter of GetDataTableLike with the sort rules of GetOrderByClause; an
        ' empty strOrderBy fails the call.
        Dim dtxData As clsDtxSalutation

        Try

            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            ' Parse the parameter list to build the WHERE clause
            Dim lstWhere As New List(Of String)
            Dim strSql As String = SQL_SELECT
            For Each spParameter As SqlParameter In aspParams
                ' Get the field name from the parameter name
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' Same String test as GetDataTableLike: strings get LIKE with caller-supplied
                ' wildcards, every other value type gets "=".
                If TypeOf spParameter.Value Is String Then
                    lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' Appended last, after the optional WHERE clause, as T-SQL requires.
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Add parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the datatable
                    dtxData = New clsDtxSalutation

                    ' Load the datatable
                    adpSql.Fill(dtxData)

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        Return dtxData

    End Function

#End Region

#Region " GetDataTable() "

    ''' <summary>
    ''' Gets a strongly typed DataTable containing one record matching the specified Primary Key.
    ''' See Remarks for more information on the data returned by this method.
    ''' </summary>
    ''' <returns>A clsDtxSalutation instance containing the records which match the key.</returns>
    ''' <remarks>One-record DataTables are normally only used to display detail information
    ''' about the record.
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal lngSalutationID As Int64) As clsDtxSalutation

        ' Same query as GetDataRow, but returns the whole table. No match gives an empty table
        ' rather than Nothing.
        Dim dtxData As clsDtxSalutation

        Try
            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] WHERE [SalutationID] = @SalutationID"

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(SQL_SELECT, scConnection, stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Add parameters
                cmdSql.Parameters.AddWithValue("@SalutationID", lngSalutationID)

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the datatable
                    dtxData = New clsDtxSalutation

                    ' Load the datatable
                    adpSql.Fill(dtxData)

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        Return dtxData

    End Function

#End Region

#Region " GetDataTableSort() "

    ''' <summary>
    ''' Gets a strongly typed DataTable containing one record matching the specified Primary Key.
    ''' See Remarks for more information on the data returned by this method.
    ''' </summary>
    ''' <returns>A clsDtxSalutation instance containing the records which match the key.</returns>
    ''' <remarks>One-record DataTables are normally only used to display detail information
    ''' about the record.
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal lngSalutationID As Int64) As clsDtxSalutation

        Dim dtxData As clsDtxSalutation

        Try

            ' Same key filter as the key overload of GetDataTable, so the sort only orders rows
            ' sharing this SalutationID. strOrderBy is still validated, and an empty one fails the
            ' call.
            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] WHERE [SalutationID] = @SalutationID ORDER BY "

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(SQL_SELECT & GetOrderByClause(strOrderBy), scConnection, stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Add parameters
                cmdSql.Parameters.AddWithValue("@SalutationID", lngSalutationID)

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the datatable
                    dtxData = New clsDtxSalutation

                    ' Load the datatable
                    adpSql.Fill(dtxData)

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        Return dtxData

    End Function

#End Region

#Region " GetDataSet() - no parameters "

    ''' <summary>
    ''' Gets a strongly typed DataSet containing all Records from [xSalutation] table.  In specialised cases only.
    ''' </summary>
    ''' <returns>A clsDsxSalutation instance containing the records.</returns>
    ''' <remarks>The table will have the name [xSalutation].  This could conflict if the DataSet is merged with
    ''' another table with the same name.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) As clsDsxSalutation

        ' Rows are filled into the DataSet table named "xSalutation". That name must match the
        ' table defined in clsDsxSalutation for the rows to land in its typed table and not in a
        ' new untyped one.
        Dim dsxData As clsDsxSalutation

        Try
            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(SQL_SELECT, scConnection, stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the dataset
                    dsxData = New clsDsxSalutation

                    ' Load the datatable
                    adpSql.Fill(dsxData, "xSalutation")

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        Return dsxData

    End Function

#End Region

#Region " GetDataSetSort() - no parameters, sorted "

    ''' <summary>
    ''' Gets a strongly typed DataSet containing all Records from [xSalutation] table.  In specialised cases only.
    ''' </summary>
    ''' <returns>A clsDsxSalutation instance containing the records.</returns>
    ''' <remarks>The table will have the name [xSalutation].  This could conflict if the DataSet is merged with
    ''' another table with the same name.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) As clsDsxSalutation

        Dim dsxData As clsDsxSalutation

        Try

            ' This constant ends in ORDER BY and is only valid with GetOrderByClause's result
            ' appended.
            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] ORDER BY "

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(SQL_SELECT & GetOrderByClause(strOrderBy), scConnection, _
                stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the dataset
                    dsxData = New clsDsxSalutation

                    ' Load the datatable
                    adpSql.Fill(dsxData, "xSalutation")

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        Return dsxData

    End Function

#End Region

#Region " GetDataSet() - with parameters "

    ''' <summary>
    ''' Gets a strongly typed DataSet containing all Records from [xSalutation] table where conditions specified
    ''' through the parameters match. In specialised cases only.
    ''' </summary>
    ''' <returns>A clsDsxSalutation instance containing the records.</returns>
    ''' <remarks>The optional parameters must be listed in the format "@ParameterName"
    ''' The table will have the name [xSalutation].  This could conflict if the DataSet is merged with
    ''' another table with the same name.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxSalutation

        ' The filter rules match the parameter overload of GetDataTable; rows go into the
        ' "xSalutation" table of the DataSet.
        Dim dsxData As clsDsxSalutation

        Try
            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            ' Parse the parameter list to build the WHERE clause
            Dim lstWhere As New List(Of String)
            Dim strSql As String = SQL_SELECT
            For Each spParameter As SqlParameter In aspParams
                ' Get the field name from the parameter name
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Add parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the dataset
                    dsxData = New clsDsxSalutation

                    ' Load the datatable
                    adpSql.Fill(dsxData, "xSalutation")

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        Return dsxData

    End Function

#End Region

#Region " GetDataSetSort() - with parameters, sorted "

    ''' <summary>
    ''' Gets a strongly typed DataSet containing all Records from [xSalutation] table where conditions specified
    ''' through the parameters match. In specialised cases only.
    ''' </summary>
    ''' <returns>A clsDsxSalutation instance containing the records.</returns>
    ''' <remarks>The optional parameters must be listed in the format "@ParameterName"
    ''' The table will have the name [xSalutation].  This could conflict if the DataSet is merged with
    ''' another table with the same name.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxSalutation

        ' Filter as in the parameter overload of GetDataSet, sort as in GetOrderByClause; an empty
        ' strOrderBy fails the call.
        Dim dsxData As clsDsxSalutation

        Try

            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            ' Parse the parameter list to build the WHERE clause
            Dim lstWhere As New List(Of String)
            Dim strSql As String = SQL_SELECT
            For Each spParameter As SqlParameter In aspParams
                ' Get the field name from the parameter name
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' Appended last, after the optional WHERE clause, as T-SQL requires.
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Add parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the dataset
                    dsxData = New clsDsxSalutation

                    ' Load the datatable
                    adpSql.Fill(dsxData, "xSalutation")

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        Return dsxData

    End Function

#End Region

#Region " GetDataSetLike() - with parameters, like "

    ''' <summary>
    ''' Gets a strongly typed DataSet containing all Records from [xSalutation] table where conditions specified
    ''' through the parameters match, using SQL Operator LIKE for strings. In specialised cases only.
    ''' </summary>
    ''' <returns>A clsDsxSalutation instance containing the records.</returns>
    ''' <remarks>The optional parameters must be listed in the format "@ParameterName"
    ''' The table will have the name [xSalutation].  This could conflict if the DataSet is merged with
    ''' another table with the same name.</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxSalutation

        ' The LIKE rules match GetDataTableLike; rows go into the "xSalutation" table of the
        ' DataSet.
        Dim dsxData As clsDsxSalutation

        Try
            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            ' Parse the parameter list to build the WHERE clause
            Dim lstWhere As New List(Of String)
            Dim strSql As String = SQL_SELECT
            For Each spParameter As SqlParameter In aspParams
                ' Get the field name from the parameter name
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' Same String test as GetDataTableLike: the choice between LIKE and "=" follows
                ' the runtime type of Value.
                If TypeOf spParameter.Value Is String Then
                    lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Add parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the dataset
                    dsxData = New clsDsxSalutation

                    ' Load the datatable
                    adpSql.Fill(dsxData, "xSalutation")

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        Return dsxData

    End Function

#End Region

#Region " GetDataSetLikeSort() - with parameters, like, sorted "

    ''' <summary>
    ''' Gets a strongly typed DataSet containing all Records from [xSalutation] table where conditions specified
    ''' through the parameters match, using SQL Operator LIKE for strings. In specialised cases only.
    ''' </summary>
    ''' <returns>A clsDsxSalutation instance containing the records.</returns>
    ''' <remarks>The optional parameters must be listed in the format "@ParameterName"
    ''' The table will have the name [xSalutation].  This could conflict if the DataSet is merged with
    ''' another table with the same name.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxSalutation

        ' LIKE filter as in GetDataSetLike, sort as in GetOrderByClause; an empty strOrderBy fails
        ' the call.
        Dim dsxData As clsDsxSalutation

        Try

            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

            ' Parse the parameter list to build the WHERE clause
            Dim lstWhere As New List(Of String)
            Dim strSql As String = SQL_SELECT
            For Each spParameter As SqlParameter In aspParams
                ' Get the field name from the parameter name
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' Same String test as GetDataTableLike: strings get LIKE with caller-supplied
                ' wildcards, every other value type gets "=".
                If TypeOf spParameter.Value Is String Then
                    lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' Appended last, after the optional WHERE clause, as T-SQL requires.
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Add parameters
                cmdSql.Parameters.AddRange(aspParams)

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the dataset
                    dsxData = New clsDsxSalutation

                    ' Load the datatable
                    adpSql.Fill(dsxData, "xSalutation")

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        Return dsxData

    End Function

#End Region

#Region " GetDataSet() "

    ''' <summary>
    ''' Gets a strongly typed DataSet containing one record matching the specified Primary Key. In specialised cases only.
    ''' </summary>
    ''' <returns>A clsDsxSalutation instance containing the records with matching key.</returns>
    ''' <remarks>The table will have the name [xSalutation].  This could conflict if the DataSet is merged with
    ''' another table with the same name.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal lngSalutationID As Int64) As clsDsxSalutation

        ' No match gives a DataSet whose "xSalutation" table is empty, never Nothing.
        Dim dsxData As clsDsxSalutation

        Try
            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] WHERE [SalutationID] = @SalutationID"

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(SQL_SELECT, scConnection, stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Add parameters
                cmdSql.Parameters.AddWithValue("@SalutationID", lngSalutationID)

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the dataset
                    dsxData = New clsDsxSalutation

                    ' Load the datatable
                    adpSql.Fill(dsxData, "xSalutation")

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        Return dsxData

    End Function

#End Region

#Region " GetRecord() "

    ''' <summary>
    ''' Gets a strongly typed DataSet containing one record matching the specified Primary Key.
    ''' </summary>
    ''' <returns>A clsDsxSalutation instance containing the records with matching key.</returns>
    ''' <remarks>This function is provided for general purposes.  In most common cases, the specialised
    ''' functions for Get record, rely on the return type.
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal lngSalutationID As Int64) As clsDsxSalutation

        ' Same query and result as the key overload of GetDataSet; only the error message prefix
        ' differs.
        Dim dsxData As clsDsxSalutation

        Try
            Const SQL_SELECT As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] WHERE [SalutationID] = @SalutationID"

            ' Create the Sql Command object
            Using cmdSql As New SqlClient.SqlCommand(SQL_SELECT, scConnection, stTransaction)

                ' Set the command timeout.
                cmdSql.CommandTimeout = 30

                ' Add parameters
                cmdSql.Parameters.AddWithValue("@SalutationID", lngSalutationID)

                ' Create the data adaptor
                Using adpSql As New SqlClient.SqlDataAdapter(cmdSql)

                    ' Create the dataset
                    dsxData = New clsDsxSalutation

                    ' Load the datatable
                    adpSql.Fill(dsxData, "xSalutation")

                End Using ' adpSql 

            End Using ' cmdSql 

        Catch ex As System.Threading.ThreadAbortException
            ' Ignore this exception, caused by EndResponse after file download.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbxSalutation.GetRecord: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
        End Try

        Return dsxData

    End Function

#End Region

#Region " GetOrderByClause() "

    ''' <summary>
    ''' Builds the ORDER BY list from a comma-separated list of [xSalutation] columns,
    ''' each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">The requested sort order.</param>
    ''' <returns>The sort order with each column name quoted.</returns>
    ''' <remarks></remarks>
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String

        ' Only these names, in this exact casing, can reach the ORDER BY text. Keep the list in
        ' step with the columns named in the SELECT statements of this class.
        Dim astrColumns() As String = {"SalutationID", "SalutationName"}
        Dim lstTerms As New List(Of String)

        ' A null sort string is treated as empty, and an empty or blank term never passes the part
        ' count below. So a null, empty or trailing-comma sort string always throws, and every
        ' sorted caller needs at least one column. Example: "xSalutation.salutationname desc,
        ' [SalutationID]" becomes "[SalutationName] DESC, [SalutationID]".
        For Each strTerm As String In If(strOrderBy, String.Empty).Split(","c)
            ' A Nothing separator splits on any whitespace and drops empty pieces. Each term must
            ' be a column name alone, or a column name and one direction word. "SalutationName
            ' DESC X" has three parts and is rejected.
            Dim astrParts() As String = strTerm.Split(DirectCast(Nothing, Char()), StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                ' These ArgumentExceptions are raised inside the callers' Try blocks, so callers
                ' see them wrapped in an ApplicationException with this one as InnerException.
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy, "strOrderBy")
            End If

            ' Get the column name, without table prefix or brackets
            Dim strColumn As String = astrParts(0)
            ' Both prefixes are compared without regard to case, and the bracketed form is tried
            ' first. Once one prefix is removed the other no longer matches, so at most one is
            ' stripped. "[xSalutation].[SalutationID]" reaches the next step as "[SalutationID]".
            For Each strPrefix As String In New String() {"[xSalutation].", "xSalutation."}
                If strColumn.StartsWith(strPrefix, StringComparison.OrdinalIgnoreCase) Then
                    strColumn = strColumn.Substring(strPrefix.Length)
                End If
            Next
            ' The length test keeps "[]" from becoming an empty name. "[]" then fails the column
            ' match below like any other unknown name.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            ' The match ignores case, but the spelling taken from astrColumns is what gets
            ' written. "salutationid" therefore comes out as "[SalutationID]".
            Dim strMatch As String = Nothing
            For Each strKnown As String In astrColumns
                If String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase) Then
                    strMatch = strKnown
                End If
            Next
            ' An unknown column rejects the whole sort string, not just the one term.
            If strMatch Is Nothing Then
                Throw New ArgumentException("Invalid sort column: " & strOrderBy, "strOrderBy")
            End If

            ' Get the sort direction
            Dim strDirection As String = String.Empty
            ' A term with no direction word gets no direction in the output, leaving SQL Server's
            ' ascending default.
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    Throw New ArgumentException("Invalid sort direction: " & strOrderBy, "strOrderBy")
                End If
            End If

            ' The column is re-bracketed whatever form the caller used. Only names from
            ' astrColumns and the fixed words ASC or DESC are ever added to the command text here.
            lstTerms.Add("[" & strMatch & "]" & strDirection)
        Next

        ' Terms keep the caller's order, so the first term is the primary sort key.
        Return String.Join(", ", lstTerms)

    End Function

#End Region

End Class

#End Region
