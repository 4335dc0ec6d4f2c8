' Reads and updates rows of the SQL Server table xAddressTypes, whose columns AddressTypeID
' (bigint), AddressTypeName and AddressTypeShow are named in every statement. The Update overloads
' run on a connection, and optionally a transaction, that the caller supplies and must already
' have opened. Every GetDataRow and GetDataTable variant instead opens its own connection from
' g_strConnectionString, so reads are never part of a caller's transaction. Overloads that take
' SqlParameter arrays take each column name from the parameter name without its '@', so
' "@AddressTypeName" both names the column and carries its value. Every method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException that keeps
' the original as InnerException.
Partial Friend NotInheritable Class clsDbxAddressTypes

  ' Field name constants

  ''' <summary>
  ''' Updates a single record in table "xAddressTypes".
  ''' </summary>
  ''' <param name="scConnection"> Connection </param>
  ''' <param name="lngAddressTypeID"> Column [AddressTypeID] Primary Key bigint </param>
  ''' <param name="aspParams"> Columns to update </param>
  Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal lngAddressTypeID As Long, _
                           ParamArray aspParams() As SqlClient.SqlParameter)

    ' Builds the SET list from the parameter names, then binds the key and the given parameters to
    ' one UPDATE. For "@AddressTypeName" and "@AddressTypeShow" the statement becomes "UPDATE
    ' [xAddressTypes] SET [AddressTypeName] = @AddressTypeName, [AddressTypeShow] =
    ' @AddressTypeShow WHERE [AddressTypeID] = @AddressTypeID". This overload passes no
    ' transaction, and ADO.NET raises InvalidOperationException if the connection has a pending
    ' local transaction, so use the transaction overload in that case.
    Dim strSQL As String
    Dim lstrSetClauses As New List(Of String)

    Try

      For Each param As SqlClient.SqlParameter In aspParams
        ' The '@' check runs before any SQL is built, so a badly named parameter stops the update
        ' with nothing sent. The exception is thrown inside the Try, so the general handler below
        ' wraps it a second time.
        If Not param.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
        End If
        ' TrimStart removes only leading '@' characters, so "@AddressTypeShow" yields
        ' "[AddressTypeShow] = @AddressTypeShow". The column name and the placeholder come from
        ' the same parameter, so the name must match a real column.
        lstrSetClauses.Add("[" & param.ParameterName.TrimStart("@"c) & "] = " & param.ParameterName)
      Next

      ' With no parameters the SET list is empty and the text reads "SET  WHERE"; the server
      ' rejects it, and the caller sees the wrapped ApplicationException. String.Join takes the
      ' separator first, unlike the Visual Basic Join used by the read methods.
      strSQL = "UPDATE [xAddressTypes] " _
             & "SET " & String.Join(", ", lstrSetClauses.ToArray()) _
             & " WHERE [AddressTypeID] = @AddressTypeID"

      Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        ' CommandTimeout is in seconds; a statement that runs longer raises a SqlException, which
        ' the handler below wraps.
        cmdCommand.CommandTimeout = 30
        ' The key is bound with an explicit BigInt type. The caller's parameters keep whatever
        ' types and values they were built with.
        cmdCommand.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
        ' AddRange attaches the caller's own SqlParameter objects. ADO.NET throws if one already
        ' belongs to another command's collection, so reusing a parameter object from an earlier
        ' call can fail here.
        cmdCommand.Parameters.AddRange(aspParams)
        ' The affected-row count is not read, so an AddressTypeID that matches no row changes
        ' nothing and raises no error.
        cmdCommand.ExecuteNonQuery()
      End Using

    Catch threx As Threading.ThreadAbortException
      ' ThreadAbortException is caught first and rethrown as it is, so the general handler below
      ' never wraps it.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Update: " & _
                                     "Error updating record in table ""xAddressTypes"": " & _
                                     ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Updates a single record in table "xAddressTypes".
  ''' </summary>
  ''' <param name="scConnection"> Connection </param>
  ''' <param name="stTransaction"> Transaction </param>
  ''' <param name="lngAddressTypeID"> Column [AddressTypeID] Primary Key bigint </param>
  ''' <param name="strAddressTypeName"> Column [AddressTypeName] varchar </param>
  ''' <param name="blnAddressTypeShow"> Column [AddressTypeShow] bit </param>
  Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal stTransaction As SqlClient.SqlTransaction, _
                           ByVal lngAddressTypeID As Long, _
                           ByVal strAddressTypeName As String, _
                           ByVal blnAddressTypeShow As Boolean)

    ' Writes both non-key columns together, so every call overwrites AddressTypeName and
    ' AddressTypeShow even when only one has changed. The command is enlisted in stTransaction,
    ' which must belong to scConnection; ADO.NET raises InvalidOperationException when they
    ' differ. The change becomes permanent only when the caller commits.
    Dim strSQL As String

    Try

      strSQL = "UPDATE [xAddressTypes] " _
             & "SET [AddressTypeName] = @AddressTypeName, " _
             & "[AddressTypeShow] = @AddressTypeShow " _
             & "WHERE [AddressTypeID] = @AddressTypeID"

      Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
        ' VarChar is given with no size, so SqlClient takes the size from the length of the string
        ' passed on each call.
        cmdCommand.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = strAddressTypeName
        cmdCommand.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = blnAddressTypeShow
        cmdCommand.ExecuteNonQuery()
      End Using

    Catch threx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Update: " & _
                                     "Error updating record in table ""xAddressTypes"": " & _
                                     ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Updates a single record in table "xAddressTypes" using data from a clsDbxAddressTypes.clsDrxAddressTypes.
  ''' </summary>
  ''' <param name="scConnection"> Connection </param>
  ''' <param name="stTransaction"> Transaction </param>
  ''' <param name="drRow"> Data Row </param>
  Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal stTransaction As SqlClient.SqlTransaction, _
                           ByVal drRow As clsDrxAddressTypes)

    ' Takes all three values from the row, including the key, so the WHERE clause targets whatever
    ' AddressTypeID the row holds. Each value is read through the row's indexer as Object and
    ' assigned as it is, so a DBNull in the row is sent as SQL NULL. A Nothing drRow makes the
    ' first indexer call throw, and that error is wrapped below.
    Dim strSQL As String

    Try

      strSQL = "UPDATE [xAddressTypes] " _
             & "SET [AddressTypeName] = @AddressTypeName, " _
             & "[AddressTypeShow] = @AddressTypeShow " _
             & "WHERE [AddressTypeID] = @AddressTypeID"

      Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 30
        ' The FieldName constants pick the row's columns by name. A name the row lacks makes the
        ' indexer throw before anything is sent.
        cmdCommand.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = drRow(FieldNameAddressTypeID)
        cmdCommand.Parameters.Add("@AddressTypeName", SqlDbType.VarChar).Value = drRow(FieldNameAddressTypeName)
        cmdCommand.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = drRow(FieldNameAddressTypeShow)
        cmdCommand.ExecuteNonQuery()
      End Using

    Catch threx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Update: " & _
                                     "Error updating record in table ""xAddressTypes"": " & _
                                     ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Updates a single record in table "xAddressTypes".
  ''' </summary>
  ''' <param name="scConnection"> Connection </param>
  ''' <param name="stTransaction"> Transaction </param>
  ''' <param name="lngAddressTypeID"> Column [AddressTypeID] Primary Key bigint </param>
  ''' <param name="aspParams"> Columns to update </param>
  Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal stTransaction As SqlClient.SqlTransaction, _
                           ByVal lngAddressTypeID As Long, _
                           ParamArray aspParams() As SqlClient.SqlParameter)

    ' Builds the SET list the same way as the connection-only overload, but enlists the command in
    ' stTransaction, so a rollback by the caller undoes the update. The key placeholder
    ' @AddressTypeID is always bound separately from the caller's parameters.
    Dim strSQL As String
    Dim lstrSetClauses As New List(Of String)

    Try

      For Each param As SqlClient.SqlParameter In aspParams
        If Not param.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
        End If
        ' For example, the single parameter "@AddressTypeName" with value "Home" gives "SET
        ' [AddressTypeName] = @AddressTypeName" and leaves AddressTypeShow untouched. The
        ' three-column overloads, by contrast, always write both columns.
        lstrSetClauses.Add("[" & param.ParameterName.TrimStart("@"c) & "] = " & param.ParameterName)
      Next

      strSQL = "UPDATE [xAddressTypes] " _
             & "SET " & String.Join(", ", lstrSetClauses.ToArray()) _
             & " WHERE [AddressTypeID] = @AddressTypeID"

      Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.Add("@AddressTypeID", SqlDbType.BigInt).Value = lngAddressTypeID
        ' The caller's parameters are appended after the key; their order does not matter because
        ' SqlClient binds parameters by name.
        cmdCommand.Parameters.AddRange(aspParams)
        cmdCommand.ExecuteNonQuery()
      End Using

    Catch threx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Update: " & _
                                     "Error updating record in table ""xAddressTypes"": " & _
                                     ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Get a single record from the database table xAddressTypes.
  ''' </summary>
  ''' <returns> Data row </returns>
  Friend Shared Function GetDataRow() As clsDrxAddressTypes

    ' Returns the first row of an unfiltered SELECT that has no ORDER BY, so when the table holds
    ' several rows the server decides which one comes back. An empty table returns Nothing.
    Dim drRow As clsDrxAddressTypes = Nothing
    Dim strSQL As String

    Try

      strSQL = "SELECT [AddressTypeID], " _
             & "[AddressTypeName], " _
             & "[AddressTypeShow] " _
             & "FROM [xAddressTypes]"

      Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          Using adCmd As New SqlClient.SqlDataAdapter(cmdCommand)
            ' Disposing the table at the end of this block does not clear its rows, so the
            ' returned row still holds the values read here.
            Using dtData As New clsDtxAddressTypes
              adCmd.Fill(dtData)
              If dtData.Rows.Count > 0 Then
                ' Only the first row is kept; any further rows are discarded along with the table.
                drRow = dtData.Rows(0)
              End If
            End Using
          End Using
        End Using
        cnConnection.Close()
      End Using

    Catch threx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataRow: " & _
                                     "Error retrieving data from table ""xAddressTypes"": " & _
                                     ex.Message, ex)
    End Try

    Return drRow

  End Function

  ''' <summary>
  ''' Get a single record from the database table xAddressTypes.
  ''' </summary>
  ''' <param name="aspParams"> Columns to search on </param>
  ''' <returns> Data row </returns>
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDrxAddressTypes

    ' Filters on every given parameter by equality, joined with AND, and returns the first
    ' matching row, or Nothing when none match. With no parameters the WHERE clause is left out,
    ' so it behaves like the parameterless overload.
    Dim drRow As clsDrxAddressTypes = Nothing
    Dim strSQL As String
    Dim lstrWhereClauses As New List(Of String)

    Try

      strSQL = "SELECT [AddressTypeID], " _
             & "[AddressTypeName], " _
             & "[AddressTypeShow] " _
             & "FROM [xAddressTypes]"

      For Each param As SqlClient.SqlParameter In aspParams
        If Not param.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
        End If
        ' Trim, unlike the TrimStart used by the Update overloads, also strips trailing '@'
        ' characters. For ordinary names such as "@AddressTypeShow" both give "AddressTypeShow".
        lstrWhereClauses.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
      Next

      ' For example, "@AddressTypeName" = "Home" and "@AddressTypeShow" = True produce "... FROM
      ' [xAddressTypes] WHERE [AddressTypeName] = @AddressTypeName AND [AddressTypeShow] =
      ' @AddressTypeShow".
      If lstrWhereClauses.Count > 0 Then
        ' This is the Visual Basic runtime Join, which takes the array first and the separator
        ' second.
        strSQL &= " WHERE " & Join(lstrWhereClauses.ToArray(), " AND ")
      End If

      Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          ' Each placeholder in the WHERE text has its matching parameter in this collection,
          ' because both were built from the same array.
          cmdCommand.Parameters.AddRange(aspParams)
          Using adCmd As New SqlClient.SqlDataAdapter(cmdCommand)
            Using dtData As New clsDtxAddressTypes
              adCmd.Fill(dtData)
              If dtData.Rows.Count > 0 Then
                drRow = dtData.Rows(0)
              End If
            End Using
          End Using
        End Using
        cnConnection.Close()
      End Using

    Catch threx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataRow: " & _
                                     "Error retrieving data from table ""xAddressTypes"": " & _
                                     ex.Message, ex)
    End Try

    Return drRow

  End Function

  ''' <summary>
  ''' Get a single record from the database table xAddressTypes.
  ''' Uses a WHERE clause with LIKE for string parameters.
  ''' </summary>
  ''' <param name="aspParams"> Columns to search on </param>
  ''' <returns> Data row </returns>
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDrxAddressTypes

    ' Builds the filter as GetDataRow does, except that String values are compared with LIKE, so
    ' the caller controls matching through wildcards in the value. For example, "@AddressTypeName"
    ' = "Ho%" finds a name starting with "Ho". Only the first match is returned, and with several
    ' matches which one is unspecified, since there is no ORDER BY.
    Dim drRow As clsDrxAddressTypes = Nothing
    Dim strSQL As String
    Dim lstrWhereClauses As New List(Of String)

    Try

      strSQL = "SELECT [AddressTypeID], " _
             & "[AddressTypeName], " _
             & "[AddressTypeShow] " _
             & "FROM [xAddressTypes]"

      For Each param As SqlClient.SqlParameter In aspParams
        If Not param.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
        End If
        ' The choice depends on the value's runtime type: a String gives LIKE, and any other value
        ' gives "=". A DBNull value therefore compares with "= NULL", which matches no row under
        ' SQL Server's default ANSI_NULLS setting.
        If TypeOf (param.Value) Is String Then
          ' A string without '%' or '_' compares like equality. The caller must escape those
          ' characters to match them literally in data.
          lstrWhereClauses.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
        Else
          lstrWhereClauses.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
        End If
      Next

      If lstrWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrWhereClauses.ToArray(), " AND ")
      End If

      Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          cmdCommand.Parameters.AddRange(aspParams)
          Using adCmd As New SqlClient.SqlDataAdapter(cmdCommand)
            Using dtData As New clsDtxAddressTypes
              adCmd.Fill(dtData)
              If dtData.Rows.Count > 0 Then
                drRow = dtData.Rows(0)
              End If
            End Using
          End Using
        End Using
        cnConnection.Close()
      End Using

    Catch threx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataRow: " & _
                                     "Error retrieving data from table ""xAddressTypes"": " & _
                                     ex.Message, ex)
    End Try

    Return drRow

  End Function

  ''' <summary>
  ''' Get a single record from the database table xAddressTypes.
  ''' </summary>
  ''' <param name="lngAddressTypeID"> Column [AddressTypeID] Primary Key bigint </param>
  ''' <returns> Data row </returns>
  Friend Shared Function GetDataRow(ByVal lngAddressTypeID As Long) As clsDrxAddressTypes

    ' Looks up a row by AddressTypeID; Nothing means no row has that ID.
    Dim drRow As clsDrxAddressTypes = Nothing
    Dim strSQL As String

    Try

      strSQL = "SELECT [AddressTypeID], " _
             & "[AddressTypeName], " _
             & "[AddressTypeShow] " _
             & "FROM [xAddressTypes] " _
             & "WHERE [AddressTypeID] = @AddressTypeID"

      Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the .NET type, and a Long maps to bigint, the
          ' same type the Update overloads bind explicitly.
          cmdCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)
          Using adCmd As New SqlClient.SqlDataAdapter(cmdCommand)
            Using dtData As New clsDtxAddressTypes
              adCmd.Fill(dtData)
              If dtData.Rows.Count > 0 Then
                drRow = dtData.Rows(0)
              End If
            End Using
          End Using
        End Using
        cnConnection.Close()
      End Using

    Catch threx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataRow: " & _
                                     "Error retrieving data from table ""xAddressTypes"": " & _
                                     ex.Message, ex)
    End Try

    Return drRow

  End Function

  ''' <summary>
  ''' Retrieve records from the database table "xAddressTypes".
  ''' </summary>
  ''' <returns> DataTable with records from table "xAddressTypes" </returns>
  Friend Shared Function GetDataTable() As clsDtxAddressTypes

    ' Returns every row of the table in a new clsDtxAddressTypes, in whatever order the server
    ' sends them. An empty table gives a table with no rows, not Nothing. dtData stays unassigned
    ' only when an exception is thrown, and in that case the method leaves through the handler.
    Dim dtData As clsDtxAddressTypes
    Dim strSQL As String

    Try

      strSQL = "SELECT [AddressTypeID], " _
             & "[AddressTypeName], " _
             & "[AddressTypeShow] " _
             & "FROM [xAddressTypes]"

      Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          Using adCmd As New SqlClient.SqlDataAdapter(cmdCommand)
            ' The table is returned to the caller, so unlike the table in GetDataRow it is not
            ' placed in a Using block.
            dtData = New clsDtxAddressTypes
            adCmd.Fill(dtData)
          End Using
        End Using
        cnConnection.Close()
      End Using

    Catch threx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: " & _
                                     "Error retrieving data from table ""xAddressTypes"": " & _
                                     ex.Message, ex)
    End Try

    Return dtData

  End Function

  ''' <summary>
  ''' Retrieve records from the database table "xAddressTypes".
  ''' </summary>
  ''' <param name="strOrderBy"> Sort order of returned rows </param>
  ''' <returns> DataTable with records from table "xAddressTypes" </returns>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtxAddressTypes

    ' Returns all rows sorted by a caller-supplied ORDER BY list. That list is spliced into the
    ' SQL text, which is why it is checked first. Nothing, an empty string or spaces all pass the
    ' check and produce no ORDER BY.
    Dim dtData As clsDtxAddressTypes
    Dim strSQL As String

    Try

      ' Only a comma-separated list of column names, each optionally followed by ASC or DESC,
      ' passes, so "[AddressTypeName] DESC, [AddressTypeID]" is accepted. Text containing a quote,
      ' semicolon, dash, parenthesis or further words is rejected before any SQL is built.
      If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If

      ' The trailing space after [xAddressTypes] separates the table name from the optional sort.
      ' "AddressTypeName DESC" yields "... FROM [xAddressTypes] ORDER BY AddressTypeName DESC",
      ' while a blank sort leaves only that space.
      strSQL = "SELECT [AddressTypeID], " _
             & "[AddressTypeName], " _
             & "[AddressTypeShow] " _
             & "FROM [xAddressTypes] " _
             & If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

      Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          Using adCmd As New SqlClient.SqlDataAdapter(cmdCommand)
            dtData = New clsDtxAddressTypes
            adCmd.Fill(dtData)
          End Using
        End Using
        cnConnection.Close()
      End Using

    Catch threx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: " & _
                                     "Error retrieving data from table ""xAddressTypes"": " & _
                                     ex.Message, ex)
    End Try

    Return dtData

  End Function

  ''' <summary>
  ''' Retrieve records from the database table "xAddressTypes".
  ''' </summary>
  ''' <param name="aspParams"> Columns to search on </param>
  ''' <returns> DataTable with records from table "xAddressTypes" </returns>
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtxAddressTypes

    ' Returns every row that matches all parameters by equality, in server order; with no
    ' parameters it returns the whole table. A parameter named after a column the table lacks
    ' makes the server reject the query, and the error is reported wrapped.
    Dim dtData As clsDtxAddressTypes
    Dim strSQL As String
    Dim lstrWhereClauses As New List(Of String)

    Try

      strSQL = "SELECT [AddressTypeID], " _
             & "[AddressTypeName], " _
             & "[AddressTypeShow] " _
             & "FROM [xAddressTypes]"

      For Each param As SqlClient.SqlParameter In aspParams
        If Not param.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
        End If
        lstrWhereClauses.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
      Next

      If lstrWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrWhereClauses.ToArray(), " AND ")
      End If

      Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          cmdCommand.Parameters.AddRange(aspParams)
          Using adCmd As New SqlClient.SqlDataAdapter(cmdCommand)
            dtData = New clsDtxAddressTypes
            adCmd.Fill(dtData)
          End Using
        End Using
        cnConnection.Close()
      End Using

    Catch threx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: " & _
                                     "Error retrieving data from table ""xAddressTypes"": " & _
                                     ex.Message, ex)
    End Try

    Return dtData

  End Function

  ''' <summary>
  ''' Retrieve records from the database table "xAddressTypes".
  ''' </summary>
  ''' <param name="strOrderBy"> Sort order of returned rows </param>
  ''' <param name="aspParams"> Columns to search on </param>
  ''' <returns> DataTable with records from table "xAddressTypes" </returns>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtxAddressTypes

    ' Combines the equality filter of GetDataTable with a checked sort list. WHERE is appended
    ' before ORDER BY because SQL requires that order. For "@AddressTypeShow" = True and
    ' strOrderBy "AddressTypeName", the text ends "WHERE [AddressTypeShow] = @AddressTypeShow
    ' ORDER BY AddressTypeName".
    Dim dtData As clsDtxAddressTypes
    Dim strSQL As String
    Dim lstrWhereClauses As New List(Of String)

    Try

      strSQL = "SELECT [AddressTypeID], " _
             & "[AddressTypeName], " _
             & "[AddressTypeShow] " _
             & "FROM [xAddressTypes]"

      For Each param As SqlClient.SqlParameter In aspParams
        If Not param.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
        End If
        lstrWhereClauses.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
      Next

      If lstrWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrWhereClauses.ToArray(), " AND ")
      End If

      ' Here the WHERE text is built before this check, unlike the single-argument
      ' GetDataTableSort. Nothing is sent to the server until the check passes, so a rejected sort
      ' still sends no query.
      If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If

      ' The leading space is needed because the base SELECT and the WHERE text both end without
      ' one.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

      Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          cmdCommand.Parameters.AddRange(aspParams)
          Using adCmd As New SqlClient.SqlDataAdapter(cmdCommand)
            dtData = New clsDtxAddressTypes
            adCmd.Fill(dtData)
          End Using
        End Using
        cnConnection.Close()
      End Using

    Catch threx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: " & _
                                     "Error retrieving data from table ""xAddressTypes"": " & _
                                     ex.Message, ex)
    End Try

    Return dtData

  End Function

  ''' <summary>
  ''' Retrieve records from the database table "xAddressTypes".
  ''' Uses a WHERE clause with LIKE for string parameters.
  ''' </summary>
  ''' <param name="aspParams"> Columns to search on </param>
  ''' <returns> DataTable with records from table "xAddressTypes" </returns>
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtxAddressTypes

    ' Returns all rows that match every parameter, using LIKE for String values and "=" for the
    ' rest, in server order. For example, "@AddressTypeName" = "%Post%" with "@AddressTypeShow" =
    ' True returns every shown type whose name contains "Post".
    Dim dtData As clsDtxAddressTypes
    Dim strSQL As String
    Dim lstrWhereClauses As New List(Of String)

    Try

      strSQL = "SELECT [AddressTypeID], " _
             & "[AddressTypeName], " _
             & "[AddressTypeShow] " _
             & "FROM [xAddressTypes]"

      For Each param As SqlClient.SqlParameter In aspParams
        If Not param.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
        End If
        ' The test looks at param.Value, not the parameter's SqlDbType. A parameter declared
        ' VarChar but holding a non-String value is therefore compared with "=".
        If TypeOf (param.Value) Is String Then
          lstrWhereClauses.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
        Else
          lstrWhereClauses.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
        End If
      Next

      If lstrWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrWhereClauses.ToArray(), " AND ")
      End If

      Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          cmdCommand.Parameters.AddRange(aspParams)
          Using adCmd As New SqlClient.SqlDataAdapter(cmdCommand)
            dtData = New clsDtxAddressTypes
            adCmd.Fill(dtData)
          End Using
        End Using
        cnConnection.Close()
      End Using

    Catch threx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: " & _
                                     "Error retrieving data from table ""xAddressTypes"": " & _
                                     ex.Message, ex)
    End Try

    Return dtData

  End Function

  ''' <summary>
  ''' Retrieve records from the database table "xAddressTypes".
  ''' Uses a WHERE clause with LIKE for string parameters.
  ''' </summary>
  ''' <param name="strOrderBy"> Sort order of returned rows </param>
  ''' <param name="aspParams"> Columns to search on </param>
  ''' <returns> DataTable with records from table "xAddressTypes" </returns>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                              ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtxAddressTypes

    ' Applies the LIKE filter of GetDataTableLike and then a checked sort list, giving text such
    ' as "... WHERE [AddressTypeName] LIKE @AddressTypeName ORDER BY AddressTypeID DESC".
    Dim dtData As clsDtxAddressTypes
    Dim strSQL As String
    Dim lstrWhereClauses As New List(Of String)

    Try

      strSQL = "SELECT [AddressTypeID], " _
             & "[AddressTypeName], " _
             & "[AddressTypeShow] " _
             & "FROM [xAddressTypes]"

      For Each param As SqlClient.SqlParameter In aspParams
        If Not param.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
        End If
        If TypeOf (param.Value) Is String Then
          lstrWhereClauses.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
        Else
          lstrWhereClauses.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
        End If
      Next

      If lstrWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrWhereClauses.ToArray(), " AND ")
      End If

      ' The check has the same rule as GetDataTableSort and runs before the command is
      ' created.
      If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If

      ' Only a non-blank sort adds ORDER BY; Nothing, an empty string or spaces leave the filtered
      ' query unsorted.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

      Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          cmdCommand.Parameters.AddRange(aspParams)
          Using adCmd As New SqlClient.SqlDataAdapter(cmdCommand)
            dtData = New clsDtxAddressTypes
            adCmd.Fill(dtData)
          End Using
        End Using
        cnConnection.Close()
      End Using

    Catch threx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: " & _
                                     "Error retrieving data from table ""xAddressTypes"": " & _
                                     ex.Message, ex)
    End Try

    Return dtData

  End Function

  ''' <summary>
  ''' Retrieve records from the database table "xAddressTypes".
  ''' </summary>
  ''' <param name="lngAddressTypeID"> Column [AddressTypeID] Primary Key bigint </param>
  ''' <returns> DataTable with records from table "xAddressTypes" </returns>
  Friend Shared Function GetDataTable(ByVal lngAddressTypeID As Long) As clsDtxAddressTypes

    ' Performs the same lookup as GetDataRow(Long) but returns the whole table. An unknown ID
    ' gives an empty table rather than Nothing. If AddressTypeID is unique, as its parameter
    ' description states, the table holds at most one row.
    Dim dtData As clsDtxAddressTypes
    Dim strSQL As String

    Try

      strSQL = "SELECT [AddressTypeID], " _
             & "[AddressTypeName], " _
             & "[AddressTypeShow] " _
             & "FROM [xAddressTypes] " _
             & "WHERE [AddressTypeID] = @AddressTypeID"

      Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          cmdCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)
          Using adCmd As New SqlClient.SqlDataAdapter(cmdCommand)
            dtData = New clsDtxAddressTypes
            adCmd.Fill(dtData)
          End Using
        End Using
        cnConnection.Close()
      End Using

    Catch threx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: " & _
                                     "Error retrieving data from table ""xAddressTypes"": " & _
                                     ex.Message, ex)
    End Try

    Return dtData

  End Function

  ''' <summary>
  ''' Retrieve records from the database table "xAddressTypes".
  ''' </summary>
  ''' <param name="strOrderBy"> Sort order of returned rows </param>
  ''' <param name="lngAddressTypeID"> Column [AddressTypeID] Primary Key bigint </param>
  ''' <returns> DataTable with records from table "xAddressTypes" </returns>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal lngAddressTypeID As Long) As clsDtxAddressTypes

    ' Validates the sort before building the SQL, then appends it after the key filter. The space
    ' that ends the WHERE text keeps "ORDER BY" from running into "@AddressTypeID".
    Dim dtData As clsDtxAddressTypes
    Dim strSQL As String

    Try

      ' An invalid sort list throws here, inside the Try, so it reaches the caller wrapped in a
      ' second ApplicationException.
      If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If

      strSQL = "SELECT [AddressTypeID], " _
             & "[AddressTypeName], " _
             & "[AddressTypeShow] " _
             & "FROM [xAddressTypes] " _
             & "WHERE [AddressTypeID] = @AddressTypeID " _
             & If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

      Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          cmdCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)
          Using adCmd As New SqlClient.SqlDataAdapter(cmdCommand)
            dtData = New clsDtxAddressTypes
            adCmd.Fill(dtData)
          End Using
        End Using
        cnConnection.Close()
      End Using

    Catch threx As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: " & _
                                     "Error retrieving data from table ""xAddressTypes"": " & _
                                     ex.Message, ex)
    End Try

    Return dtData

  End Function

End Class
