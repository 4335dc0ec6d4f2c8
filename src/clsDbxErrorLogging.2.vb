Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxErrorLogging

  ''' <summary>
  ''' Updates a record in the xErrorLogging table.
  ''' </summary>
  ''' <param name="scConnection">SqlConnection object for database connection</param>
  ''' <param name="drRow">clsDrxErrorLogging datarow from the table to be updated</param>
  Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsDrxErrorLogging)
    ' The connection belongs to the caller: it must already be open, and it is left open here so
    ' several updates can share it.
    Try
      Dim strSql As String = "UPDATE [xErrorLogging] SET" & _
                             " [LogDescription] = @LogDescription," & _
                             " [LogDate] = @LogDate," & _
                             " [LogUser] = @LogUser" & _
                             " WHERE [LogId] = @LogId"
      Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
        ' CommandTimeout is in seconds, so a statement running longer than 30 seconds fails and is
        ' reported through the wrapped ApplicationException.
        scCommand.CommandTimeout = 30
        ' Row values are passed as they are stored, so a DBNull field writes NULL into that
        ' column.
        scCommand.Parameters.Add("@LogId", SqlDbType.BigInt).Value = drRow(FieldNameLogId)
        scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = drRow(FieldNameLogDescription)
        scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = drRow(FieldNameLogDate)
        scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = drRow(FieldNameLogUser)
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      ' The abort is rethrown unchanged so it keeps its own type and is not wrapped in an
      ' ApplicationException by the handler below.
      Throw
    Catch ex As Exception
      ' The original exception becomes the InnerException and its message is appended, so the SQL
      ' Server error text reaches the caller.
      Throw New ApplicationException("clsDbxErrorLogging.Update: Error updating record in table ""xErrorLogging"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Updates one or more fields in xErrorLogging operator by primary key.
  ''' </summary>
  ''' <param name="scConnection">SQL connection object for database connection</param>
  ''' <param name="lngLogId">Bigint used to match the record that will be updated</param>
  ''' <param name="aspParams">List of parameters used to update the field(s). Parameter names must match field names and are case-sensitive.  Class field names can be referenced by the exposed string constants. </param>
  Friend Shared Sub Update(scConnection As SqlConnection, lngLogId As Long, ParamArray aspParams() As SqlParameter)
    Dim strSql As String
    Dim aSetClauses As New List(Of String)

    Try
      For Each spParam As SqlParameter In aspParams
        ' This check runs inside the Try, so the handler below catches its ApplicationException
        ' and throws it again wrapped, with "clsDbxErrorLogging.Update: Error updating record..."
        ' in front of the message.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' The column name is the parameter name without its leading "@", so a parameter named
          ' "@LogUser" yields "[LogUser] = @LogUser". Each name must therefore be "@" followed by
          ' an existing column, for example "@" & FieldNameLogUser.
          aSetClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
        End If
      Next

      ' With no parameters the SET list is empty and the statement is not valid SQL. The call then
      ' fails with the wrapped ApplicationException instead of doing nothing.
      strSql = "UPDATE [xErrorLogging] SET " & String.Join(", ", aSetClauses.ToArray()) & " WHERE [LogId] = @LogId"
      Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@LogId", SqlDbType.BigInt).Value = lngLogId
        ' The caller's SqlParameter objects join this command's collection. ADO.NET lets a
        ' parameter belong to only one collection at a time, so the same objects cannot be passed
        ' to another command later. They must not include "@LogId", because that name is already
        ' added above for the key.
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxErrorLogging.Update: Error updating record in table ""xErrorLogging"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Updates a record in the xErrorLogging table.
  ''' </summary>
  ''' <param name="scConnection">SqlConnection object for database connection</param>
  ''' <param name="stTransaction">SqlTransaction object</param>
  ''' <param name="lngLogId">Bigint used to match the record that will be updated</param>
  ''' <param name="strLogDescription">System.String is used to set the LogDescription field in the database.</param>
  ''' <param name="dtLogDate">System.DateTime is used to set the LogDate field in the database.</param>
  ''' <param name="strLogUser">System.String is used to set the LogUser field in the database.</param>
  Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngLogId As Long, strLogDescription As String, dtLogDate As DateTime, strLogUser As String)
    Try
      Dim strSql As String = "UPDATE [xErrorLogging] SET" & _
                             " [LogDescription] = @LogDescription," & _
                             " [LogDate] = @LogDate," & _
                             " [LogUser] = @LogUser" & _
                             " WHERE [LogId] = @LogId"
      ' While stTransaction is pending on scConnection, SqlClient refuses to run a command on that
      ' connection unless the command carries the transaction. The transaction passed in must
      ' belong to this same connection.
      Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@LogId", SqlDbType.BigInt).Value = lngLogId
        ' A string that is Nothing leaves the parameter with no value, which SqlClient sends as
        ' not supplied, and the statement fails. To store NULL the value must be DBNull.Value.
        scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = strLogDescription
        scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = dtLogDate
        scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = strLogUser
        ' The affected-row count is ignored, so an unknown LogId changes nothing and raises no
        ' error.
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxErrorLogging.Update: Error updating record in table ""xErrorLogging"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Updates a record in the xErrorLogging table.
  ''' </summary>
  ''' <param name="scConnection">SqlConnection object for database connection</param>
  ''' <param name="stTransaction">SqlTransaction object</param>
  ''' <param name="drRow">clsDrxErrorLogging datarow from the table to be updated</param>
  Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrxErrorLogging)
    Try
      Dim strSql As String = "UPDATE [xErrorLogging] SET" & _
                             " [LogDescription] = @LogDescription," & _
                             " [LogDate] = @LogDate," & _
                             " [LogUser] = @LogUser" & _
                             " WHERE [LogId] = @LogId"
      ' Same rule as the other transactional overload: stTransaction must be the pending
      ' transaction of scConnection.
      Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@LogId", SqlDbType.BigInt).Value = drRow(FieldNameLogId)
        scCommand.Parameters.Add("@LogDescription", SqlDbType.VarChar).Value = drRow(FieldNameLogDescription)
        scCommand.Parameters.Add("@LogDate", SqlDbType.DateTime).Value = drRow(FieldNameLogDate)
        scCommand.Parameters.Add("@LogUser", SqlDbType.VarChar).Value = drRow(FieldNameLogUser)
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxErrorLogging.Update: Error updating record in table ""xErrorLogging"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Updates one or more fields in xErrorLogging operator by primary key.
  ''' </summary>
  ''' <param name="scConnection">SqlConnection object for database connection</param>
  ''' <param name="stTransaction">SqlTransaction object</param>
  ''' <param name="lngLogId">Bigint used to match the record that will be updated</param>
  ''' <param name="aspParams">List of parameters used to update the field(s). Parameter names must match field names and are case-sensitive.  Class field names can be referenced by the exposed string constants. </param>
  Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngLogId As Long, ParamArray aspParams() As SqlParameter)
    Dim strSql As String
    Dim aSetClauses As New List(Of String)

    Try
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' Column names are built from parameter names exactly as in the overload without a
          ' transaction, and the same rules on "@" and "@LogId" apply.
          aSetClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
        End If
      Next

      strSql = "UPDATE [xErrorLogging] SET " & String.Join(", ", aSetClauses.ToArray()) & " WHERE [LogId] = @LogId"
      ' Same rule as the other transactional overload: stTransaction must be the pending
      ' transaction of scConnection.
      Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@LogId", SqlDbType.BigInt).Value = lngLogId
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxErrorLogging.Update: Error updating record in table ""xErrorLogging"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Returns first record in the table as a clsDrxErrorLogging.
  ''' Will Return Nothing if the query returns no records.
  ''' </summary>
  Friend Shared Function GetDataRow() As clsDrxErrorLogging
    Dim drData As clsDrxErrorLogging = Nothing

    Try
      ' The query has no ORDER BY, so SQL Server does not promise which row comes back first.
      Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
      ' Each read opens its own connection from g_strConnectionString, so it runs outside any
      ' transaction the caller holds and cannot see that transaction's uncommitted changes.
      Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          Using sdAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
            Using dtData As clsDtxErrorLogging = New clsDtxErrorLogging
              sdAdapter.Fill(dtData)
              ' The cast assumes clsDtxErrorLogging fills itself with clsDrxErrorLogging rows; any
              ' other row type fails the cast and reaches the caller as the wrapped
              ' ApplicationException. The row is taken before its table leaves the Using block.
              If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDrxErrorLogging)
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxErrorLogging.GetDataRow: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
    End Try

    Return drData
  End Function

  ''' <summary>
  ''' Returns first record in the table as a clsDrxErrorLogging matching the provided criteria.
  ''' Will return Nothing if no records match.
  ''' </summary>
  ''' <param name="aspParams">List of parameters used as filters for the query. Parameter names must match field names and are case-sensitive.  If more than one parameter is provided then the query will assume an implicit "AND" operator. Class field names can be referenced by the exposed string constants. </param>
  Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsDrxErrorLogging
    Dim drData As clsDrxErrorLogging = Nothing

    Try
      Dim strSql As String
      Dim aWhereClauses As New List(Of String)

      strSql = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' Trim strips "@" from both ends of the name, so "@LogDate" gives "[LogDate] =
          ' @LogDate".
          aWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      ' Filters are joined with AND, so "@LogUser" and "@LogDate" give "WHERE [LogUser] = @LogUser
      ' AND [LogDate] = @LogDate". With no parameters there is no WHERE clause, and the first row
      ' is whichever one the server returns first.
      If aWhereClauses.Count > 0 Then strSql = strSql & " WHERE " & Join(aWhereClauses.ToArray(), " AND ")
      Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
            Using dtData As clsDtxErrorLogging = New clsDtxErrorLogging
              sdAdapter.Fill(dtData)
              If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDrxErrorLogging)
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxErrorLogging.GetDataRow: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
    End Try

    Return drData
  End Function

  ''' <summary>
  ''' Returns first record in the table as a clsDrxErrorLogging matching the provided criteria.  Wildcards should be included in appropriate parameter string value values to be searched.
  ''' Will return Nothing if no records match.
  ''' </summary>
  ''' <param name="aspParams">List of parameters used as filters for the query. Parameter names must match field names and are case-sensitive.  If more than one parameter is provided then the query will assume an implicit "AND" operator. Class field names can be referenced by the exposed string constants. </param>
  Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsDrxErrorLogging
    Dim drData As clsDrxErrorLogging = Nothing

    Try
      Dim strSql As String
      Dim aWhereClauses As New List(Of String)

      strSql = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' Only String values are compared with LIKE, so wildcards such as "%" and "_" work only
          ' for them; "%timeout%" matches any entry containing "timeout". Every other value,
          ' including DBNull, is compared with "=", and a NULL compared with "=" matches no row.
          If TypeOf spParam.Value Is String Then
            aWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
          Else
            aWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
          End If
        End If
      Next
      If aWhereClauses.Count > 0 Then strSql = strSql & " WHERE " & Join(aWhereClauses.ToArray(), " AND ")
      Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
            Using dtData As clsDtxErrorLogging = New clsDtxErrorLogging
              sdAdapter.Fill(dtData)
              If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDrxErrorLogging)
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxErrorLogging.GetDataRow: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
    End Try

    Return drData
  End Function

  ''' <summary>
  ''' Returns first record in the table matching the primary key as a clsDrxErrorLogging.
  ''' Will Return Nothing if the query returns no records.
  ''' </summary>
  ''' <param name="lngLogId">Bigint to be matched.</param>
  Friend Shared Function GetDataRow(lngLogId As Long) As clsDrxErrorLogging
    Dim drData As clsDrxErrorLogging = Nothing

    Try
      Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging] WHERE [LogId] = @LogId"
      Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' AddWithValue infers BigInt from the Long value, the same type the Update overloads
          ' declare for LogId.
          scCommand.Parameters.AddWithValue("@LogId", lngLogId)
          Using sdAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
            Using dtData As clsDtxErrorLogging = New clsDtxErrorLogging
              sdAdapter.Fill(dtData)
              If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDrxErrorLogging)
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxErrorLogging.GetDataRow: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
    End Try

    Return drData
  End Function

  ''' <summary>
  ''' Execute a query against this table and return a clsDtxErrorLogging object.
  ''' </summary>
  Friend Shared Function GetDataTable() As clsDtxErrorLogging
    Dim dtData As clsDtxErrorLogging

    Try
      Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
      Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          Using sdAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
            ' No match gives an empty table, never Nothing. On any failure the exception
            ' propagates, so the method never returns a half-built table.
            dtData = New clsDtxErrorLogging
            sdAdapter.Fill(dtData)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Execute a query against this table using the provided sort order and return a clsDtxErrorLogging object.
  ''' </summary>
  ''' <param name="strOrderBy">String containing field name or comma delimited list of field names to sort by.  Fields can be suffixed by "ASC" or "DESC" to determine sort direction.  If no direction is provided then ascending order is assumed.</param>
  Friend Shared Function GetDataTableSort(strOrderBy As String) As clsDtxErrorLogging
    Dim dtData As clsDtxErrorLogging

    Try
      ' strOrderBy is placed into the SQL text exactly as given. It must be a valid ORDER BY list
      ' such as "LogDate DESC, LogId". An empty string leaves out ORDER BY.
      Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
      Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          Using sdAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
            dtData = New clsDtxErrorLogging
            sdAdapter.Fill(dtData)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Execute a query against this table using the provided filters and return a clsDtxErrorLogging object.
  ''' </summary>
  ''' <param name="aspParams">List of parameters used as filters for the query. Parameter names must match field names and are case-sensitive.  If more than one parameter is provided then the query will assume an implicit "AND" operator. Class field names can be referenced by the exposed string constants. </param>
  Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsDtxErrorLogging
    Dim dtData As clsDtxErrorLogging

    Try
      Dim strSql As String
      Dim aWhereClauses As New List(Of String)

      strSql = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          aWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      ' Filters are joined with AND, and with no parameters the whole table is returned.
      If aWhereClauses.Count > 0 Then strSql = strSql & " WHERE " & Join(aWhereClauses.ToArray(), " AND ")
      Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
            dtData = New clsDtxErrorLogging
            sdAdapter.Fill(dtData)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Execute a query against this table using the provided filters and sort order and return a clsDtxErrorLogging object.
  ''' </summary>
  ''' <param name="strOrderBy">String containing field name or comma delimited list of field names to sort by.  Fields can be suffixed by "ASC" or "DESC" to determine sort direction.  If no direction is provided then ascending order is assumed.</param>
  ''' <param name="aspParams">List of parameters used as filters for the query. Parameter names must match field names and are case-sensitive.  If more than one parameter is provided then the query will assume an implicit "AND" operator. Class field names can be referenced by the exposed string constants. </param>
  Friend Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDtxErrorLogging
    Dim dtData As clsDtxErrorLogging

    Try
      Dim strSql As String
      Dim aWhereClauses As New List(Of String)

      strSql = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          aWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If aWhereClauses.Count > 0 Then strSql = strSql & " WHERE " & Join(aWhereClauses.ToArray(), " AND ")
      ' The sort goes after the WHERE clause, exactly as given; an empty strOrderBy leaves out
      ' ORDER BY.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql = strSql & " ORDER BY " & strOrderBy
      Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
            dtData = New clsDtxErrorLogging
            sdAdapter.Fill(dtData)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Execute a query against this table using the provided filters and return a clsDtxErrorLogging object.  Wildcards should be included in appropriate parameter string value values to be searched.
  ''' </summary>
  ''' <param name="aspParams">List of parameters used as filters for the query. Parameter names must match field names and are case-sensitive.  If more than one parameter is provided then the query will assume an implicit "AND" operator. Class field names can be referenced by the exposed string constants. </param>
  Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsDtxErrorLogging
    Dim dtData As clsDtxErrorLogging

    Try
      Dim strSql As String
      Dim aWhereClauses As New List(Of String)

      strSql = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' Same rule as the single-row search: String values use LIKE with their wildcards, and
          ' everything else uses "=".
          If TypeOf spParam.Value Is String Then
            aWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
          Else
            aWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
          End If
        End If
      Next
      If aWhereClauses.Count > 0 Then strSql = strSql & " WHERE " & Join(aWhereClauses.ToArray(), " AND ")
      Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
            dtData = New clsDtxErrorLogging
            sdAdapter.Fill(dtData)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Execute a query against this table using the provided filters and sort order and return a clsDtxErrorLogging object.  Wildcards should be included in appropriate parameter string value values to be searched.
  ''' </summary>
  ''' <param name="strOrderBy">String containing field name or comma delimited list of field names to sort by.  Fields can be suffixed by "ASC" or "DESC" to determine sort direction.  If no direction is provided then ascending order is assumed.</param>
  ''' <param name="aspParams">List of parameters used as filters for the query. Parameter names must match field names and are case-sensitive.  If more than one parameter is provided then the query will assume an implicit "AND" operator. Class field names can be referenced by the exposed string constants. </param>
  Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDtxErrorLogging
    Dim dtData As clsDtxErrorLogging

    Try
      Dim strSql As String
      Dim aWhereClauses As New List(Of String)

      strSql = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          If TypeOf spParam.Value Is String Then
            aWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
          Else
            aWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
          End If
        End If
      Next
      ' Filters are joined with AND, and with no parameters every row is returned in the requested
      ' order.
      If aWhereClauses.Count > 0 Then strSql = strSql & " WHERE " & Join(aWhereClauses.ToArray(), " AND ")
      ' The sort goes after the WHERE clause, exactly as given; an empty strOrderBy leaves out
      ' ORDER BY.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql = strSql & " ORDER BY " & strOrderBy
      Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
            dtData = New clsDtxErrorLogging
            sdAdapter.Fill(dtData)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Execute a query against this table and return a clsDtxErrorLogging object.
  ''' </summary>
  ''' <param name="lngLogId">Bigint to be matched.</param>
  Friend Shared Function GetDataTable(lngLogId As Long) As clsDtxErrorLogging
    Dim dtData As clsDtxErrorLogging

    Try
      Dim strSql As String = "SELECT [LogId], [LogDescription], [LogDate], [LogUser] FROM [xErrorLogging] WHERE [LogId] = @LogId"
      Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' An unknown LogId gives an empty table, not Nothing.
          scCommand.Parameters.AddWithValue("@LogId", lngLogId)
          Using sdAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
            dtData = New clsDtxErrorLogging
            sdAdapter.Fill(dtData)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxErrorLogging.GetDataTable: Error retrieving data from table ""xErrorLogging"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

End Class
