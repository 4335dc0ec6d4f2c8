' Data-access routines for the qStage table, which holds StageID, StageDescription and
' StageIsActive. The two Update overloads write through a connection and transaction the caller
' supplies, while each read method opens its own connection from g_strConnectionString and returns
' one typed row, a typed table or a typed dataset. Filtered reads turn each SqlParameter's name
' into a column test, so "@StageIsActive" becomes "[StageIsActive] = @StageIsActive", and join
' these tests with AND; the Like variants compare string values with LIKE instead. Sort variants
' pass the ORDER BY text through SQLHelper.IsColumnList before appending it. Every method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException, keeping
' the cause as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbqStage


  '  Procedure to update a record in the database
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrqStage)

    ' Writes the description and active flag of the row whose StageID matches drRow, inside the
    ' caller's transaction. The caller must pass an open connection and a transaction that belongs
    ' to it, and must commit or roll back afterwards.
    Try

      Dim strSQL As String
      strSQL = "UPDATE [qStage] SET [StageDescription] = @StageDescription, [StageIsActive] = @StageIsActive WHERE [StageID] = @StageID"

      '  Use the passed SqlConnection and SqlTransaction to execute
      '  this UPDATE query.
      Using cmdQuery As New SqlCommand(strSQL, scConnection, stTransaction)

        ' The limit is 30 seconds. A longer run ends in a timeout SqlException, which the Catch
        ' below wraps.
        cmdQuery.CommandTimeout = 30

        ' Values are read from the row through the FieldName keys, so all three columns are always
        ' written, including any DBNull the row holds.
        cmdQuery.Parameters.Add("@StageID", SqlDbType.BigInt).Value = drRow(FieldNameStageID)
        cmdQuery.Parameters.Add("@StageDescription", SqlDbType.VarChar).Value = drRow(FieldNameStageDescription)
        cmdQuery.Parameters.Add("@StageIsActive", SqlDbType.Bit).Value = drRow(FieldNameStageIsActive)

        ' The affected-row count is not checked. A StageID with no matching row changes nothing
        ' and raises no error.
        cmdQuery.ExecuteNonQuery()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' Rethrowing here keeps a thread abort from being wrapped in the ApplicationException below,
      ' so it keeps its own type.
      Throw

    Catch ex As Exception
      ' Any other failure, such as a timeout or a transaction from another connection, is wrapped
      ' with the table name, and the original stays as InnerException.
      Throw New ApplicationException("clsDbqStage.Update: Error updating record in table ""qStage"": " & ex.Message, ex)

    End Try

  End Sub


  '  Procedure to update a record in the database
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngStageID As Long, ByVal ParamArray aspParams() As SqlParameter)

    ' Writes only the columns named by the passed parameters, using each name without its '@' as
    ' the column. For example, @StageDescription and @StageIsActive produce "UPDATE [qStage] SET
    ' [StageDescription] = @StageDescription, [StageIsActive] = @StageIsActive WHERE [StageID] =
    ' @StageID".
    Try

      Dim lstrSetClauses As New List(Of String)
      Dim lstrSQL As String

      For Each spParam As SqlParameter In aspParams
        ' A name without '@' would not match its placeholder, so it is refused before any SQL is
        ' built. This throw is inside the Try, so the Catch below wraps it again with the table
        ' prefix.
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        lstrSetClauses.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' With no parameters the SET list is empty. The server then rejects the statement, and the
      ' error arrives as the wrapped ApplicationException.
      lstrSQL = "UPDATE [qStage] SET " & String.Join(", ", lstrSetClauses.ToArray) & " WHERE [StageID] = @StageID"

      '  Use the passed SqlConnection and SqlTransaction to execute
      '  this UPDATE query.
      Using cmdQuery As New SqlCommand(lstrSQL, scConnection, stTransaction)

        cmdQuery.CommandTimeout = 30

        ' This method adds @StageID itself, so callers pass only the columns to change. A caller
        ' parameter with that same name would be declared twice and fail.
        cmdQuery.Parameters.Add("@StageID", SqlDbType.BigInt).Value = lngStageID
        ' ADO.NET lets a SqlParameter belong to only one parameter collection, so the objects
        ' passed in should not also be given to another command.
        cmdQuery.Parameters.AddRange(aspParams)

        cmdQuery.ExecuteNonQuery()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqStage.Update: Error updating record in table ""qStage"": " & ex.Message, ex)

    End Try

  End Sub


  Friend Shared Function GetDataRow() As clsDrqStage

    ' The result stays Nothing when the query returns no rows, so callers must test for Nothing
    ' rather than expect an exception.
    GetDataRow = Nothing

    Try

      Dim lstrSQL As String
      ' The query has no WHERE and no ORDER BY. Without ORDER BY the database does not guarantee
      ' which row comes first.
      lstrSQL = "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

      Using scConnection As New SqlConnection(g_strConnectionString)
        ' The read methods open their own connection and do not join any transaction a caller
        ' holds for Update.
        scConnection.Open()

        Using cmdQuery As New SqlCommand(lstrSQL, scConnection)
          cmdQuery.CommandTimeout = 30

          Using sdaAdapter As New SqlDataAdapter(cmdQuery)
            Using dt As New clsDtqStage
              ' Fill runs the query and loads every row into the typed table, although only the
              ' first row is kept.
              sdaAdapter.Fill(dt)

              If (dt.Rows.Count > 0) Then
                ' Only the first row is returned, and any further rows are dropped along with the
                ' table.
                GetDataRow = dt.Rows(0)
              End If

            End Using

          End Using

        End Using

        ' If an exception escapes before this point, this line is skipped and End Using still
        ' closes the connection.
        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqStage.GetDataRow: Error retrieving data from table ""qStage"": " & ex.Message, ex)

    End Try

  End Function


  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrqStage

    ' Returns the first row that matches every parameter, or Nothing when no row matches.
    GetDataRow = Nothing

    Try

      Dim lstrSQL As String
      Dim spParam As SqlParameter
      Dim lstrWhereClauses As New List(Of String)

      lstrSQL = "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Trim strips '@' from both ends, so "@StageID" gives "[StageID] = @StageID".
        lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' With no parameters no WHERE is added, and the query reads the whole table just as the
      ' parameterless overload does.
      If lstrWhereClauses.Count > 0 Then
        ' The clauses are joined with AND, for example "WHERE [StageIsActive] = @StageIsActive AND
        ' [StageDescription] = @StageDescription", so a row must match all of them.
        lstrSQL = lstrSQL & " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using cmdQuery As New SqlCommand(lstrSQL, scConnection)
          cmdQuery.CommandTimeout = 30
          ' The caller's parameters supply the values for the placeholders built above. A DBNull
          ' value gives "= NULL", which under SQL null rules matches no row.
          cmdQuery.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(cmdQuery)
            Using dt As New clsDtqStage
              sdaAdapter.Fill(dt)

              If (dt.Rows.Count > 0) Then
                GetDataRow = dt.Rows(0)
              End If

            End Using

          End Using

        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqStage.GetDataRow: Error retrieving data from table ""qStage"": " & ex.Message, ex)

    End Try

  End Function


  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrqStage

    ' Works like GetDataRow with parameters, except that string values are matched with LIKE.
    GetDataRowLike = Nothing

    Try

      Dim lstrSQL As String
      Dim spParam As SqlParameter
      Dim lstrWhereClauses As New List(Of String)

      lstrSQL = "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The test checks the runtime type of Value. A string gets LIKE, while a number, Boolean
        ' or DBNull gets equality. No wildcards are added here, so the caller writes any % or _
        ' into the value itself, for example "%Draft%".
        If TypeOf spParam.Value Is String Then
          lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstrWhereClauses.Count > 0 Then
        lstrSQL = lstrSQL & " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using cmdQuery As New SqlCommand(lstrSQL, scConnection)
          cmdQuery.CommandTimeout = 30
          cmdQuery.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(cmdQuery)
            Using dt As New clsDtqStage
              sdaAdapter.Fill(dt)

              If (dt.Rows.Count > 0) Then
                ' Returns the first match only, or Nothing when no row matches.
                GetDataRowLike = dt.Rows(0)
              End If

            End Using

          End Using

        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqStage.GetDataRow: Error retrieving data from table ""qStage"": " & ex.Message, ex)

    End Try

  End Function


  Friend Shared Function GetDataRow(ByVal lngStageID As Long) As clsDrqStage

    ' Looks up a single stage by its key. Nothing means no row has that StageID.
    GetDataRow = Nothing

    Try

      Dim lstrSQL As String
      lstrSQL = "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage] WHERE [StageID] = @StageID"

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using cmdQuery As New SqlCommand(lstrSQL, scConnection)
          cmdQuery.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the Long argument, which maps to BigInt, the
          ' same type Update declares explicitly.
          cmdQuery.Parameters.AddWithValue("@StageID", lngStageID)

          Using sdaAdapter As New SqlDataAdapter(cmdQuery)
            Using dt As New clsDtqStage
              sdaAdapter.Fill(dt)

              If (dt.Rows.Count > 0) Then
                GetDataRow = dt.Rows(0)
              End If

            End Using

          End Using

        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqStage.GetDataRow: Error retrieving data from table ""qStage"": " & ex.Message, ex)

    End Try

  End Function


  Friend Shared Function GetDataTable() As clsDtqStage

    ' Unlike the GetDataRow methods, this returns an empty table rather than Nothing when no rows
    ' exist.
    Try

      Dim lstrSQL As String
      lstrSQL = "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using cmdQuery As New SqlCommand(lstrSQL, scConnection)
          cmdQuery.CommandTimeout = 30

          Using sdaAdapter As New SqlDataAdapter(cmdQuery)
            ' The result is created just before Fill. If Fill fails, the caller gets the wrapped
            ' exception and never a partly filled table.
            GetDataTable = New clsDtqStage
            sdaAdapter.Fill(GetDataTable)
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)

    End Try

  End Function


  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtqStage

    ' A rejected sort throws inside this Try, so the Catch below wraps that exception again with
    ' the table prefix.
    Try

      ' The sort text is pasted into the SQL rather than sent as a parameter, so only a
      ' comma-separated list of column names, each optionally followed by ASC or DESC, passes.
      ' "[StageDescription] DESC, StageID" passes, while any other word, quote, semicolon, dash
      ' or parenthesis is rejected. Null is tested as empty and passes, and ORDER BY is then left
      ' out.
      If Not SQLHelper.IsColumnList(If(strOrderBy, String.Empty)) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

      Dim lstrSQL As String
      ' Null or blank sort text leaves out ORDER BY, so rows come back in whatever order the
      ' server returns them.
      lstrSQL = "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using cmdQuery As New SqlCommand(lstrSQL, scConnection)
          cmdQuery.CommandTimeout = 30

          Using sdaAdapter As New SqlDataAdapter(cmdQuery)
            GetDataTableSort = New clsDtqStage
            sdaAdapter.Fill(GetDataTableSort)
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)

    End Try

  End Function


  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtqStage

    ' Builds the WHERE clause the same way as GetDataRow with parameters, but returns every
    ' matching row in the table.
    Try

      Dim lstrSQL As String
      Dim spParam As SqlParameter
      Dim lstrWhereClauses As New List(Of String)

      lstrSQL = "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If lstrWhereClauses.Count > 0 Then
        lstrSQL = lstrSQL & " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using cmdQuery As New SqlCommand(lstrSQL, scConnection)
          cmdQuery.CommandTimeout = 30
          cmdQuery.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(cmdQuery)
            GetDataTable = New clsDtqStage
            ' When nothing matches, the caller gets an empty table.
            sdaAdapter.Fill(GetDataTable)
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)

    End Try

  End Function


  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtqStage

    ' Filters with equality clauses and then sorts. The WHERE text is built first because ORDER BY
    ' must follow it.
    Try

      Dim lstrSQL As String
      Dim spParam As SqlParameter
      Dim lstrWhereClauses As New List(Of String)

      lstrSQL = "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If lstrWhereClauses.Count > 0 Then
        lstrSQL = lstrSQL & " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
      End If

      ' The sort text is checked only after the WHERE clauses are built, so a bad parameter name
      ' is reported before a bad sort.
      If Not SQLHelper.IsColumnList(If(strOrderBy, String.Empty)) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      ' The sort is appended after the WHERE clause, giving for example "... WHERE [StageIsActive]
      ' = @StageIsActive ORDER BY StageDescription".
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then lstrSQL = lstrSQL & " ORDER BY " & strOrderBy

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using cmdQuery As New SqlCommand(lstrSQL, scConnection)
          cmdQuery.CommandTimeout = 30
          cmdQuery.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(cmdQuery)
            GetDataTableSort = New clsDtqStage
            sdaAdapter.Fill(GetDataTableSort)
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)

    End Try

  End Function


  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtqStage

    ' Returns every row that matches the parameters, comparing string values with LIKE and all
    ' other values with equality, as GetDataRowLike does.
    Try

      Dim lstrSQL As String
      Dim spParam As SqlParameter
      Dim lstrWhereClauses As New List(Of String)

      lstrSQL = "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstrWhereClauses.Count > 0 Then
        lstrSQL = lstrSQL & " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using cmdQuery As New SqlCommand(lstrSQL, scConnection)
          cmdQuery.CommandTimeout = 30
          cmdQuery.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(cmdQuery)
            GetDataTableLike = New clsDtqStage
            sdaAdapter.Fill(GetDataTableLike)
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)

    End Try

  End Function


  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtqStage

    ' Combines the LIKE filtering of GetDataTableLike with the checked sort of GetDataTableSort.
    Try

      Dim lstrSQL As String
      Dim spParam As SqlParameter
      Dim lstrWhereClauses As New List(Of String)

      lstrSQL = "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstrWhereClauses.Count > 0 Then
        lstrSQL = lstrSQL & " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
      End If

      If Not SQLHelper.IsColumnList(If(strOrderBy, String.Empty)) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      ' ORDER BY follows the LIKE clauses, giving for example "... WHERE [StageDescription] LIKE
      ' @StageDescription ORDER BY StageID DESC".
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then lstrSQL = lstrSQL & " ORDER BY " & strOrderBy

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using cmdQuery As New SqlCommand(lstrSQL, scConnection)
          cmdQuery.CommandTimeout = 30
          cmdQuery.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(cmdQuery)
            GetDataTableLikeSort = New clsDtqStage
            sdaAdapter.Fill(GetDataTableLikeSort)
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)

    End Try

  End Function


  Friend Shared Function GetDataTable(ByVal lngStageID As Long) As clsDtqStage

    ' Returns the rows with this StageID, or an empty table when there are none.
    Try

      Dim lstrSQL As String
      lstrSQL = "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage] WHERE [StageID] = @StageID"

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using cmdQuery As New SqlCommand(lstrSQL, scConnection)
          cmdQuery.CommandTimeout = 30
          cmdQuery.Parameters.AddWithValue("@StageID", lngStageID)

          Using sdaAdapter As New SqlDataAdapter(cmdQuery)
            GetDataTable = New clsDtqStage
            sdaAdapter.Fill(GetDataTable)
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)

    End Try

  End Function


  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngStageID As Long) As clsDtqStage

    Try

      ' The check runs before the connection opens, so a rejected sort never reaches the database.
      If Not SQLHelper.IsColumnList(If(strOrderBy, String.Empty)) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

      Dim lstrSQL As String
      ' The sort follows the fixed StageID filter, so it only orders the rows that match that key.
      lstrSQL = "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage] WHERE [StageID] = @StageID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using cmdQuery As New SqlCommand(lstrSQL, scConnection)
          cmdQuery.CommandTimeout = 30
          cmdQuery.Parameters.AddWithValue("@StageID", lngStageID)

          Using sdaAdapter As New SqlDataAdapter(cmdQuery)
            GetDataTableSort = New clsDtqStage
            sdaAdapter.Fill(GetDataTableSort)
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)

    End Try

  End Function


  Friend Shared Function GetDataSet() As clsDsqStage

    ' Loads the whole table into the typed dataset.
    Try

      Dim lstrSQL As String
      lstrSQL = "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using cmdQuery As New SqlCommand(lstrSQL, scConnection)
          cmdQuery.CommandTimeout = 30

          Using sdaAdapter As New SqlDataAdapter(cmdQuery)
            GetDataSet = New clsDsqStage
            ' Fill with a source table name puts the rows into the dataset's table named "qStage",
            ' creating a table of that name if the dataset has none.
            sdaAdapter.Fill(GetDataSet, "qStage")
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)

    End Try

  End Function


  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsqStage

    Try

      ' Like the other sort methods, this checks the sort text before connecting, and the Catch
      ' below wraps a rejection with the table prefix.
      If Not SQLHelper.IsColumnList(If(strOrderBy, String.Empty)) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

      Dim lstrSQL As String
      lstrSQL = "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using cmdQuery As New SqlCommand(lstrSQL, scConnection)
          cmdQuery.CommandTimeout = 30

          Using sdaAdapter As New SqlDataAdapter(cmdQuery)
            GetDataSetSort = New clsDsqStage
            sdaAdapter.Fill(GetDataSetSort, "qStage")
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)

    End Try

  End Function


  Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsqStage

    ' Applies the same equality filtering as GetDataTable with parameters, but the rows go into
    ' the dataset's "qStage" table.
    Try

      Dim lstrSQL As String
      Dim spParam As SqlParameter
      Dim lstrWhereClauses As New List(Of String)

      lstrSQL = "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage]"

      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If lstrWhereClauses.Count > 0 Then
        lstrSQL = lstrSQL & " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using cmdQuery As New SqlCommand(lstrSQL, scConnection)
          cmdQuery.CommandTimeout = 30
          cmdQuery.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(cmdQuery)
            GetDataSet = New clsDsqStage
            ' When nothing matches, the "qStage" table is left empty rather than the method
            ' returning Nothing.
            sdaAdapter.Fill(GetDataSet, "qStage")
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)

    End Try

  End Function

End Class
