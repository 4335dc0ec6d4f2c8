Option Explicit On
Option Infer Off
Option Strict On

'---------------------------------------------------------------------------------------
' clsDbxSalutation: Static class for database access to "xSalutation".
'---------------------------------------------------------------------------------------

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

'=======================================================================================
Partial Friend NotInheritable Class clsDbxSalutation
  '=======================================================================================

  '---------------------------------------------------------------------------------------
  ' CheckOrderBy: Rejects sort clauses containing anything other than column names,
  '   brackets, dots, commas and white space.
  '---------------------------------------------------------------------------------------
  Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
    ' The pattern allows only a comma-separated list of column names, each optionally dotted or
    ' bracketed and optionally followed by ASC or DESC. For example,
    ' "[SalutationName] DESC, [SalutationID]" passes, but
    ' "LEN(SalutationName)" fails on the parentheses. Nothing skips the check because of AndAlso,
    ' and so does an empty string.
    Dim strPart As String = "(?:\[[\w\s]+\]|\w+)"
    Dim strItem As String = strPart & "(?:\." & strPart & ")*(?:\s+(?:ASC|DESC))?"
    If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:" & strItem & "(?:\s*,\s*" & strItem & ")*)?\s*$", RegexOptions.IgnoreCase) Then
      Throw New ApplicationException("Invalid sort order.")
    End If
  End Sub

  '---------------------------------------------------------------------------------------
  ' GetDataSetLike: Retrieves records meeting specified criteria, using LIKE for string values.
  '   Ret: Dataset containing the records
  '---------------------------------------------------------------------------------------
  Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsxSalutation
    Try
      Dim lst As New List(Of String)
      Dim strTmp As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
      For Each pm As SqlParameter In aspParams
        ' The name must start with '@' because it is used both as the SQL placeholder and, once
        ' the '@' is trimmed, as the column name. This exception is raised before any connection
        ' is opened, but the general Catch below wraps it like a database error.
        If Not pm.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pm.ParameterName)
        ' Only String values switch to LIKE, so % and _ in the value act as wildcards. A string
        ' without wildcards still matches the whole column value. Every non-string value,
        ' including DBNull, is compared with '='.
        If TypeOf pm.Value Is String Then
          ' For example, "@SalutationName" with value "Mr%" gives "[SalutationName] LIKE
          ' @SalutationName". Trim removes '@' from both ends of the name.
          lst.Add("[" & pm.ParameterName.Trim("@"c) & "] LIKE " & pm.ParameterName)
        Else
          lst.Add("[" & pm.ParameterName.Trim("@"c) & "] = " & pm.ParameterName)
        End If
      Next
      ' With no parameters there is no WHERE clause and every row is returned. Several parameters
      ' narrow the result together, because the conditions are joined with AND.
      If lst.Count > 0 Then strTmp &= " WHERE " & Join(lst.ToArray, " AND ")

      Using cnSql As New SqlConnection(g_strConnectionString)
        cnSql.Open()
        Using cmSql As New SqlCommand(strTmp, cnSql)
          ' The timeout is in seconds and covers the command's execution during Fill.
          cmSql.CommandTimeout = 30
          ' An SqlParameter can belong to only one command's parameter collection at a time.
          ' Passing the same parameter objects to a second call can therefore throw, so callers
          ' should create new parameters for each call.
          cmSql.Parameters.AddRange(aspParams)
          Using adSql As New SqlDataAdapter(cmSql)
            GetDataSetLike = New clsDsxSalutation
            ' Naming the table "xSalutation" makes Fill load the rows into the data set's table of
            ' that name instead of adding a new table. The cast selects the DataSet overload of
            ' Fill.
            adSql.Fill(DirectCast(GetDataSetLike, DataSet), "xSalutation")
          End Using
        End Using
        cnSql.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' This Catch must stay before the general Catch so a thread abort propagates unwrapped
      ' rather than becoming an ApplicationException.
      Throw 'Ignore this exception, which is thrown when a thread is terminated.

    Catch ex As Exception
      ' Every other failure is rethrown as an ApplicationException with the original kept as
      ' InnerException. Callers looking for an SqlException must therefore inspect InnerException.
      Throw New ApplicationException("clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
    End Try
  End Function

  '---------------------------------------------------------------------------------------
  ' GetDataSetLikeSort: Retrieves records meeting specified criteria, using LIKE for string values.
  '   Ret: Dataset containing the records, in the order specified
  '---------------------------------------------------------------------------------------
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsxSalutation
    Try
      Dim lst As New List(Of String)
      Dim strTmp As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
      For Each pm As SqlParameter In aspParams
        If Not pm.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pm.ParameterName)
        If TypeOf pm.Value Is String Then
          lst.Add("[" & pm.ParameterName.Trim("@"c) & "] LIKE " & pm.ParameterName)
        Else
          lst.Add("[" & pm.ParameterName.Trim("@"c) & "] = " & pm.ParameterName)
        End If
      Next
      If lst.Count > 0 Then strTmp &= " WHERE " & Join(lst.ToArray, " AND ")
      ' The sort clause is validated before it is appended, because it goes into the SQL text and
      ' cannot be passed as a parameter.
      CheckOrderBy(strOrderBy)
      ' The ORDER BY comes after the WHERE clause, so both filter and sort apply to one query.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strTmp &= " ORDER BY " & strOrderBy

      Using cnSql As New SqlConnection(g_strConnectionString)
        cnSql.Open()
        Using cmSql As New SqlCommand(strTmp, cnSql)
          cmSql.CommandTimeout = 30
          cmSql.Parameters.AddRange(aspParams)
          Using adSql As New SqlDataAdapter(cmSql)
            GetDataSetLikeSort = New clsDsxSalutation
            adSql.Fill(DirectCast(GetDataSetLikeSort, DataSet), "xSalutation")
          End Using
        End Using
        cnSql.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Ignore this exception, which is thrown when a thread is terminated.

    Catch ex As Exception
      Throw New ApplicationException("clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
    End Try
  End Function

  '---------------------------------------------------------------------------------------
  ' GetDataSet: Retrieves records meeting specified criteria.
  '   Ret: Dataset containing the records
  '---------------------------------------------------------------------------------------
  Friend Shared Function GetDataSet(ByVal lngSalutationID As Long) As clsDsxSalutation
    Try
      ' The ID is passed as a parameter, so this query text is fixed and needs no validation.
      Dim strTmp As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] WHERE [SalutationID] = @SalutationID"
      Using cnSql As New SqlConnection(g_strConnectionString)
        cnSql.Open()
        Using cmSql As New SqlCommand(strTmp, cnSql)
          cmSql.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the Long, which maps to bigint.
          cmSql.Parameters.AddWithValue("@SalutationID", lngSalutationID)
          Using adSql As New SqlDataAdapter(cmSql)
            GetDataSet = New clsDsxSalutation
            adSql.Fill(DirectCast(GetDataSet, DataSet), "xSalutation")
          End Using
        End Using
        cnSql.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Ignore this exception, which is thrown when a thread is terminated.

    Catch ex As Exception
      Throw New ApplicationException("clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
    End Try
  End Function

  '---------------------------------------------------------------------------------------
  ' GetDataSetSort: Retrieves records meeting specified criteria.
  '   Ret: Dataset containing the records, in the order specified
  '---------------------------------------------------------------------------------------
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngSalutationID As Long) As clsDsxSalutation
    Try
      ' The check runs before the query text is built, so a rejected sort clause never reaches the
      ' server.
      CheckOrderBy(strOrderBy)
      Dim strTmp As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] WHERE [SalutationID] = @SalutationID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
      Using cnSql As New SqlConnection(g_strConnectionString)
        cnSql.Open()
        Using cmSql As New SqlCommand(strTmp, cnSql)
          cmSql.CommandTimeout = 30
          cmSql.Parameters.AddWithValue("@SalutationID", lngSalutationID)
          Using adSql As New SqlDataAdapter(cmSql)
            GetDataSetSort = New clsDsxSalutation
            adSql.Fill(DirectCast(GetDataSetSort, DataSet), "xSalutation")
          End Using
        End Using
        cnSql.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Ignore this exception, which is thrown when a thread is terminated.

    Catch ex As Exception
      Throw New ApplicationException("clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
    End Try
  End Function

  '---------------------------------------------------------------------------------------
  ' GetRecord: Retrieves records meeting specified criteria.
  '   Ret: Dataset containing the record
  '---------------------------------------------------------------------------------------
  Friend Shared Function GetRecord(ByVal lngSalutationID As Long) As clsDsxSalutation
    Try
      Dim strTmp As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] WHERE [SalutationID] = @SalutationID"
      Using cnSql As New SqlConnection(g_strConnectionString)
        cnSql.Open()
        Using cmSql As New SqlCommand(strTmp, cnSql)
          cmSql.CommandTimeout = 30
          cmSql.Parameters.AddWithValue("@SalutationID", lngSalutationID)
          Using adSql As New SqlDataAdapter(cmSql)
            GetRecord = New clsDsxSalutation
            adSql.Fill(DirectCast(GetRecord, DataSet), "xSalutation")
          End Using
        End Using
        cnSql.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Ignore this exception, which is thrown when a thread is terminated.

    Catch ex As Exception
      Throw New ApplicationException("clsDbxSalutation.GetRecord: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
    End Try
  End Function

  '---------------------------------------------------------------------------------------
  ' GetRecord: Retrieves a record meeting specified criteria.
  '   Ret: Dataset containing the record
  '---------------------------------------------------------------------------------------
  Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsxSalutation
    Try
      Dim lst As New List(Of String)
      Dim strTmp As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
      For Each pm As SqlParameter In aspParams
        If Not pm.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pm.ParameterName)
        ' Unlike the Like variants, every value here is compared with '=', including strings, so %
        ' and _ match literally.
        lst.Add("[" & pm.ParameterName.Trim("@"c) & "] = " & pm.ParameterName)
      Next
      If lst.Count > 0 Then strTmp &= " WHERE " & Join(lst.ToArray, " AND ")

      Using cnSql As New SqlConnection(g_strConnectionString)
        cnSql.Open()
        Using cmSql As New SqlCommand(strTmp, cnSql)
          cmSql.CommandTimeout = 30
          cmSql.Parameters.AddRange(aspParams)
          Using adSql As New SqlDataAdapter(cmSql)
            GetRecord = New clsDsxSalutation
            adSql.Fill(DirectCast(GetRecord, DataSet), "xSalutation")
          End Using
        End Using
        cnSql.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Ignore this exception, which is thrown when a thread is terminated.

    Catch ex As Exception
      Throw New ApplicationException("clsDbxSalutation.GetRecord: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
    End Try
  End Function

  '---------------------------------------------------------------------------------------
  ' GetRecordLike: Retrieves a record meeting specified criteria, using LIKE for string values.
  '   Ret: Dataset containing the record
  '---------------------------------------------------------------------------------------
  Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsxSalutation
    Try
      Dim lst As New List(Of String)
      Dim strTmp As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
      For Each pm As SqlParameter In aspParams
        If Not pm.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pm.ParameterName)
        If TypeOf pm.Value Is String Then
          lst.Add("[" & pm.ParameterName.Trim("@"c) & "] LIKE " & pm.ParameterName)
        Else
          lst.Add("[" & pm.ParameterName.Trim("@"c) & "] = " & pm.ParameterName)
        End If
      Next
      If lst.Count > 0 Then strTmp &= " WHERE " & Join(lst.ToArray, " AND ")

      Using cnSql As New SqlConnection(g_strConnectionString)
        cnSql.Open()
        Using cmSql As New SqlCommand(strTmp, cnSql)
          cmSql.CommandTimeout = 30
          cmSql.Parameters.AddRange(aspParams)
          Using adSql As New SqlDataAdapter(cmSql)
            GetRecordLike = New clsDsxSalutation
            adSql.Fill(DirectCast(GetRecordLike, DataSet), "xSalutation")
          End Using
        End Using
        cnSql.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Ignore this exception, which is thrown when a thread is terminated.

    Catch ex As Exception
      Throw New ApplicationException("clsDbxSalutation.GetRecord: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
    End Try
  End Function

  '---------------------------------------------------------------------------------------
  ' GetDataRow: Retrieve the first record meeting specified criteria.
  '   Ret: DataRow containing the first record, or Nothing if no matching record
  '---------------------------------------------------------------------------------------
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrxSalutation
    ' Nothing is returned when no row matches. Errors are not signalled by Nothing; they still
    ' raise an ApplicationException.
    GetDataRow = Nothing
    Try
      Dim strTmp As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

      ' The caller owns scConnection, and it is not disposed here. Fill opens the connection if it
      ' is closed and closes it again afterwards. An open connection is left open, so this can run
      ' inside the caller's wider work on that connection.
      Using cmSql As New SqlCommand(strTmp, scConnection)
        cmSql.CommandTimeout = 30
        Using adSql As New SqlDataAdapter(cmSql)
          Using dtTmp As New clsDtxSalutation
            ' Without a table name, Fill loads straight into this typed table.
            adSql.Fill(DirectCast(dtTmp, DataTable))
            ' Without an ORDER BY, the first row is whichever row the server returns first. The
            ' cast requires the table to hold rows of type clsDrxSalutation.
            If dtTmp.Rows.Count > 0 Then GetDataRow = DirectCast(dtTmp.Rows(0), clsDrxSalutation)
          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Ignore this exception, which is thrown when a thread is terminated.

    Catch ex As Exception
      Throw New ApplicationException("clsDbxSalutation.GetDataRow: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
    End Try
  End Function

  '---------------------------------------------------------------------------------------
  ' GetDataRow: Retrieve the first record meeting specified criteria.
  '   Ret: DataRow containing the first record, or Nothing if no matching record
  '---------------------------------------------------------------------------------------
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrxSalutation
    ' Nothing is returned when no row matches all the given parameters. With no parameters, the
    ' first row of the whole table is returned.
    GetDataRow = Nothing
    Try
      Dim lst As New List(Of String)
      Dim strTmp As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
      For Each pm As SqlParameter In aspParams
        If Not pm.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pm.ParameterName)
        ' Each parameter becomes an equality condition on the column named after it, without the
        ' '@'.
        lst.Add("[" & pm.ParameterName.Trim("@"c) & "] = " & pm.ParameterName)
      Next
      If lst.Count > 0 Then strTmp &= " WHERE " & Join(lst.ToArray, " AND ")

      Using cmSql As New SqlCommand(strTmp, scConnection)
        cmSql.CommandTimeout = 30
        ' The parameters join this command's collection and stay attached to it, so each call
        ' needs its own parameter objects.
        cmSql.Parameters.AddRange(aspParams)
        Using adSql As New SqlDataAdapter(cmSql)
          Using dtTmp As New clsDtxSalutation
            adSql.Fill(DirectCast(dtTmp, DataTable))
            If dtTmp.Rows.Count > 0 Then GetDataRow = DirectCast(dtTmp.Rows(0), clsDrxSalutation)
          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Ignore this exception, which is thrown when a thread is terminated.

    Catch ex As Exception
      Throw New ApplicationException("clsDbxSalutation.GetDataRow: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
    End Try
  End Function

  '---------------------------------------------------------------------------------------
  ' GetDataRowLike: Retrieves the first record meeting specified criteria, using LIKE for string values.
  '   Ret: DataRow containing the first record, or Nothing if no matching record
  '---------------------------------------------------------------------------------------
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrxSalutation
    ' Nothing is returned when no row matches the given criteria.
    GetDataRowLike = Nothing
    Try
      Dim lst As New List(Of String)
      Dim strTmp As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
      For Each pm As SqlParameter In aspParams
        ' The name after '@' must match a column in xSalutation, or the query fails on the server
        ' and the error is wrapped below.
        If Not pm.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pm.ParameterName)
        ' String values use LIKE, so wildcards in the value can match several rows; only the first
        ' is returned.
        If TypeOf pm.Value Is String Then
          lst.Add("[" & pm.ParameterName.Trim("@"c) & "] LIKE " & pm.ParameterName)
        Else
          lst.Add("[" & pm.ParameterName.Trim("@"c) & "] = " & pm.ParameterName)
        End If
      Next
      If lst.Count > 0 Then strTmp &= " WHERE " & Join(lst.ToArray, " AND ")

      Using cmSql As New SqlCommand(strTmp, scConnection)
        cmSql.CommandTimeout = 30
        cmSql.Parameters.AddRange(aspParams)
        Using adSql As New SqlDataAdapter(cmSql)
          Using dtTmp As New clsDtxSalutation
            adSql.Fill(DirectCast(dtTmp, DataTable))
            If dtTmp.Rows.Count > 0 Then GetDataRowLike = DirectCast(dtTmp.Rows(0), clsDrxSalutation)
          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Ignore this exception, which is thrown when a thread is terminated.

    Catch ex As Exception
      Throw New ApplicationException("clsDbxSalutation.GetDataRow: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
    End Try
  End Function

  '---------------------------------------------------------------------------------------
  ' GetDataRow: Retrieve the first record meeting specified criteria.
  '   Ret: DataRow containing the first record, or Nothing if no matching record
  '---------------------------------------------------------------------------------------
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngSalutationID As Long) As clsDrxSalutation
    GetDataRow = Nothing
    Try
      Dim strTmp As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] WHERE [SalutationID] = @SalutationID"

      Using cmSql As New SqlCommand(strTmp, scConnection)
        cmSql.CommandTimeout = 30
        ' The ID is typed as Long here, so the parameter is sent as bigint.
        cmSql.Parameters.AddWithValue("@SalutationID", lngSalutationID)
        Using adSql As New SqlDataAdapter(cmSql)
          Using dtTmp As New clsDtxSalutation
            adSql.Fill(DirectCast(dtTmp, DataTable))
            ' At most one row matches a given ID only if SalutationID is unique; in any case only
            ' the first row is returned.
            If dtTmp.Rows.Count > 0 Then GetDataRow = DirectCast(dtTmp.Rows(0), clsDrxSalutation)
          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Ignore this exception, which is thrown when a thread is terminated.

    Catch ex As Exception
      Throw New ApplicationException("clsDbxSalutation.GetDataRow: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
    End Try
  End Function

  '---------------------------------------------------------------------------------------
  ' GetDataTable: Retrieves records meeting specified criteria.
  '   Ret: Datatable containing the records
  '---------------------------------------------------------------------------------------
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtxSalutation
    Try
      Dim strTmp As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

      ' The caller's connection is used as is. Fill opens a closed connection and closes it again,
      ' and leaves an open one open.
      Using cmSql As New SqlCommand(strTmp, scConnection)
        cmSql.CommandTimeout = 30
        Using adSql As New SqlDataAdapter(cmSql)
          GetDataTable = New clsDtxSalutation
          ' The typed table is created before Fill so the caller receives an empty table, not
          ' Nothing, when the table has no rows.
          adSql.Fill(DirectCast(GetDataTable, DataTable))
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Ignore this exception, which is thrown when a thread is terminated.

    Catch ex As Exception
      Throw New ApplicationException("clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
    End Try
  End Function

  '---------------------------------------------------------------------------------------
  ' GetDataTableSort: Retrieves records meeting specified criteria.
  '   Ret: Datatable containing the records, in the order specified
  '---------------------------------------------------------------------------------------
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtxSalutation
    Try
      ' Validation comes first, so an invalid sort clause fails before the command is created.
      CheckOrderBy(strOrderBy)
      Dim strTmp As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

      Using cmSql As New SqlCommand(strTmp, scConnection)
        cmSql.CommandTimeout = 30
        Using adSql As New SqlDataAdapter(cmSql)
          GetDataTableSort = New clsDtxSalutation
          adSql.Fill(DirectCast(GetDataTableSort, DataTable))
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Ignore this exception, which is thrown when a thread is terminated.

    Catch ex As Exception
      Throw New ApplicationException("clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
    End Try
  End Function

  '---------------------------------------------------------------------------------------
  ' GetDataTable: Retrieves multiple records meeting specified criteria.
  '   Ret: Datatable containing the records
  '---------------------------------------------------------------------------------------
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtxSalutation
    Try
      Dim lst As New List(Of String)
      Dim strTmp As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
      For Each pm As SqlParameter In aspParams
        If Not pm.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pm.ParameterName)
        ' All values, strings included, are matched with '='. GetDataTableLike is the variant that
        ' uses LIKE.
        lst.Add("[" & pm.ParameterName.Trim("@"c) & "] = " & pm.ParameterName)
      Next
      If lst.Count > 0 Then strTmp &= " WHERE " & Join(lst.ToArray, " AND ")

      Using cmSql As New SqlCommand(strTmp, scConnection)
        cmSql.CommandTimeout = 30
        cmSql.Parameters.AddRange(aspParams)
        Using adSql As New SqlDataAdapter(cmSql)
          GetDataTable = New clsDtxSalutation
          adSql.Fill(DirectCast(GetDataTable, DataTable))
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Ignore this exception, which is thrown when a thread is terminated.

    Catch ex As Exception
      Throw New ApplicationException("clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
    End Try
  End Function

  '---------------------------------------------------------------------------------------
  ' GetDataTableSort: Retrieves multiple records meeting specified criteria.
  '   Ret: Datatable containing the records, in the order specified
  '---------------------------------------------------------------------------------------
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtxSalutation
    Try
      Dim lst As New List(Of String)
      Dim strTmp As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
      For Each pm As SqlParameter In aspParams
        If Not pm.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pm.ParameterName)
        lst.Add("[" & pm.ParameterName.Trim("@"c) & "] = " & pm.ParameterName)
      Next
      If lst.Count > 0 Then strTmp &= " WHERE " & Join(lst.ToArray, " AND ")
      ' The sort clause is validated only after the WHERE clause is built, but always before any
      ' database access.
      CheckOrderBy(strOrderBy)
      ' If strOrderBy is Nothing or blank, it passes CheckOrderBy and ORDER BY is left out.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strTmp &= " ORDER BY " & strOrderBy

      Using cmSql As New SqlCommand(strTmp, scConnection)
        cmSql.CommandTimeout = 30
        cmSql.Parameters.AddRange(aspParams)
        Using adSql As New SqlDataAdapter(cmSql)
          GetDataTableSort = New clsDtxSalutation
          adSql.Fill(DirectCast(GetDataTableSort, DataTable))
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Ignore this exception, which is thrown when a thread is terminated.

    Catch ex As Exception
      Throw New ApplicationException("clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
    End Try
  End Function

  '---------------------------------------------------------------------------------------
  ' GetDataTableLike: Retrieves records meeting specified criteria, using LIKE for string values.
  '   Ret: Datatable containing the records
  '---------------------------------------------------------------------------------------
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtxSalutation
    Try
      Dim lst As New List(Of String)
      Dim strTmp As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
      For Each pm As SqlParameter In aspParams
        If Not pm.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pm.ParameterName)
        ' A String value means pattern matching, so to match a literal % or _ the caller must
        ' escape it in the value.
        If TypeOf pm.Value Is String Then
          lst.Add("[" & pm.ParameterName.Trim("@"c) & "] LIKE " & pm.ParameterName)
        Else
          lst.Add("[" & pm.ParameterName.Trim("@"c) & "] = " & pm.ParameterName)
        End If
      Next
      ' No parameters means no WHERE clause and the full table.
      If lst.Count > 0 Then strTmp &= " WHERE " & Join(lst.ToArray, " AND ")

      Using cmSql As New SqlCommand(strTmp, scConnection)
        cmSql.CommandTimeout = 30
        cmSql.Parameters.AddRange(aspParams)
        Using adSql As New SqlDataAdapter(cmSql)
          GetDataTableLike = New clsDtxSalutation
          adSql.Fill(DirectCast(GetDataTableLike, DataTable))
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Ignore this exception, which is thrown when a thread is terminated.

    Catch ex As Exception
      Throw New ApplicationException("clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)
    End Try
  End Function

End Class 'clsDbxSalutation
