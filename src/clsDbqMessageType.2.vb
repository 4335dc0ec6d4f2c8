' Runs read-only SELECT queries for the MessageTypeID and Name columns of qMessageType on SQL
' Server and returns the rows as a new typed data table (clsDtqMessageType) or typed data set
' (clsDsqMessageType). The overloads differ only in how the query is built: all rows, rows
' matching one ID, or rows filtered by caller-supplied SqlParameters. In that last form each
' parameter's name, with '@' removed, names the column, and the Like variants use LIKE for string
' values. The Sort variants append an ORDER BY list that CheckOrderBy screens first. Each call
' opens and disposes its own connection from g_strConnectionString, so no state is shared between
' calls. Any failure other than a thread abort is rethrown as an ApplicationException that keeps
' the original as its inner exception.
#Region "IMPORTS"
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports System.Windows.Forms
#End Region
Partial Friend NotInheritable Class clsDbqMessageType

#Region "SELECT Methods"

  ''' <summary>
  ''' Gets a data table containing Message Type records.
  ''' </summary>
  '''
  Friend Shared Function GetDataTable() As clsDtqMessageType

    ' The Try covers building the SQL as well as running it, so a failed Open, a SQL error or a
    ' timeout all reach the caller as one ApplicationException type.
    Try

      ' The text is fixed and takes no caller input, so no parameters are bound and every row
      ' comes back in whatever order the server chooses.
      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType]"

      ' The Using block disposes the connection even when Open or Fill throws; the explicit Close
      ' before End Using therefore runs only on the success path.
      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          ' The query may run for 30 seconds; after that the provider throws a SqlException, which
          ' the general handler below wraps.
          sqlCommand.CommandTimeout = 30
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            ' Assigning to the function name sets the return value; Fill then adds one row per
            ' result row, and a query with no matches leaves an empty table rather than Nothing.
            GetDataTable = New clsDtqMessageType
            sqlAdapter.Fill(GetDataTable)
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      ' The bare Throw rethrows the abort with its original stack. Because ThreadAbortException
      ' derives from Exception, this clause must stay ahead of the general one, or the abort would
      ' be wrapped like any other error.
      Throw

    Catch Exception As Exception
      ' The result reads like "clsDbqMessageType.GetDataTable: Error retrieving data from table
      ' "qMessageType": " followed by the provider's message, and the provider exception is kept
      ' as InnerException for callers who need its details.
      Throw New ApplicationException( _
        "clsDbqMessageType.GetDataTable: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetDataTable


  ''' <summary>
  ''' Gets a data table containing Message Type records.
  ''' </summary>
  '''
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtqMessageType

    Try

      ' CheckOrderBy runs while the string is being built, before any connection opens, so a
      ' rejected list costs no round trip; its ApplicationException is caught by the handler below
      ' and wrapped a second time.
      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType] " & _
        "ORDER BY " & CheckOrderBy(strOrderBy)

      ' The connection, command and adapter steps match the unsorted overload; only the ORDER BY
      ' suffix differs.
      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          sqlCommand.CommandTimeout = 30
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            GetDataTableSort = New clsDtqMessageType
            sqlAdapter.Fill(GetDataTableSort)
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      Throw

    Catch Exception As Exception
      Throw New ApplicationException( _
        "clsDbqMessageType.GetDataTable: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetDataTableSort


  ''' <summary>
  ''' Gets a data table containing Message Type records.
  ''' </summary>
  '''
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams As SqlParameter()) As clsDtqMessageType

    Try

      ' Each parameter contributes exactly one equality clause, and the clauses are later joined
      ' with AND, so every condition must hold for a row to be returned.
      Dim strWhereClauses As New List(Of String)
      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType]"

      For Each spParam As SqlParameter In aspParams
        ' The '@' is required because the same name serves twice: as the SQL placeholder, and,
        ' with the '@' trimmed, as the bracketed column name. A name such as "Name" is rejected
        ' here, before any SQL is sent.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' For example, a parameter named "@Name" produces "[Name] = @Name", which binds to that
        ' same parameter's value once the parameters are attached to the command.
        strWhereClauses.Add( _
          "[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next spParam

      ' With an empty ParamArray, which is what a call with no arguments passes, the list stays
      ' empty, the WHERE clause is left off and all rows are returned. With "@MessageTypeID" = 3
      ' and "@Name" = "Alert", the suffix becomes " WHERE [MessageTypeID] = @MessageTypeID AND
      ' [Name] = @Name".
      If strWhereClauses.Count > 0 Then
        strSelect &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")
      End If

      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          sqlCommand.CommandTimeout = 30
          ' The caller's own SqlParameter objects are added to the command, so their values, types
          ' and sizes are sent as given; each placeholder in the clauses resolves to the parameter
          ' of the same name.
          sqlCommand.Parameters.AddRange(aspParams)
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            GetDataTable = New clsDtqMessageType
            ' Fill returns only rows meeting every clause; when none do, the returned table is
            ' empty.
            sqlAdapter.Fill(GetDataTable)
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      Throw

    Catch Exception As Exception
      Throw New ApplicationException( _
        "clsDbqMessageType.GetDataTable: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetDataTable


  ''' <summary>
  ''' Gets a data table containing Message Type records.
  ''' </summary>
  '''
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
    ByVal ParamArray aspParams As SqlParameter()) As clsDtqMessageType

    Try

      ' The WHERE text is built exactly as in the unsorted parameter overload; the ORDER BY is
      ' added only after it.
      Dim strWhereClauses As New List(Of String)
      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType]"

      For Each spParam As SqlParameter In aspParams
        ' A parameter that fails this check stops the loop before any SQL runs, and the general
        ' handler wraps the error like a database error.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        strWhereClauses.Add( _
          "[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next spParam

      If strWhereClauses.Count > 0 Then
        ' Join puts " AND " only between clauses, so a single parameter yields one bare condition
        ' with no trailing AND.
        strSelect &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")
      End If

      ' ORDER BY must come after WHERE in SQL, which is why it is appended last. A blank
      ' strOrderBy becomes "ORDER BY (SELECT NULL)", while "[Name] DESC" sorts by name in
      ' descending order.
      strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          sqlCommand.CommandTimeout = 30
          ' Parameters are attached only after the text is complete; binding is by name, so adding
          ' them before or after the text is built makes no difference.
          sqlCommand.Parameters.AddRange(aspParams)
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            GetDataTableSort = New clsDtqMessageType
            sqlAdapter.Fill(GetDataTableSort)
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      Throw

    Catch Exception As Exception
      Throw New ApplicationException( _
        "clsDbqMessageType.GetDataTable: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetDataTableSort


  ''' <summary>
  ''' Gets a data table containing Message Type records.  If the value of the parameter
  ''' is type String, it will be compared to the database field using a wildcard,
  ''' otherwise, it will be compared for equality.
  ''' </summary>
  '''
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams As SqlParameter()) As clsDtqMessageType

    Try

      Dim strWhereClauses As New List(Of String)
      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The operator depends on the runtime type of Value, not on SqlDbType: a String gets LIKE,
        ' while anything else, including Nothing, DBNull or a number, gets '='.
        If TypeOf spParam.Value Is String Then
          ' The code adds no '%' or '_', so the value is used as the pattern exactly as given.
          ' "Al%" matches "Alert", while "Al" on its own compares much like equality.
          strWhereClauses.Add( _
            "[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          ' Non-string values keep the same equality form that the plain parameter overloads use.
          strWhereClauses.Add( _
            "[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next spParam

      If strWhereClauses.Count > 0 Then
        ' LIKE and '=' clauses mix freely under AND. For example, "@Name" = "A%" with
        ' "@MessageTypeID" = 2 returns only the row with ID 2, and only if its name starts with A.
        strSelect &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")
      End If

      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          sqlCommand.CommandTimeout = 30
          ' The pattern string travels as a bound value, so wildcard characters in it act as LIKE
          ' wildcards and nothing more.
          sqlCommand.Parameters.AddRange(aspParams)
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            GetDataTableLike = New clsDtqMessageType
            sqlAdapter.Fill(GetDataTableLike)
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      Throw

    Catch Exception As Exception
      Throw New ApplicationException( _
        "clsDbqMessageType.GetDataTable: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetDataTableLike


  ''' <summary>
  ''' Gets a data table containing Message Type records.  If the value of the parameter
  ''' is type String, it will be compared to the database field using a wildcard,
  ''' otherwise, it will be compared for equality.
  ''' </summary>
  '''
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
    ByVal ParamArray aspParams As SqlParameter()) As clsDtqMessageType

    Try

      Dim strWhereClauses As New List(Of String)
      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' String values select LIKE and all others '=', the same rule as in GetDataTableLike.
        If TypeOf spParam.Value Is String Then
          strWhereClauses.Add( _
            "[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          strWhereClauses.Add( _
            "[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next spParam

      If strWhereClauses.Count > 0 Then
        strSelect &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")
      End If

      ' The sort is applied to the rows that pass the mixed LIKE and '=' filter; an empty filter
      ' sorts the whole table.
      strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          sqlCommand.CommandTimeout = 30
          sqlCommand.Parameters.AddRange(aspParams)
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            GetDataTableLikeSort = New clsDtqMessageType
            ' The rows are added to a new typed table; matching nothing yields an empty table.
            sqlAdapter.Fill(GetDataTableLikeSort)
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      Throw

    Catch Exception As Exception
      Throw New ApplicationException( _
        "clsDbqMessageType.GetDataTable: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetDataTableLikeSort


  ''' <summary>
  ''' Gets a data table containing Message Type records.
  ''' </summary>
  '''
  Friend Shared Function GetDataTable(ByVal intMessageTypeID As Integer) As clsDtqMessageType

    Try

      ' The ID goes into the query as a bound parameter, not as text, so no conversion of the
      ' integer into SQL text takes place.
      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType] " & _
        "WHERE [MessageTypeID] = @MessageTypeID"

      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          sqlCommand.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the Integer argument, which gives an int
          ' parameter matching the placeholder in the WHERE clause.
          sqlCommand.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            GetDataTable = New clsDtqMessageType
            ' An ID that matches no row produces an empty table, not an exception.
            sqlAdapter.Fill(GetDataTable)
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      Throw

    Catch Exception As Exception
      Throw New ApplicationException( _
        "clsDbqMessageType.GetDataTable: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetDataTable


  ''' <summary>
  ''' Gets a data table containing Message Type records where the arguments match the argument.
  ''' </summary>
  '''
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
    ByVal intMessageTypeID As Integer) As clsDtqMessageType

    Try

      ' Ordering applies only to the rows matching the one ID; the ID is bound below as a
      ' parameter, while the order list is screened and pasted in as text.
      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType] " & _
        "WHERE [MessageTypeID] = @MessageTypeID " & _
        "ORDER BY " & CheckOrderBy(strOrderBy)

      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          sqlCommand.CommandTimeout = 30
          ' The parameter name must match the "@MessageTypeID" placeholder exactly for binding to
          ' succeed.
          sqlCommand.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            GetDataTableSort = New clsDtqMessageType
            sqlAdapter.Fill(GetDataTableSort)
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      Throw

    Catch Exception As Exception
      Throw New ApplicationException( _
        "clsDbqMessageType.GetDataTable: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetDataTableSort


  ''' <summary>
  ''' Gets a Message Type data set.
  ''' </summary>
  '''
  Friend Shared Function GetDataSet() As clsDsqMessageType

    Try

      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType]"

      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          sqlCommand.CommandTimeout = 30
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            ' The result is a new typed data set rather than a table; rows go into its member
            ' table named by the second Fill argument.
            GetDataSet = New clsDsqMessageType
            ' Fill places the rows in the data set table named "qMessageType", creating it if the
            ' data set lacks one, so callers read them through Tables("qMessageType").
            sqlAdapter.Fill(GetDataSet, "qMessageType")
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      Throw

    Catch Exception As Exception
      Throw New ApplicationException( _
        "clsDbqMessageType.GetDataSet: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetDataSet


  ''' <summary>
  ''' Gets a Message Type data set.
  ''' </summary>
  '''
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsqMessageType

    Try

      ' The order list is screened before use, the same as in the table-returning sorted overload.
      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType] " & _
        "ORDER BY " & CheckOrderBy(strOrderBy)

      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          sqlCommand.CommandTimeout = 30
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            GetDataSetSort = New clsDsqMessageType
            ' The sorted rows go into the same "qMessageType" table name, so callers read sorted
            ' and unsorted results the same way.
            sqlAdapter.Fill(GetDataSetSort, "qMessageType")
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      Throw

    Catch Exception As Exception
      Throw New ApplicationException( _
        "clsDbqMessageType.GetDataSet: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetDataSetSort


  ''' <summary>
  ''' Gets a Message Type data set.
  ''' </summary>
  '''
  Friend Shared Function GetDataSet(ByVal ParamArray aspParams As SqlParameter()) As clsDsqMessageType

    Try

      Dim strWhereClauses As New List(Of String)
      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The clauses follow the same naming rule as the table overload: "@Col" yields "[Col] =
        ' @Col".
        strWhereClauses.Add( _
          "[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next spParam

      If strWhereClauses.Count > 0 Then
        ' No parameters means no WHERE clause, so the data set receives every row.
        strSelect &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")
      End If

      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          sqlCommand.CommandTimeout = 30
          ' The caller's parameters are bound by name to the placeholders built above.
          sqlCommand.Parameters.AddRange(aspParams)
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            GetDataSet = New clsDsqMessageType
            sqlAdapter.Fill(GetDataSet, "qMessageType")
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      Throw

    Catch Exception As Exception
      Throw New ApplicationException( _
        "clsDbqMessageType.GetDataSet: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetDataSet


  ''' <summary>
  ''' Gets a Message Type data set.
  ''' </summary>
  '''
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
    ByVal ParamArray aspParams As SqlParameter()) As clsDsqMessageType

    Try

      Dim strWhereClauses As New List(Of String)
      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        strWhereClauses.Add( _
          "[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next spParam

      If strWhereClauses.Count > 0 Then
        ' Several parameters produce an AND chain; the ORDER BY is appended after it.
        strSelect &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")
      End If

      ' A rejected order list throws here, inside the Try, and comes out doubly wrapped as an
      ' ApplicationException.
      strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          sqlCommand.CommandTimeout = 30
          sqlCommand.Parameters.AddRange(aspParams)
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            GetDataSetSort = New clsDsqMessageType
            sqlAdapter.Fill(GetDataSetSort, "qMessageType")
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      Throw

    Catch Exception As Exception
      Throw New ApplicationException( _
        "clsDbqMessageType.GetDataSet: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetDataSetSort


  ''' <summary>
  ''' Gets a Message Type data set.  If the value of the parameter
  ''' is type String, it will be compared to the database field using a wildcard,
  ''' otherwise, it will be compared for equality.
  ''' </summary>
  '''
  Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams As SqlParameter()) As clsDsqMessageType

    Try

      Dim strWhereClauses As New List(Of String)
      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' As in the table version, only a runtime String value switches the clause to LIKE, and
        ' the pattern is used without added wildcards.
        If TypeOf spParam.Value Is String Then
          strWhereClauses.Add( _
            "[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          strWhereClauses.Add( _
            "[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next spParam

      If strWhereClauses.Count > 0 Then
        strSelect &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")
      End If

      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          sqlCommand.CommandTimeout = 30
          ' LIKE patterns and equality values are both sent as parameter values, never pasted into
          ' the SQL text.
          sqlCommand.Parameters.AddRange(aspParams)
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            GetDataSetLike = New clsDsqMessageType
            ' Matching rows fill the "qMessageType" table of the new data set, which is empty when
            ' nothing matches.
            sqlAdapter.Fill(GetDataSetLike, "qMessageType")
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      Throw

    Catch Exception As Exception
      Throw New ApplicationException( _
        "clsDbqMessageType.GetDataSet: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetDataSetLike


  ''' <summary>
  ''' Gets a Message Type data set.  If the value of the parameter
  ''' is type String, it will be compared to the database field using a wildcard,
  ''' otherwise, it will be compared for equality.
  ''' </summary>
  '''
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
    ByVal ParamArray aspParams As SqlParameter()) As clsDsqMessageType

    Try

      Dim strWhereClauses As New List(Of String)
      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' This is the same LIKE-or-equality choice as in the other Like variants, here followed by
        ' a sort.
        If TypeOf spParam.Value Is String Then
          strWhereClauses.Add( _
            "[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          strWhereClauses.Add( _
            "[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next spParam

      If strWhereClauses.Count > 0 Then
        strSelect &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")
      End If

      ' The ORDER BY comes after the mixed filter; a blank list keeps the clause valid through
      ' "(SELECT NULL)".
      strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          sqlCommand.CommandTimeout = 30
          sqlCommand.Parameters.AddRange(aspParams)
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            GetDataSetLikeSort = New clsDsqMessageType
            ' The sorted, filtered rows are placed in the data set's "qMessageType" table.
            sqlAdapter.Fill(GetDataSetLikeSort, "qMessageType")
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      Throw

    Catch Exception As Exception
      Throw New ApplicationException( _
        "clsDbqMessageType.GetDataSet: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetDataSetLikeSort


  ''' <summary>
  ''' Gets an data set containing Message Type records.
  ''' </summary>
  '''
  Friend Shared Function GetDataSet(ByVal intMessageTypeID As Integer) As clsDsqMessageType

    Try

      ' This query text is the same as in GetRecord; only the error prefix differs between the
      ' two.
      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType] " & _
        "WHERE [MessageTypeID] = @MessageTypeID"

      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          sqlCommand.CommandTimeout = 30
          ' The Integer argument binds as an int parameter under the name used in the WHERE
          ' clause.
          sqlCommand.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            GetDataSet = New clsDsqMessageType
            sqlAdapter.Fill(GetDataSet, "qMessageType")
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      Throw

    Catch Exception As Exception
      Throw New ApplicationException( _
        "clsDbqMessageType.GetDataSet: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetDataSet


  ''' <summary>
  ''' Gets an data set containing Message Type records.
  ''' </summary>
  '''
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
    ByVal intMessageTypeID As Integer) As clsDsqMessageType

    Try

      ' The order list is screened here; the ID filter is bound below.
      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType] " & _
        "WHERE [MessageTypeID] = @MessageTypeID " & _
        "ORDER BY " & CheckOrderBy(strOrderBy)

      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          sqlCommand.CommandTimeout = 30
          sqlCommand.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            GetDataSetSort = New clsDsqMessageType
            ' The sorted rows matching the ID go into the "qMessageType" table of a new data set.
            sqlAdapter.Fill(GetDataSetSort, "qMessageType")
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      Throw

    Catch Exception As Exception
      Throw New ApplicationException( _
        "clsDbqMessageType.GetDataSet: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetDataSetSort


  ''' <summary>
  ''' Gets an record from the "qMessageType" table as a clsDsqMessageType object.
  ''' </summary>
  '''
  Friend Shared Function GetRecord(ByVal intMessageTypeID As Integer) As clsDsqMessageType

    Try

      ' The query selects by ID. The result is a whole data set rather than a single row object,
      ' so callers take any row from Tables("qMessageType").
      Dim strSelect As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType] " & _
        "WHERE [MessageTypeID] = @MessageTypeID"

      Using sqlConnection As New SqlConnection(g_strConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
          sqlCommand.CommandTimeout = 30
          ' The ID is passed as a parameter, the same as in the other ID overloads.
          sqlCommand.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)
          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            GetRecord = New clsDsqMessageType
            ' An unknown ID returns a data set whose "qMessageType" table has no rows; no
            ' exception signals "not found", so callers must check the row count.
            sqlAdapter.Fill(GetRecord, "qMessageType")
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch eThreadAbortException As Threading.ThreadAbortException
      Throw

    Catch Exception As Exception
      ' The prefix names GetRecord, so failures from this lookup can be told apart from those of
      ' the other methods in logs.
      Throw New ApplicationException( _
        "clsDbqMessageType.GetRecord: " & _
        "Error retrieving data from table ""qMessageType"": " & _
        Exception.Message, Exception)
    End Try

  End Function 'GetRecord


  ''' <summary>
  ''' Ensures an ORDER BY list holds only column names, brackets, dots, commas and spaces.
  ''' </summary>
  '''
  Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

    ' The order text is pasted into the SQL rather than bound as a parameter, so this character
    ' check is what limits it. Only a comma-separated list of column names, each plain or
    ' bracketed, optionally dotted and followed by ASC or DESC, passes, so
    ' "[Name] DESC, MessageTypeID" is accepted, while text containing a semicolon, quote, dash or
    ' parenthesis is rejected. An empty string also matches, and Nothing skips the check. Either
    ' way, as for a blank string, "(SELECT NULL)" is returned, which keeps the ORDER BY clause
    ' valid without choosing a column.
    Dim strItem As String = "(\[[\w\s\.]+\]|\w+)(\.(\[[\w\s\.]+\]|\w+))*(\s+(ASC|DESC))?"
    ' The ^ and $ anchors force the whole string to match, not just part of it, and IgnoreCase
    ' lets "asc" or "Desc" through. "Name DESC DESC" fails because each item allows only one
    ' direction and the next item must follow a comma.
    If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, _
      "^\s*(" & strItem & "(\s*,\s*" & strItem & ")*)?\s*$", RegexOptions.IgnoreCase) Then
      Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
    End If
    If String.IsNullOrWhiteSpace(strOrderBy) Then Return "(SELECT NULL)"
    ' An accepted list is returned exactly as given, including any surrounding spaces, which SQL
    ' ignores after ORDER BY.
    Return strOrderBy

  End Function 'CheckOrderBy

#End Region '"SELECT Methods"

End Class 'clsDbqMessageType
