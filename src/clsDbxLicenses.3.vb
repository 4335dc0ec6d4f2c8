Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxLicenses

    #Region " 'Reads' Functions "

    ''' <summary>
    ''' Gets the DataSet of table "xLicenses"
    ''' </summary>
    ''' <param name="strLicenseKey">Primary [LicenseKey] field to find.</param>
    ''' <returns>DataSet of the resulting table.</returns>
    ''' <remarks>This function returns the whole record of the selected ID.</remarks>
    Friend Shared Function GetDataSet(ByVal strLicenseKey As String) As clsDsxLicenses
        Try
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey"
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    ' Each command may run for thirty seconds; a longer query fails with a timeout
                    ' error that is wrapped below.
                    cm.CommandTimeout = 30
                    ' A key that matches no row gives an empty table, not an error. If
                    ' strLicenseKey is Nothing the parameter carries no value and SQL Server
                    ' rejects the command, which comes back through the catch below.
                    cm.Parameters.AddWithValue("@LicenseKey", strLicenseKey)
                    Using da As New SqlDataAdapter(cm)
                        GetDataSet = New clsDsxLicenses()
                        ' Filling under the name "xLicenses" puts the rows into that table of the
                        ' typed data set; a different name would make Fill add a separate table.
                        da.Fill(GetDataSet, "xLicenses")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Every other failure, including connection, timeout and SQL errors, becomes an
            ' ApplicationException. Its message names the table, and its InnerException keeps the
            ' original error.
            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSet


    ''' <summary>
    ''' Gets the DataSet of table "xLicenses" sorted
    ''' </summary>
    ''' <param name="strOrderBy">String containing the column names to order by. Include ",DESC" postfixes.</param>
    ''' <param name="strLicenseKey">Primary [LicenseKey] field to find.</param>
    ''' <returns>DataSet of the resulting table.</returns>
    ''' <remarks>This function returns the whole record of the selected ID. All records are sorted.</remarks> 
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal strLicenseKey As String) As clsDsxLicenses
        Try
            ' The sort text cannot be passed as a parameter, so it is checked by
            ' ValidateOrderByClause before being joined into the SQL.
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & ValidateOrderByClause(strOrderBy))
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddWithValue("@LicenseKey", strLicenseKey)
                    Using da As New SqlDataAdapter(cm)
                        GetDataSetSort = New clsDsxLicenses()
                        da.Fill(GetDataSetSort, "xLicenses")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetSort

    ''' <summary>
    ''' Gets the DataSet of table "xLicenses"
    ''' </summary>
    ''' <param name="strLicenseKey">Primary [LicenseKey] field to find.</param>
    ''' <returns>DataSet of the resulting table.</returns>
    ''' <remarks>This function returns the whole record of the selected ID.</remarks>
    Friend Shared Function GetRecord(ByVal strLicenseKey As String) As clsDsxLicenses
        Try
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey"
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddWithValue("@LicenseKey", strLicenseKey)
                    Using da As New SqlDataAdapter(cm)
                        GetRecord = New clsDsxLicenses()
                        da.Fill(GetRecord, "xLicenses")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetRecord: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetRecord

    ''' <summary>
    ''' Gets the DataSet of table "xLicenses"
    ''' </summary>
    ''' <param name="aspParams">array of SqlParameters that resreict what records are selected.</param>
    ''' <returns>DataSet of the resulting table.</returns>
    ''' <remarks>This function returns the whole record of the selected ID.</remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams As SqlParameter()) As clsDsxLicenses
        ' An empty parameter list returns every row, each as part of a new data set.
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"
            For Each p As SqlParameter In aspParams
                ' The parameter name is both the column name and the SQL placeholder. It must
                ' start with "@", and the rest must match a column of [xLicenses] exactly.
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' Example: "@LicenseValue" yields "[LicenseValue] = @LicenseValue". Trim removes
                ' "@" from both ends of the name, not just the front.
                lstParams.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next
            If lstParams.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy every parameter. With no
                ' parameters there is no WHERE and every row of the table is returned.
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    ' These are the same parameter objects whose names were written into the WHERE
                    ' text, so every placeholder gets its value. A SqlParameter can belong to only
                    ' one command's collection at a time, so pass new parameter objects on each
                    ' call.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        GetRecord = New clsDsxLicenses()
                        da.Fill(GetRecord, "xLicenses")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetRecord: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetRecord

    ''' <summary>
    ''' Gets the DataSet of table "xLicenses" where String type parameters use a %Like% filter.
    ''' </summary>
    ''' <param name="aspParams">array of SqlParameters that resreict what records are selected.</param>
    ''' <returns>DataSet of the resulting table.</returns>
    ''' <remarks>This function returns the whole record of the selected ID.</remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlParameter()) As clsDsxLicenses
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' Only a String value switches to LIKE. DBNull, numbers and dates keep "=". No "%"
                ' is added here, so the caller puts wildcards in the value, e.g. "%ABC%" to find
                ' text containing ABC. Without wildcards LIKE compares the whole text, with "_"
                ' and "[" still acting as patterns.
                If TypeOf p.Value Is String Then
                    lstParams.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                Else
                    lstParams.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            Using cn As New SqlConnection(g_strConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        GetRecordLike = New clsDsxLicenses()
                        da.Fill(GetRecordLike, "xLicenses")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetRecord: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetRecordLike

    ''' <summary>
    ''' Gets the first DataRow of table "xLicenses"
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <returns>DataRow of the resulting table.</returns>
    ''' <remarks>This function uses an open connection passed as a parameter.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrxLicenses
        ' Stays Nothing when the table is empty, so callers must check for Nothing before using
        ' the row.
        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"
            ' The connection belongs to the caller and is not disposed here. SqlDataAdapter.Fill
            ' opens a closed connection for the call and closes it again, and leaves an open
            ' connection open.
            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                Using da As New SqlDataAdapter(cm)
                    Using dt As New clsDtxLicenses
                        da.Fill(dt)
                        ' Without ORDER BY the database decides which row comes first, so with
                        ' several rows this can be any of them.
                        If dt.Rows.Count > 0 Then GetDataRow = CType(dt.Rows(0), clsDrxLicenses)
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataRow: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetDataRow

    ''' <summary>
    ''' Gets the first DataRow of table "xLicenses"
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="aspParams">array of SqlParameters that resreict what records are selected.</param>
    ''' <returns>DataRow of the resulting table.</returns>
    ''' <remarks>This function uses an open connection passed as a parameter.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDrxLicenses
        ' Stays Nothing when no row matches the filter.
        GetDataRow = Nothing
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                lstParams.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cm)
                    Using dt As New clsDtxLicenses
                        da.Fill(dt)
                        ' Only the first matching row is returned; any further matches are
                        ' dropped, in no set order.
                        If dt.Rows.Count > 0 Then GetDataRow = CType(dt.Rows(0), clsDrxLicenses)
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataRow: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetDataRow

    ''' <summary>
    ''' Gets the first DataRow of table "xLicenses" having String type parameters use a %Like% filter.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="aspParams">array of SqlParameters that resreict what records are selected.</param>
    ''' <returns>DataRow of the resulting table.</returns>
    ''' <remarks>This function uses an open connection passed as a parameter.</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDrxLicenses
        ' Stays Nothing when no row matches the filter.
        GetDataRowLike = Nothing
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                If TypeOf p.Value Is String Then
                    lstParams.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                Else
                    lstParams.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cm)
                    Using dt As New clsDtxLicenses
                        da.Fill(dt)
                        ' LIKE filters can match many rows; only the first is returned, and
                        ' without ORDER BY which one is not fixed.
                        If dt.Rows.Count > 0 Then GetDataRowLike = CType(dt.Rows(0), clsDrxLicenses)
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataRow: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetDataRowLike

    ''' <summary>
    ''' Gets the first DataRow of table "xLicenses"
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="strLicenseKey">Primary [LicenseKey] field to find.</param>
    ''' <returns>DataRow of the resulting table.</returns>
    ''' <remarks>This function uses an open connection passed as a parameter.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal strLicenseKey As String) As clsDrxLicenses
        ' Stays Nothing when the key is not found.
        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey"
            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.AddWithValue("@LicenseKey", strLicenseKey)
                Using da As New SqlDataAdapter(cm)
                    Using dt As New clsDtxLicenses
                        da.Fill(dt)
                        ' LicenseKey is documented as the primary field, so at most one row is
                        ' expected here.
                        If dt.Rows.Count > 0 Then GetDataRow = CType(dt.Rows(0), clsDrxLicenses)
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataRow: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetDataRow

    ''' <summary>
    ''' Gets the DataTable of table "xLicenses"
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <returns>DataTable of the resulting table.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtxLicenses
        Try
            ' No filter is applied, so every row of the table is read into a new table on each
            ' call.
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"
            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                Using da As New SqlDataAdapter(cm)
                    GetDataTable = New clsDtxLicenses()
                    da.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTable

    ''' <summary>
    ''' Gets the DataTable of table "xLicenses" sorted
    ''' </summary>
    ''' <param name="strOrderBy">String containing the column names to order by.
    ''' Include ",DESC" postfixes.</param>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <returns>DataTable of the resulting table.</returns>
    ''' <remarks>All records are sorted.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtxLicenses
        Try
            ' All rows are read and sorted by the checked clause.
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & ValidateOrderByClause(strOrderBy))
            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                Using da As New SqlDataAdapter(cm)
                    GetDataTableSort = New clsDtxLicenses()
                    da.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableSort

    ''' <summary>
    ''' Gets the DataTable of table "xLicenses"
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="aspParams">array of SqlParameters that resreict what records are selected.</param>
    ''' <returns>DataTable of the resulting table.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtxLicenses
        ' An empty parameter list returns the whole table, like the overload without parameters.
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                lstParams.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cm)
                    GetDataTable = New clsDtxLicenses()
                    da.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTable

    ''' <summary>
    ''' Gets the DataTable of table "xLicenses" sorted
    ''' </summary>
    ''' <param name="strOrderBy">String containing the column names to order by. 
    ''' Include ",DESC" postfixes.</param>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="aspParams">array of SqlParameters that resreict what records are selected.</param>
    ''' <returns>DataTable of the resulting table.</returns>
    ''' <remarks>All records are sorted.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtxLicenses
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                lstParams.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE text, so it is appended only after the filter has
            ' been built.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & ValidateOrderByClause(strOrderBy)
            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cm)
                    GetDataTableSort = New clsDtxLicenses()
                    da.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableSort

    ''' <summary>
    ''' Gets the DataTable of table "xLicenses" where String type parameters use a %Like% filter.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="aspParams">array of SqlParameters that resreict what records are selected.
    ''' Those of type String will search using a %Like% filter.</param>
    ''' <returns>DataTable of the resulting table.</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtxLicenses
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' Same rule as GetRecordLike: strings use LIKE with wildcards supplied by the
                ' caller, and other values use "=".
                If TypeOf p.Value Is String Then
                    lstParams.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                Else
                    lstParams.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cm)
                    GetDataTableLike = New clsDtxLicenses()
                    da.Fill(GetDataTableLike)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableLike

    ''' <summary>
    ''' Gets the DataTable of table "xLicenses" sorted
    ''' </summary>
    ''' <param name="strOrderBy">String containing the column names to order by. 
    ''' Include ",DESC" postfixes.</param>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="aspParams">array of SqlParameters that resreict what records are selected.
    ''' Those of type String will search using a %Like% filter.</param>
    ''' <returns>DataTable of the resulting table.</returns>
    ''' <remarks>All records are sorted.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtxLicenses
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' Same rule as GetRecordLike: strings use LIKE with wildcards supplied by the
                ' caller, and other values use "=".
                If TypeOf p.Value Is String Then
                    lstParams.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                Else
                    lstParams.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            ' As in GetDataTableSort, the sort is appended after the WHERE text so the SQL keeps
            ' its required order.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & ValidateOrderByClause(strOrderBy)
            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cm)
                    GetDataTableLikeSort = New clsDtxLicenses()
                    da.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableLikeSort

    ''' <summary>
    ''' Gets the DataTable of table "xLicenses"
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="strLicenseKey">Primary [LicenseKey] field to find.</param>
    ''' <returns>DataTable of the resulting table.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal strLicenseKey As String) As clsDtxLicenses
        Try
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey"
            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.AddWithValue("@LicenseKey", strLicenseKey)
                Using da As New SqlDataAdapter(cm)
                    GetDataTable = New clsDtxLicenses()
                    da.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTable

    ''' <summary>
    ''' Gets the DataTable of table "xLicenses" sorted
    ''' </summary>
    ''' <param name="strOrderBy">String containing the column names to order by.
    ''' Include ",DESC" postfixes.</param>
    ''' <param name="scConnection">SqlConnection to use.</param>
    ''' <param name="strLicenseKey">Primary [LicenseKey] field to find.</param>
    ''' <returns>DataTable of the resulting table.</returns>
    ''' <remarks>All records are sorted.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strLicenseKey As String) As clsDtxLicenses
        Try
            ' Sorting applies to the rows matching the key, which is expected to be at most one.
            Dim strSQL As String = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & ValidateOrderByClause(strOrderBy))
            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.AddWithValue("@LicenseKey", strLicenseKey)
                Using da As New SqlDataAdapter(cm)
                    GetDataTableSort = New clsDtxLicenses()
                    da.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableSort 

    ''' <summary>
    ''' Checks that an ORDER BY clause holds only column names, commas and sort keywords.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to check.</param>
    ''' <returns>The unchanged clause.</returns>
    Private Shared Function ValidateOrderByClause(ByVal strOrderBy As String) As String
        ' Allowed characters are letters, digits, underscore, whitespace, commas, dots and square
        ' brackets. "[LicenseDate] DESC, [LicenseKey]" passes, but any quote, semicolon, dash or
        ' parenthesis is rejected. Each comma-separated item must be a column name, optionally
        ' followed by ASC or DESC; whether the names are real columns is not checked.
        ' A null or empty clause skips the check and is returned as it is.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?\s*(?:,\s*(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        Return strOrderBy
    End Function 'ValidateOrderByClause

    #End Region

End Class 'clsDbxLicenses
