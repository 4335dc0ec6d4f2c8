' Reads and updates rows of the xUsers table with parameterized SQL. The Update overloads run on a
' connection the caller supplies, optionally inside the caller's transaction, and write either all
' four non-key columns or only the columns the caller lists. The read methods open and close their
' own connection from g_strConnectionString, then return either the first matching row or the
' whole typed table. Filters are built from the caller's parameters, using equality or LIKE, and
' an optional sort expression must pass ValidateOrderBy first. Any failure except a thread abort
' is rethrown as an ApplicationException that carries the original message and inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxUsers

  ''' <summary>
  ''' Writes all four non-key columns of the row whose UserID matches, on the caller's connection,
  ''' which must already be open. The count returned by ExecuteNonQuery is ignored, so an ID with no
  ''' matching row updates nothing and raises no error.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection,
                           ByVal lngUserID As Long,
                           ByVal strUserName As String,
                           ByVal strUserPassword As String,
                           ByVal blnUserIsActive As Boolean,
                           ByVal lngPrivilegeID As Long)
    Try
      Dim strSQL As String = "UPDATE [xUsers] " &
                                 "SET [UserName] = @UserName, " &
                                 "[UserPassword] = @UserPassword, " &
                                 "[UserIsActive] = @UserIsActive, " &
                                 "[PrivilegeID] = @PrivilegeID " &
                               "WHERE [UserID] = @UserID"

      ' No transaction is attached here. If the connection has a pending local transaction, use
      ' the overload that takes a SqlTransaction instead.
      Using scSQL As New SqlCommand(strSQL, scConnection)
        scSQL.CommandTimeout = 30
        ' Parameter types are fixed rather than inferred, so the Long maps to BigInt and the
        ' Boolean to Bit regardless of the value passed.
        scSQL.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
        scSQL.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
        scSQL.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
        scSQL.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
        scSQL.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = lngPrivilegeID
        scSQL.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' A thread abort is rethrown as-is so that it is not turned into an ApplicationException by
      ' the general handler below.
      Throw
    Catch ex As Exception
      ' The inner exception is kept so the original SqlException and its stack stay reachable.
      ' Only the message text is merged into the new one.
      Throw New ApplicationException("clsDbxUsers.Update: Error updating " &
                                          "record in table ""xUsers"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Takes the same values as the first overload, but reads them from a typed row using this
  ''' class's column-name constants.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection,
                           ByVal drRow As clsDrxUsers)
    Try
      Dim strSQL As String = "UPDATE [xUsers] " &
                                 "SET [UserName] = @UserName, " &
                                 "[UserPassword] = @UserPassword, " &
                                 "[UserIsActive] = @UserIsActive, " &
                                 "[PrivilegeID] = @PrivilegeID " &
                               "WHERE [UserID] = @UserID"

      Using scSQL As New SqlCommand(strSQL, scConnection)
        scSQL.CommandTimeout = 30
        ' The row's values go to the server as they are stored, so a column that holds DBNull is
        ' written as NULL.
        scSQL.Parameters.Add("@UserID", SqlDbType.BigInt).Value = drRow(clsDbxUsers.FieldNameUserID)
        scSQL.Parameters.Add("@UserName", SqlDbType.VarChar).Value = drRow(clsDbxUsers.FieldNameUserName)
        scSQL.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = drRow(clsDbxUsers.FieldNameUserPassword)
        scSQL.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = drRow(clsDbxUsers.FieldNameUserIsActive)
        scSQL.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = drRow(clsDbxUsers.FieldNamePrivilegeID)
        scSQL.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxUsers.Update: Error updating record in table ""xUsers"": " & ex.Message, ex)
    End Try
  End Sub

  Friend Shared Sub Update(ByVal scConnection As SqlConnection,
                           ByVal lngUserID As Long,
                           ByVal ParamArray aspParams() As SqlParameter)
    Dim strSQL As String
    Dim lstParams As List(Of String) = New List(Of String)

    Try
      ' The name check sits inside the Try, so a name such as "UserName" fails as
      ' "clsDbxUsers.Update: Error updating record in table "xUsers": Parameter name missing
      ' leading '@'. Parameter: UserName".
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " &
                                         "Parameter: " & spParam.ParameterName)
        End If
        ' TrimStart removes only leading '@' characters, so "@UserName" becomes the column
        ' reference "[UserName]", while the placeholder on the right keeps the full name.
        lstParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next

      ' With no parameters the SET list is empty, so the server rejects the statement, and that
      ' error comes back wrapped like any other.
      strSQL = "UPDATE [xUsers] SET " & String.Join(", ", lstParams.ToArray) & " WHERE [UserID] = @UserID"

      Using scSQL As New SqlCommand(strSQL, scConnection)
        scSQL.CommandTimeout = 30
        ' @UserID is added by this method, so the key always comes from lngUserID and never from
        ' aspParams.
        scSQL.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
        ' A SqlParameter can belong to only one parameter collection at a time, so callers must
        ' pass fresh parameter objects on each call rather than reuse ones already attached to
        ' another command.
        scSQL.Parameters.AddRange(aspParams)
        scSQL.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxUsers.Update: Error updating " &
                                          "record in table ""xUsers"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Same as the first overload, but it enlists the command in the caller's transaction. The row
  ''' change commits or rolls back with that transaction, not on its own.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection,
                           ByVal stTransaction As SqlTransaction,
                           ByVal lngUserID As Long,
                           ByVal strUserName As String,
                           ByVal strUserPassword As String,
                           ByVal blnUserIsActive As Boolean,
                           ByVal lngPrivilegeID As Long)
    Try
      Dim strSQL As String = "UPDATE [xUsers] " &
                                 "SET [UserName] = @UserName, " &
                                 "[UserPassword] = @UserPassword, " &
                                 "[UserIsActive] = @UserIsActive, " &
                                 "[PrivilegeID] = @PrivilegeID " &
                               "WHERE [UserID] = @UserID"

      ' The connection passed here must be the one that owns stTransaction. Passing both lets this
      ' update join other statements in one unit of work.
      Using scSQL As New SqlCommand(strSQL, scConnection, stTransaction)
        scSQL.CommandTimeout = 30
        scSQL.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
        scSQL.Parameters.Add("@UserName", SqlDbType.VarChar).Value = strUserName
        scSQL.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = strUserPassword
        scSQL.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = blnUserIsActive
        scSQL.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = lngPrivilegeID
        scSQL.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxUsers.Update: Error updating " &
                                          "record in table ""xUsers"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based update inside the caller's transaction. Values are read from the typed row exactly
  ''' as in the non-transactional row overload.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection,
                           ByVal stTransaction As SqlTransaction,
                           ByVal drRow As clsDrxUsers)
    Try
      Dim strSQL As String = "UPDATE [xUsers] " &
                                 "SET [UserName] = @UserName, " &
                                 "[UserPassword] = @UserPassword, " &
                                 "[UserIsActive] = @UserIsActive, " &
                                 "[PrivilegeID] = @PrivilegeID " &
                               "WHERE [UserID] = @UserID"

      ' The command carries stTransaction, so the update stays invisible to other connections
      ' until the caller commits, subject to their isolation level.
      Using scSQL As New SqlCommand(strSQL, scConnection, stTransaction)
        scSQL.CommandTimeout = 30
        scSQL.Parameters.Add("@UserID", SqlDbType.BigInt).Value = drRow(clsDbxUsers.FieldNameUserID)
        scSQL.Parameters.Add("@UserName", SqlDbType.VarChar).Value = drRow(clsDbxUsers.FieldNameUserName)
        scSQL.Parameters.Add("@UserPassword", SqlDbType.VarChar).Value = drRow(clsDbxUsers.FieldNameUserPassword)
        scSQL.Parameters.Add("@UserIsActive", SqlDbType.Bit).Value = drRow(clsDbxUsers.FieldNameUserIsActive)
        scSQL.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = drRow(clsDbxUsers.FieldNamePrivilegeID)
        scSQL.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxUsers.Update: Error updating record in table ""xUsers"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Partial-column update inside the caller's transaction. The SET list is built from the
  ''' parameter names exactly as in the non-transactional version.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection,
                           ByVal stTransaction As SqlTransaction,
                           ByVal lngUserID As Long,
                           ByVal ParamArray aspParams() As SqlParameter)
    Dim strSQL As String
    Dim lstParams As List(Of String) = New List(Of String)

    Try
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " &
                                         "Parameter: " & spParam.ParameterName)
        End If
        ' Builds one "[Column] = @Column" term per parameter. These are joined with commas below,
        ' so their order follows the order of aspParams.
        lstParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next

      strSQL = "UPDATE [xUsers] SET " & String.Join(", ", lstParams.ToArray) & " WHERE [UserID] = @UserID"

      Using scSQL As New SqlCommand(strSQL, scConnection, stTransaction)
        scSQL.CommandTimeout = 30
        scSQL.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
        ' Because @UserID is added by this method, a caller who also passes @UserID adds a second
        ' parameter of that name.
        scSQL.Parameters.AddRange(aspParams)
        scSQL.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxUsers.Update: Error updating " &
                                          "record in table ""xUsers"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Returns the first row of the whole table, or Nothing when the table is empty. With no ORDER
  ''' BY, SQL Server does not define which row comes first.
  ''' </summary>
  Friend Shared Function GetDataRow() As clsDrxUsers
    Dim drData As clsDrxUsers = Nothing

    Try
      Dim strSQL As String = "SELECT [UserID], " &
                                    "[UserName], " &
                                    "[UserPassword], " &
                                    "[UserIsActive], " &
                                    "[PrivilegeID] " &
                               "FROM [xUsers]"

      ' Each read opens and closes its own connection from the shared connection string, so none
      ' of these methods can join a caller's transaction.
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scSQL As New SqlCommand(strSQL, scConnection)
          scSQL.CommandTimeout = 30
          Using sdaAdapter As New SqlDataAdapter(scSQL)
            Using dtDataTable As New clsDtxUsers
              ' Fill loads every row of the table even though only the first is kept, so the cost
              ' grows with the size of the table.
              sdaAdapter.Fill(dtDataTable)

              If dtDataTable.Rows.Count > 0 Then
                ' The DataRow from the typed table is assigned to the typed row variable. drData
                ' stays Nothing when no row came back, and callers must check for that.
                drData = dtDataTable.Rows(0)
              End If
            End Using
          End Using
        End Using

        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataRow: Error retrieving " &
                                         "data from table ""xUsers"": " & ex.Message, ex)
    End Try

    ' Reached only when no exception was thrown. Every failure leaves through the Catch blocks
    ' above instead of returning Nothing.
    Return drData
  End Function

  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrxUsers
    Dim drData As clsDrxUsers = Nothing

    Try
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      strSQL = "SELECT [UserID], " &
                    "[UserName], " &
                    "[UserPassword], " &
                    "[UserIsActive], " &
                    "[PrivilegeID] " &
               "FROM [xUsers]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " &
                                         "Parameter: " & spParam.ParameterName)
        End If

        ' Trim removes '@' from both ends of the name, whereas the Update overloads use TrimStart,
        ' which removes only leading ones. For an ordinary name such as "@UserName", both give
        ' "UserName".
        lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next

      ' With no parameters the WHERE clause is left off, so this overload behaves like the
      ' parameterless GetDataRow.
      If lstParams.Count > 0 Then
        strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scSQL As New SqlCommand(strSQL, scConnection)
          scSQL.CommandTimeout = 30
          ' The same parameter objects that named the columns also supply the values, so name and
          ' value cannot drift apart.
          scSQL.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scSQL)
            Using dtDataTable As New clsDtxUsers
              sdaAdapter.Fill(dtDataTable)

              If dtDataTable.Rows.Count > 0 Then
                drData = dtDataTable.Rows(0)
              End If
            End Using
          End Using
        End Using

        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataRow: Error retrieving " &
                                         "data from table ""xUsers"": " & ex.Message, ex)
    End Try

    Return drData
  End Function

  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrxUsers
    Dim drData As clsDrxUsers = Nothing

    Try
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      strSQL = "SELECT [UserID], " &
                    "[UserName], " &
                    "[UserPassword], " &
                    "[UserIsActive], " &
                    "[PrivilegeID] " &
               "FROM [xUsers]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " &
                                         "Parameter: " & spParam.ParameterName)
        End If

        ' The match operator is chosen from the runtime type of Value. A value that is Nothing or
        ' DBNull is not a String, so it falls through to "=".
        If TypeOf spParam.Value Is String Then
          lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          ' Values that are not strings, such as a Long ID or a Boolean flag, are compared for
          ' equality, because LIKE applies to text.
          lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstParams.Count > 0 Then
        strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scSQL As New SqlCommand(strSQL, scConnection)
          scSQL.CommandTimeout = 30
          scSQL.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scSQL)
            Using dtDataTable As New clsDtxUsers
              sdaAdapter.Fill(dtDataTable)

              If dtDataTable.Rows.Count > 0 Then
                ' Only the first matching row is returned, and with no ORDER BY the server chooses
                ' which row that is.
                drData = dtDataTable.Rows(0)
              End If
            End Using
          End Using
        End Using

        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataRow: Error retrieving " &
                                         "data from table ""xUsers"": " & ex.Message, ex)
    End Try

    Return drData
  End Function

  ''' <summary>
  ''' Looks up a single user by key. It returns Nothing when no row has that UserID, so a missing
  ''' user is not treated as an error.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal lngUserID As Long) As clsDrxUsers
    Dim drData As clsDrxUsers = Nothing

    Try
      Dim strSQL As String = "SELECT [UserID], " &
                                    "[UserName], " &
                                    "[UserPassword], " &
                                    "[UserIsActive], " &
                                    "[PrivilegeID] " &
                               "FROM [xUsers] " &
                               "WHERE [UserID] = @UserID"

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scSQL As New SqlCommand(strSQL, scConnection)
          scSQL.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the Long argument, which gives BigInt, the same
          ' type the Update overloads declare explicitly for @UserID.
          scSQL.Parameters.AddWithValue("@UserID", lngUserID)
          Using sdaAdapter As New SqlDataAdapter(scSQL)
            Using dtDataTable As New clsDtxUsers
              sdaAdapter.Fill(dtDataTable)

              If dtDataTable.Rows.Count > 0 Then
                drData = dtDataTable.Rows(0)
              End If
            End Using
          End Using
        End Using

        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataRow: Error retrieving " &
                                         "data from table ""xUsers"": " & ex.Message, ex)
    End Try

    Return drData
  End Function

  ''' <summary>
  ''' Loads every row of xUsers into a new typed table. An empty table comes back as a table with
  ''' zero rows, not Nothing.
  ''' </summary>
  Friend Shared Function GetDataTable() As clsDtxUsers
    Dim dtDataTable As clsDtxUsers

    Try
      Dim strSQL As String = "SELECT [UserID], " &
                                    "[UserName], " &
                                    "[UserPassword], " &
                                    "[UserIsActive], " &
                                    "[PrivilegeID] " &
                               "FROM [xUsers]"

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scSQL As New SqlCommand(strSQL, scConnection)
          scSQL.CommandTimeout = 30
          Using sdaAdapter As New SqlDataAdapter(scSQL)
            ' The table is created here and is not disposed, because ownership passes to the
            ' caller through the return value.
            dtDataTable = New clsDtxUsers
            sdaAdapter.Fill(dtDataTable)
          End Using
        End Using

        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving " &
                                         "data from table ""xUsers"": " & ex.Message, ex)
    End Try

    ' dtDataTable is assigned before Fill runs, and every failure path throws, so a successful
    ' return never yields an unassigned variable.
    Return dtDataTable
  End Function

  ''' <summary>
  ''' Returns all rows sorted by strOrderBy. A sort expression can't be passed as a SQL parameter,
  ''' so it is checked and then concatenated directly into the statement.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtxUsers
    Dim dtDataTable As clsDtxUsers

    Try
      ' Validation runs before any SQL is built or any connection opens. A rejected sort surfaces
      ' as "clsDbxUsers.GetDataTable: Error retrieving data from table "xUsers": Invalid sort
      ' expression: ...".
      ValidateOrderBy(strOrderBy)

      Dim strSQL As String = "SELECT [UserID], " &
                                    "[UserName], " &
                                    "[UserPassword], " &
                                    "[UserIsActive], " &
                                    "[PrivilegeID] " &
                               "FROM [xUsers] " &
                               "ORDER BY " & strOrderBy

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scSQL As New SqlCommand(strSQL, scConnection)
          scSQL.CommandTimeout = 30
          Using sdaAdapter As New SqlDataAdapter(scSQL)
            dtDataTable = New clsDtxUsers
            sdaAdapter.Fill(dtDataTable)
          End Using
        End Using

        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving " &
                                         "data from table ""xUsers"": " & ex.Message, ex)
    End Try

    Return dtDataTable
  End Function

  ''' <summary>
  ''' Returns every row whose columns equal all the given parameter values, combined with AND. With
  ''' no parameters it returns the whole table.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtxUsers
    Dim dtDataTable As clsDtxUsers

    Try
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      strSQL = "SELECT [UserID], " &
                    "[UserName], " &
                    "[UserPassword], " &
                    "[UserIsActive], " &
                    "[PrivilegeID] " &
               "FROM [xUsers]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " &
                                         "Parameter: " & spParam.ParameterName)
        End If

        ' Each term compares a column to its own placeholder. A name with characters outside the
        ' column naming produces SQL the server rejects, and that error is wrapped below.
        lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next

      If lstParams.Count > 0 Then
        strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scSQL As New SqlCommand(strSQL, scConnection)
          scSQL.CommandTimeout = 30
          scSQL.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scSQL)
            dtDataTable = New clsDtxUsers
            sdaAdapter.Fill(dtDataTable)
          End Using
        End Using

        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving " &
                                         "data from table ""xUsers"": " & ex.Message, ex)
    End Try

    Return dtDataTable
  End Function

  ''' <summary>
  ''' Equality filter plus a validated sort. The WHERE clause is built first, then ORDER BY is
  ''' appended, which is the order SQL requires.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtxUsers
    Dim dtDataTable As clsDtxUsers

    Try
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      strSQL = "SELECT [UserID], " &
                    "[UserName], " &
                    "[UserPassword], " &
                    "[UserIsActive], " &
                    "[PrivilegeID] " &
               "FROM [xUsers]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " &
                                         "Parameter: " & spParam.ParameterName)
        End If

        lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next

      If lstParams.Count > 0 Then
        strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
      End If

      ' The check sits after the filter loop, so a bad parameter name is reported before a bad
      ' sort expression. Both are reported before the database is contacted.
      ValidateOrderBy(strOrderBy)
      strSQL &= " ORDER BY " & strOrderBy

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scSQL As New SqlCommand(strSQL, scConnection)
          scSQL.CommandTimeout = 30
          scSQL.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scSQL)
            dtDataTable = New clsDtxUsers
            sdaAdapter.Fill(dtDataTable)
          End Using
        End Using

        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving " &
                                         "data from table ""xUsers"": " & ex.Message, ex)
    End Try

    Return dtDataTable
  End Function

  ''' <summary>
  ''' Returns every row matching all parameters. String values use LIKE with the caller's wildcards,
  ''' and other values use equality, as in GetDataRowLike.
  ''' </summary>
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtxUsers
    Dim dtDataTable As clsDtxUsers

    Try
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      strSQL = "SELECT [UserID], " &
                    "[UserName], " &
                    "[UserPassword], " &
                    "[UserIsActive], " &
                    "[PrivilegeID] " &
               "FROM [xUsers]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " &
                                         "Parameter: " & spParam.ParameterName)
        End If

        ' For example, @UserName = "%min" and @UserIsActive = True give "WHERE [UserName] LIKE
        ' @UserName AND [UserIsActive] = @UserIsActive".
        If TypeOf spParam.Value Is String Then
          lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstParams.Count > 0 Then
        strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scSQL As New SqlCommand(strSQL, scConnection)
          scSQL.CommandTimeout = 30
          scSQL.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scSQL)
            dtDataTable = New clsDtxUsers
            sdaAdapter.Fill(dtDataTable)
          End Using
        End Using

        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving " &
                                         "data from table ""xUsers"": " & ex.Message, ex)
    End Try

    Return dtDataTable
  End Function

  ''' <summary>
  ''' Combines the LIKE/equality filter of GetDataTableLike with the validated ORDER BY of
  ''' GetDataTableSort.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtxUsers
    Dim dtDataTable As clsDtxUsers

    Try
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      strSQL = "SELECT [UserID], " &
                    "[UserName], " &
                    "[UserPassword], " &
                    "[UserIsActive], " &
                    "[PrivilegeID] " &
               "FROM [xUsers]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " &
                                         "Parameter: " & spParam.ParameterName)
        End If

        If TypeOf spParam.Value Is String Then
          lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstParams.Count > 0 Then
        strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
      End If

      ' The sort text is appended only after it passes validation. The filter values stay as
      ' parameters and never enter the SQL text.
      ValidateOrderBy(strOrderBy)
      strSQL &= " ORDER BY " & strOrderBy

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scSQL As New SqlCommand(strSQL, scConnection)
          scSQL.CommandTimeout = 30
          scSQL.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scSQL)
            dtDataTable = New clsDtxUsers
            sdaAdapter.Fill(dtDataTable)
          End Using
        End Using

        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving " &
                                         "data from table ""xUsers"": " & ex.Message, ex)
    End Try

    Return dtDataTable
  End Function

  ' Accepts only a list of column names, each optionally followed by ASC or DESC.
  Private Shared Sub ValidateOrderBy(ByVal strOrderBy As String)
    ' The pattern takes one or more comma-separated column names, each optionally bracketed,
    ' optionally qualified by one prefix and followed by ASC or DESC, in any letter case.
    ' "[UserName] desc, UserID" passes, while "UserName; DELETE" fails because ';' is not allowed.
    ' A Nothing value is rejected before the regex runs.
    If strOrderBy Is Nothing OrElse
       Not Regex.IsMatch(strOrderBy,
                         "^\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?)*\s*$",
                         RegexOptions.IgnoreCase) Then
      ' Callers catch this inside their own Try, so it reaches the outside wrapped in their
      ' ApplicationException, with this message appended to theirs.
      Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
    End If
  End Sub

End Class
