' Reads rows of the xStates table (StateID and StateName) from SQL Server and returns them as a
' typed dataset, a typed table, or the first typed row. Overloads that take a ParamArray of
' SqlParameters build their WHERE clause from each parameter's name: the "@" is stripped to get
' the column, and the terms are joined with AND. The Like variants compare string values with LIKE
' and all other values with =, and the Sort variants append an ORDER BY that must first pass
' SafeOrderBy. The DataSet methods open and close their own connection from g_strConnectionString,
' while the DataRow and DataTable methods run on a connection the caller passes in. Every method
' wraps any failure except ThreadAbortException in an ApplicationException and keeps the original
' as the inner exception.
Partial Friend NotInheritable Class clsDbxStates

#Region "Select"

#Region "DataSet"

  '''<summary>Create and returns a data setcontaining all StateID, StateName.</summary>
  '''<param name="aspParams">SqlParamererCollection for WHERE clause.</param>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxStates
    ' The Try covers building the SQL as well as running it, so the "@" check below and
    ' SafeOrderBy's rejection are also caught and rewrapped with this method's error message.
    Try
      'build SQL statement

      Dim spParam As SqlClient.SqlParameter
      ' Holds one predicate per parameter. For @StateName = "N%" and @StateID = 5, the loop
      ' produces "[StateName] LIKE @StateName" and "[StateID] = @StateID", which are later joined
      ' with " AND ".
      Dim aWhere As New List(Of String)
      Dim strSql As String = "SELECT [StateID], [StateName] FROM [xStates]"

      For Each spParam In aspParams
        ' The column name is taken from the parameter name, so a name without the "@" prefix would
        ' not match its placeholder. Rejecting it here stops the query before any connection is
        ' opened.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Only values typed as String use LIKE. A Nothing, DBNull or numeric value falls to "=".
        ' The code adds no wildcards, so the caller must put any % or _ into the value.
        If TypeOf spParam.Value Is String Then
          ' Trim("@"c) removes "@" from both ends, so "@StateName" becomes the column [StateName]
          ' and the original name stays as the placeholder.
          aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next spParam

      ' With no parameters no WHERE clause is added, so every row of xStates is returned.
      If aWhere.Count > 0 Then strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
      ' ORDER BY must follow WHERE in the statement. SafeOrderBy throws on Nothing or malformed
      ' text, so this overload always needs a valid sort list.
      strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

      ' Each call gets its own connection, and the Using block disposes it even when Fill throws.
      Using cnSql As New SqlClient.SqlConnection(g_strConnectionString)
        cnSql.Open()
        Using cmdSql As New SqlClient.SqlCommand(strSql, cnSql)
          ' Allows 30 seconds before the command times out.
          cmdSql.CommandTimeout = 30

          ' The caller's own SqlParameter objects are attached to the command, so their names must
          ' match the placeholders built in the loop above.
          cmdSql.Parameters.AddRange(aspParams)

          Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
            ' Assigning to the function name sets the return value. A fresh typed dataset is
            ' created on every call.
            GetDataSetLikeSort = New clsDsxStates
            ' Naming the table "xStates" lets Fill load the rows into the typed dataset's table of
            ' that name. An empty result leaves that table empty instead of returning Nothing.
            daSql.Fill(GetDataSetLikeSort, "xStates")
          End Using
        End Using
        cnSql.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The message always names GetDataSet. The original exception is kept as InnerException for
      ' diagnosis.
      Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function

  '''<summary>Create and returns a data setcontaining all StateID, StateName for a specific xStates table row.</summary>
  '''<param name="lngStateID">StateID primary key used to retrieve row.</param>
  Friend Shared Function GetDataSet(ByVal lngStateID As Long) As clsDsxStates
    ' Looks up rows by StateID using the fixed statement below. If no row matches, the result is a
    ' dataset with an empty xStates table.
    Try
      'build SQL statement
      Dim strSql As String = "SELECT " _
          & "[StateID], " _
          & "[StateName] " _
        & "FROM [xStates] " _
        & "WHERE [StateID] = @StateID"

      Using cnSql As New SqlClient.SqlConnection(g_strConnectionString)
        cnSql.Open()
        Using cmdSql As New SqlClient.SqlCommand(strSql, cnSql)
          cmdSql.CommandTimeout = 30

          ' AddWithValue infers the SQL type from the Long argument, so @StateID is sent as a
          ' 64-bit integer.
          cmdSql.Parameters.AddWithValue("@StateID", lngStateID)

          Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
            GetDataSet = New clsDsxStates
            daSql.Fill(GetDataSet, "xStates")
          End Using
        End Using
        cnSql.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function

  '''<summary>Create and returns a data setcontaining all StateID, StateName for a specific xStates table row.</summary>
  '''<param name="strOrderBy">Column name(s) to order the DataSet by.</param>
  '''<param name="lngStateID">StateID primary key used to retrieve row.</param>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngStateID As Long) As clsDsxStates
    ' Same lookup as GetDataSet but with an ORDER BY. SafeOrderBy runs while the string is being
    ' built, inside the Try, so an invalid sort list comes back wrapped with the GetDataSet
    ' message.
    Try
      'build SQL statement
      Dim strSql As String = "SELECT " _
          & "[StateID], " _
          & "[StateName] " _
        & "FROM [xStates] " _
        & "WHERE [StateID] = @StateID" _
        & " ORDER BY " & SafeOrderBy(strOrderBy)

      Using cnSql As New SqlClient.SqlConnection(g_strConnectionString)
        cnSql.Open()
        Using cmdSql As New SqlClient.SqlCommand(strSql, cnSql)
          cmdSql.CommandTimeout = 30

          cmdSql.Parameters.AddWithValue("@StateID", lngStateID)

          Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
            GetDataSetSort = New clsDsxStates
            daSql.Fill(GetDataSetSort, "xStates")
          End Using
        End Using
        cnSql.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxStates.GetDataSet: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function

  '''<summary>Create and returns the Typed DataSet containing a specific xStates record.</summary>
  '''<param name="lngStateID">xStates StateID used to retrieve record.</param>
  Friend Shared Function GetRecord(ByVal lngStateID As Long) As clsDsxStates
    ' Runs the same single-key query as GetDataSet and returns the same typed dataset. The only
    ' difference is that failures are reported under the GetRecord name.
    Try
      'build SQL statement
      Dim strSql As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID"

      Using cnSql As New SqlClient.SqlConnection(g_strConnectionString)
        cnSql.Open()
        Using cmdSql As New SqlClient.SqlCommand(strSql, cnSql)
          cmdSql.CommandTimeout = 30

          cmdSql.Parameters.AddWithValue("@StateID", lngStateID)

          Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
            GetRecord = New clsDsxStates
            daSql.Fill(GetRecord, "xStates")
          End Using
        End Using
        cnSql.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxStates.GetRecord: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function

  '''<summary>Create and returns the Typed DataSet containing a specific xStates record.</summary>
  '''<param name="aspParams">Array of SqlParameters used to retrieve record.</param>
  Friend Shared Function GetRecord(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxStates
    ' Every parameter becomes an equality test, even for strings, so a value such as "N%" matches
    ' only that literal text.
    Try
      'build SQL statement
      Dim spParam As SqlClient.SqlParameter
      Dim aWhere As New List(Of String)
      Dim strSql As String = "SELECT [StateID], [StateName] FROM [xStates]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Example: parameters @StateID and @StateName produce "WHERE [StateID] = @StateID AND
        ' [StateName] = @StateName".
        aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next spParam

      ' If the ParamArray is empty, the query has no filter and returns all rows.
      If aWhere.Count > 0 Then strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")

      Using cnSql As New SqlClient.SqlConnection(g_strConnectionString)
        cnSql.Open()
        Using cmdSql As New SqlClient.SqlCommand(strSql, cnSql)
          cmdSql.CommandTimeout = 30

          cmdSql.Parameters.AddRange(aspParams)

          Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
            GetRecord = New clsDsxStates
            daSql.Fill(GetRecord, "xStates")
          End Using
        End Using
        cnSql.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxStates.GetRecord: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function

  '''<summary>Create and returns the Typed DataSet containing a specific xStates record.</summary>
  '''<param name="aspParams">Array of SqlParameters used to retrieve record.</param>
  Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxStates
    ' Like GetRecord with parameters, except that string values are matched with LIKE. Its error
    ' message reuses the GetRecord name.
    Try
      'build SQL statement
      Dim spParam As SqlClient.SqlParameter
      Dim aWhere As New List(Of String)
      Dim strSql As String = "SELECT [StateID], [StateName] FROM [xStates]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' String values use LIKE and anything else uses "=". The same ParamArray can therefore mix
        ' a name pattern with an exact StateID.
        If TypeOf spParam.Value Is String Then
          aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next spParam

      If aWhere.Count > 0 Then strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")

      Using cnSql As New SqlClient.SqlConnection(g_strConnectionString)
        cnSql.Open()
        Using cmdSql As New SqlClient.SqlCommand(strSql, cnSql)
          cmdSql.CommandTimeout = 30

          cmdSql.Parameters.AddRange(aspParams)

          Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
            GetRecordLike = New clsDsxStates
            daSql.Fill(GetRecordLike, "xStates")
          End Using
        End Using
        cnSql.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxStates.GetRecord: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function

#End Region

#Region "DataRow"

  '''<summary>Returns the first xStates record as a DataRow.</summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDbxStates.clsDrxStates
    ' Starting from Nothing means a query that returns no rows makes the method return Nothing.
    ' Callers must check for that case.
    GetDataRow = Nothing
    Try
      'build SQL statement
      Dim strSql As String = "SELECT [StateID], [StateName] FROM [xStates]"

      ' Runs on the caller's connection. SqlDataAdapter.Fill opens a closed connection and closes
      ' it again afterwards, while an already open connection is left open.
      Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 30

        Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
          ' The rows are loaded into a temporary typed table, and only its first row is returned
          ' to the caller.
          Using dtStates As New clsDtxStates
            daSql.Fill(dtStates)
            ' The statement has no ORDER BY, so the server decides which row comes first. The cast
            ' works because the typed table creates typed rows.
            If dtStates.Rows.Count > 0 Then GetDataRow = CType(dtStates.Rows(0), clsDrxStates)
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxStates.GetDataRow: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function

  '''<summary>Returns the first xStates record as a DataRow.</summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDbxStates.clsDrxStates
    ' Starts at Nothing, so filters that match no row make the method return Nothing.
    GetDataRow = Nothing
    Try
      'build SQL statement
      Dim spParam As SqlClient.SqlParameter
      Dim aWhere As New List(Of String)
      Dim strSql As String = "SELECT [StateID], [StateName] FROM [xStates]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Every parameter becomes an exact match. With no parameters, this returns the first row
        ' of the whole table.
        aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next spParam

      If aWhere.Count > 0 Then strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")

      Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 30

        cmdSql.Parameters.AddRange(aspParams)

        Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
          Using dtStates As New clsDtxStates
            daSql.Fill(dtStates)
            If dtStates.Rows.Count > 0 Then GetDataRow = CType(dtStates.Rows(0), clsDrxStates)
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxStates.GetDataRow: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function

  '''<summary>Returns the first xStates record as a DataRow.</summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDbxStates.clsDrxStates
    ' Starts at Nothing so an empty match returns Nothing. String parameters are matched with LIKE
    ' below.
    GetDataRowLike = Nothing
    Try
      'build SQL statement
      Dim spParam As SqlClient.SqlParameter
      Dim aWhere As New List(Of String)
      Dim strSql As String = "SELECT [StateID], [StateName] FROM [xStates]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' A string value such as "A%" gives "[StateName] LIKE @StateName". Any non-string value is
        ' compared with "=".
        If TypeOf spParam.Value Is String Then
          aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next spParam

      If aWhere.Count > 0 Then strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")

      Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 30

        cmdSql.Parameters.AddRange(aspParams)

        Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
          Using dtStates As New clsDtxStates
            daSql.Fill(dtStates)
            ' Only the first matching row is returned, and which one that is follows the server's
            ' unspecified order.
            If dtStates.Rows.Count > 0 Then GetDataRowLike = CType(dtStates.Rows(0), clsDrxStates)
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxStates.GetDataRow: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function

  '''<summary>Returns the first xStates record as a DataRow for a specific xStates Primary Key.</summary>
  '''<param name="lngStateID">StateID values used to retrieve record.</param>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal lngStateID As Long) As clsDbxStates.clsDrxStates
    ' Looks up a single key on the caller's connection. If no row has that StateID, the method
    ' returns Nothing.
    GetDataRow = Nothing
    Try
      'build SQL statement
      Dim strSql As String = "SELECT " _
          & "[StateID], " _
          & "[StateName] " _
        & "FROM [xStates] " _
        & "WHERE [StateID] = @StateID"

      Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 30

        ' The key is passed as a parameter, so it is never built into the SQL text.
        cmdSql.Parameters.AddWithValue("@StateID", lngStateID)

        Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
          Using dtStates As New clsDtxStates
            daSql.Fill(dtStates)
            If dtStates.Rows.Count > 0 Then GetDataRow = CType(dtStates.Rows(0), clsDrxStates)
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxStates.GetDataRow: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function


#End Region

#Region "DataTable"

  '''<summary>Create and returns a DataTable containing all StateID, StateName.</summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDbxStates.clsDtxStates
    ' Loads every row into a new typed table on the caller's connection. An empty xStates table
    ' gives an empty table, not Nothing.
    Try
      'build SQL statement
      Dim strSql As String = "SELECT [StateID], [StateName] FROM [xStates]"

      Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 30

        Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
          GetDataTable = New clsDtxStates
          ' Fill is called without a table name, so rows go straight into the typed table whose
          ' columns match the selected names.
          daSql.Fill(GetDataTable)
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function

  '''<summary>Create and returns a DataTable containing all StateID, StateName.</summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDbxStates.clsDtxStates
    ' Returns all rows in the order given by strOrderBy. Its errors are reported under the
    ' GetDataTable name.
    Try
      'build SQL statement
      Dim strSql As String = "SELECT [StateID], [StateName] FROM [xStates]"
      ' No WHERE clause is built here, so the ORDER BY is appended directly after FROM.
      strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

      Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 30

        Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
          GetDataTableSort = New clsDtxStates
          daSql.Fill(GetDataTableSort)
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function

  '''<summary>Create and returns a DataTable containing all StateID, StateName.</summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDbxStates.clsDtxStates
    ' Each parameter adds an exact-match term. The table is empty when nothing matches, and holds
    ' all rows when no parameters are given.
    Try
      'build SQL statement
      Dim spParam As SqlClient.SqlParameter
      Dim aWhere As New List(Of String)
      Dim strSql As String = "SELECT [StateID], [StateName] FROM [xStates]"


      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The placeholder text must equal the parameter's name exactly, because AddRange below
        ' supplies the values by that name.
        aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next spParam

      If aWhere.Count > 0 Then strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")

      Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 30

        cmdSql.Parameters.AddRange(aspParams)

        Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
          GetDataTable = New clsDtxStates
          daSql.Fill(GetDataTable)
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function

  '''<summary>Create and returns a DataTable containing all StateID, StateName.</summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDbxStates.clsDtxStates
    ' Combines exact-match filters with a checked ORDER BY on the caller's connection.
    Try
      'build SQL statement
      Dim spParam As SqlClient.SqlParameter
      Dim aWhere As New List(Of String)
      Dim strSql As String = "SELECT [StateID], [StateName] FROM [xStates]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next spParam

      If aWhere.Count > 0 Then strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")

      ' The ORDER BY is appended only after the optional WHERE, which keeps the SQL valid both
      ' with and without filters.
      strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)
      Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 30

        cmdSql.Parameters.AddRange(aspParams)

        Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
          GetDataTableSort = New clsDtxStates
          daSql.Fill(GetDataTableSort)
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function

  '''<summary>Create and returns a DataTable containing all StateID, StateName.</summary>
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDbxStates.clsDtxStates
    ' Filters with LIKE for string values and "=" for everything else, and returns every matching
    ' row rather than only the first.
    Try
      'build SQL statement
      Dim spParam As SqlClient.SqlParameter
      Dim aWhere As New List(Of String)
      Dim strSql As String = "SELECT [StateID], [StateName] FROM [xStates]"


      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' A Nothing value is not a String, so it falls to the "=" branch.
        If TypeOf spParam.Value Is String Then
          aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next spParam

      If aWhere.Count > 0 Then strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")

      Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 30

        cmdSql.Parameters.AddRange(aspParams)

        Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
          GetDataTableLike = New clsDtxStates
          daSql.Fill(GetDataTableLike)
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function

  '''<summary>Create and returns a DataTable containing all StateID, StateName.</summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDbxStates.clsDtxStates
    ' The most general reader: it applies LIKE or "=" filters and then a checked sort list, all on
    ' the caller's connection.
    Try
      'build SQL statement
      Dim spParam As SqlClient.SqlParameter
      Dim aWhere As New List(Of String)
      Dim strSql As String = "SELECT [StateID], [StateName] FROM [xStates]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        If TypeOf spParam.Value Is String Then
          aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next spParam

      If aWhere.Count > 0 Then strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")

      ' If the sort text is rejected, SafeOrderBy's exception is caught below and reported as a
      ' GetDataTable error.
      strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

      Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 30

        cmdSql.Parameters.AddRange(aspParams)

        Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
          GetDataTableLikeSort = New clsDtxStates
          daSql.Fill(GetDataTableLikeSort)
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function


  '''<summary>Create and returns a DataTable containing a specific xStates record.</summary>
  '''<param name="lngStateID">StateID values used to retrieve record.</param>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngStateID As Long) As clsDbxStates.clsDtxStates
    ' Returns a typed table holding the rows whose StateID equals the key. The table is empty when
    ' no row matches.
    Try
      'build SQL statement
      Dim strSql As String = "SELECT " _
          & "[StateID], " _
          & "[StateName] " _
        & "FROM [xStates] " _
        & "WHERE [StateID] = @StateID"

      Using cmdSql As New SqlClient.SqlCommand(strSql, scConnection)
        cmdSql.CommandTimeout = 30

        cmdSql.Parameters.AddWithValue("@StateID", lngStateID)

        Using daSql As New SqlClient.SqlDataAdapter(cmdSql)
          GetDataTable = New clsDtxStates
          daSql.Fill(GetDataTable)
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxStates.GetDataTable: Error retrieving data from table ""xStates"": " & ex.Message, ex)
    End Try
  End Function

#End Region

#End Region

#Region "Helpers"

  '''<summary>Accepts only a list of column names, each optionally followed by ASC or DESC.</summary>
  Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
    ' One sort item is an optional qualifier ending in a dot, then a column name made of word
    ' characters, each part optionally in brackets, then optional ASC or DESC after whitespace.
    ' Both "StateName DESC" and "s.[StateID]" fit this pattern.
    Const strColumn As String = "(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?"
    ' The pattern is anchored at both ends, so the whole string must be a comma-separated list of
    ' these items. Example: "StateName DESC, StateID" passes. "LEN(StateName)" fails because
    ' parentheses are not word characters, and an empty string fails because at least one column
    ' is required.
    If strOrderBy Is Nothing OrElse Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
      Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
    End If
    ' The accepted text is returned unchanged, spaces and letter case included. IgnoreCase above
    ' is what lets "asc" or "Desc" pass.
    Return strOrderBy
  End Function

#End Region

End Class
