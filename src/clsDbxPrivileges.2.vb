Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxPrivileges

  ''' <summary>Builds an ORDER BY list from the given expression, accepting only the fields of the table "xPrivileges" with an optional ASC or DESC.</summary>
  Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
    ' Column names cannot be sent as SQL parameters, so the ORDER BY text is built here. Only
    ' these three names can reach the SQL, and anything else throws before a connection is opened.
    Dim saryFields() As String = {FieldNamePrivilegeID, FieldNamePrivilegeLevel, FieldNamePrivilegeDescription}
    Dim saryTerms As New List(Of String)
    For Each strTerm As String In strOrderBy.Split(","c)
      ' Tabs and line breaks count as separators, so "PrivilegeLevel" followed by a tab and "DESC"
      ' is valid. A name containing a space splits in two and then fails the direction check.
      Dim saryParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
      ' Each term must be a name, optionally followed by one direction. An empty expression or a
      ' doubled or trailing comma gives a term with zero parts and throws, and so does a term with
      ' three or more parts. A Nothing expression fails on Split instead.
      If saryParts.Length < 1 OrElse saryParts.Length > 2 Then
        Throw New ApplicationException("Invalid ORDER BY expression: " & strOrderBy)
      End If
      Dim strField As String = saryParts(0)
      ' Only one enclosing pair of brackets is removed. The length check keeps "[]" from being
      ' reduced to an empty name, and "[[PrivilegeID]]" still fails the lookup.
      If strField.Length > 2 AndAlso strField.StartsWith("[") AndAlso strField.EndsWith("]") Then
        strField = strField.Substring(1, strField.Length - 2)
      End If
      ' Matching ignores case, but the emitted name is always taken from this list and never from
      ' the caller's text. For example, " privilegelevel desc,[PrivilegeID]" becomes
      ' "[PrivilegeLevel] DESC, [PrivilegeID]".
      Dim strMatch As String = Array.Find(saryFields, Function(s) String.Equals(s, strField, StringComparison.OrdinalIgnoreCase))
      If strMatch Is Nothing Then
        Throw New ApplicationException("Invalid ORDER BY expression: " & strOrderBy)
      End If
      Dim strTermSql As String = "[" & strMatch & "]"
      If saryParts.Length = 2 Then
        ' Upper-casing with the invariant culture means "asc" and "desc" are accepted and emitted
        ' the same way under any user locale.
        Dim strDirection As String = saryParts(1).ToUpperInvariant()
        If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
          Throw New ApplicationException("Invalid ORDER BY expression: " & strOrderBy)
        End If
        strTermSql &= " " & strDirection
      End If
      saryTerms.Add(strTermSql)
    Next
    Return String.Join(", ", saryTerms.ToArray())
  End Function

#Region "Class specific update method(s)."

  ''' <summary>Method to update a singe record in the table "xPrivileges".</summary>
  ''' <param name="scConnection">The SqlClient.SqlConnection to use when updating the record.</param>
  ''' <param name="lngPrivilegeID">The value to use in retrieving the record to update.</param>
  ''' <param name="aspParams">Field value(s) to update. The field names (minus the "@" symbol) should
  ''' be used as the parameter names for proper insertion of the values to the database.</param>
  Friend Shared Sub Update(
   ByVal scConnection As SqlConnection,
   ByVal lngPrivilegeID As Long,
   ByVal ParamArray aspParams() As SqlParameter
  )

    ' Declare local variable(s).
    Dim strSql As String
    ' The caller must pass an open connection that has no pending local transaction. SqlClient
    ' refuses to run a command without a transaction on a connection that has one; use a
    ' transaction overload in that case.
    Dim saryFieldsAndParameters As New List(Of String)

    ' Each parameter name without its '@' becomes the column it sets, so "@PrivilegeLevel" gives
    ' "[PrivilegeLevel] = @PrivilegeLevel". With no parameters the SET list is empty, the
    ' statement is not valid SQL, and the server's error comes back wrapped as
    ' ApplicationException.
    Try

      ' Iterate the parameter array to build comma separated "field name = param name" string.
      For Each PRIVILEGES_PARAM As SqlParameter In aspParams
        ' This check runs inside the Try, so its exception is wrapped again and its text follows
        ' the "clsDbxPrivileges.Update" prefix.
        If Not PRIVILEGES_PARAM.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & PRIVILEGES_PARAM.ParameterName)
        Else
          ' Add this field and parameter to the array.
          saryFieldsAndParameters.Add("[" & PRIVILEGES_PARAM.ParameterName.TrimStart("@"c) & "] = " & PRIVILEGES_PARAM.ParameterName)
        End If
      Next

      ' Create the UPDATE command.
      strSql = "UPDATE [xPrivileges] SET " & String.Join(", ", saryFieldsAndParameters.ToArray()) & " WHERE [PrivilegeID] = @PrivilegeID"

      ' Create the SqlCommand.
      Using cmdUpdate As New SqlCommand(strSql, scConnection)
        ' Set the command timeout to 30 seconds.
        cmdUpdate.CommandTimeout = 30
        ' Declare parameter(s).
        cmdUpdate.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = lngPrivilegeID
        ' Add user supplied parameter array.
        cmdUpdate.Parameters.AddRange(aspParams)
        ' Execute the command.
        cmdUpdate.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' The abort is passed on as is rather than wrapped, so callers and the runtime still see it
      ' by its own type.
      Throw
    Catch ex As Exception
      ' The affected row count is not read. A PrivilegeID with no record changes nothing and
      ' raises no error.
      Throw New ApplicationException("clsDbxPrivileges.Update: Error updating record in table ""xPrivileges"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>Method to update a singe record in the table "xPrivileges".</summary>
  ''' <param name="scConnection">The SqlClient.SqlConnection to use when updating the record.</param>
  ''' <param name="stTransaction">The SqlClient.SqlTransaction to use when updating the record.</param>
  ''' <param name="lngPrivilegeID">The value to use in retrieving the record to update.</param>
  ''' <param name="intPrivilegeLevel">The value used to update the PrivilegeLevel field.</param>
  ''' <param name="strPrivilegeDescription">The value used to update the PrivilegeDescription field.</param>
  ''' <remarks>Raises an error if the update fails.</remarks>
  Friend Shared Sub Update(
   ByVal scConnection As SqlConnection,
   ByVal stTransaction As SqlTransaction,
   ByVal lngPrivilegeID As Long,
   ByVal intPrivilegeLevel As Integer,
   ByVal strPrivilegeDescription As String
  )

    ' Declare local variable(s).
    Dim strSql As String

    ' The command runs inside stTransaction, which must belong to scConnection. This method
    ' neither opens the connection nor commits, so the caller owns both.
    Try

      ' Create the UPDATE command.
      strSql = "UPDATE [xPrivileges] SET [PrivilegeLevel] = @PrivilegeLevel, [PrivilegeDescription] = @PrivilegeDescription WHERE [PrivilegeID] = @PrivilegeID"

      ' Create the SqlCommand.
      Using cmdUpdate As New SqlCommand(strSql, scConnection, stTransaction)
        ' Set the command timeout to 30 seconds.
        cmdUpdate.CommandTimeout = 30
        ' Declare parameter(s).
        cmdUpdate.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = lngPrivilegeID
        cmdUpdate.Parameters.Add("@PrivilegeLevel", SqlDbType.Int).Value = intPrivilegeLevel
        ' VarChar without a size takes its length from the value. A Nothing description leaves the
        ' parameter without a value and the command fails; pass DBNull.Value to store NULL.
        cmdUpdate.Parameters.Add("@PrivilegeDescription", SqlDbType.VarChar).Value = strPrivilegeDescription
        ' Execute the command.
        cmdUpdate.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxPrivileges.Update: Error updating record in table ""xPrivileges"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>Method to update a singe record in the table "xPrivileges".</summary>
  ''' <param name="scConnection">The SqlClient.SqlConnection to use when updating the record.</param>
  ''' <param name="stTransaction">The SqlClient.SqlTransaction to use when updating the record.</param>
  ''' <param name="drRow">A clsDbxPrivileges.clsDrxPrivileges object that represents a record in the table.</param>
  ''' <remarks>Raises an error if the update fails.</remarks>
  Friend Shared Sub Update(
   ByVal scConnection As SqlConnection,
   ByVal stTransaction As SqlTransaction,
   ByVal drRow As clsDbxPrivileges.clsDrxPrivileges
  )

    ' Declare local variable(s).
    Dim strSql As String

    ' The row's own PrivilegeID value picks the record, so changing that value in the row
    ' redirects the update to another record. The transaction rules are the same as in the
    ' overload above.
    Try

      ' Create the UPDATE command.
      strSql = "UPDATE [xPrivileges] SET [PrivilegeLevel] = @PrivilegeLevel, [PrivilegeDescription] = @PrivilegeDescription WHERE [PrivilegeID] = @PrivilegeID"

      ' Create the SqlCommand.
      Using cmdUpdate As New SqlCommand(strSql, scConnection, stTransaction)
        ' Set the command timeout to 30 seconds.
        cmdUpdate.CommandTimeout = 30
        ' Declare parameter(s).
        cmdUpdate.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = drRow(FieldNamePrivilegeID)
        ' Row values are passed as Objects. A DBNull in the row is written as NULL, and a value
        ' that cannot convert to the parameter type fails only when the command executes.
        cmdUpdate.Parameters.Add("@PrivilegeLevel", SqlDbType.Int).Value = drRow(FieldNamePrivilegeLevel)
        cmdUpdate.Parameters.Add("@PrivilegeDescription", SqlDbType.VarChar).Value = drRow(FieldNamePrivilegeDescription)
        ' Execute the command.
        cmdUpdate.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxPrivileges.Update: Error updating record in table ""xPrivileges"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>Method to update a singe record in the table "xPrivileges".</summary>
  ''' <param name="scConnection">The SqlClient.SqlConnection to use when updating the record.</param>
  ''' <param name="stTransaction">The SqlClient.SqlTransaction to use when updating the record.</param>
  ''' <param name="lngPrivilegeID">The value to use in retrieving the record to update.</param>
  ''' <param name="aspParams">Field value(s) to update. The field names (minus the "@" symbol) should
  ''' be used as the parameter names for proper insertion of the values to the database.</param>
  Friend Shared Sub Update(
   ByVal scConnection As SqlConnection,
   ByVal stTransaction As SqlTransaction,
   ByVal lngPrivilegeID As Long,
   ByVal ParamArray aspParams() As SqlParameter
  )

    ' Declare local variable(s).
    Dim strSql As String
    ' The SET list is built by the same rule as the first Update overload, so an empty parameter
    ' list gives invalid SQL here too. The update joins stTransaction, and the caller commits or
    ' rolls back.
    Dim saryFieldsAndParameters As New List(Of String)

    Try

      ' Iterate the parameter array to build comma separated "field name = param name" string.
      For Each PRIVILEGES_PARAM As SqlParameter In aspParams
        If Not PRIVILEGES_PARAM.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & PRIVILEGES_PARAM.ParameterName)
        Else
          ' Add this field and parameter to the array.
          saryFieldsAndParameters.Add("[" & PRIVILEGES_PARAM.ParameterName.TrimStart("@"c) & "] = " & PRIVILEGES_PARAM.ParameterName)
        End If
      Next

      ' Create the UPDATE command.
      strSql = "UPDATE [xPrivileges] SET " & String.Join(", ", saryFieldsAndParameters.ToArray()) & " WHERE [PrivilegeID] = @PrivilegeID"

      ' Create the SqlCommand.
      Using cmdUpdate As New SqlCommand(strSql, scConnection, stTransaction)
        ' Set the command timeout to 30 seconds.
        cmdUpdate.CommandTimeout = 30
        ' Declare parameter(s).
        cmdUpdate.Parameters.Add("@PrivilegeID", SqlDbType.BigInt).Value = lngPrivilegeID
        ' Add user supplied parameter array.
        cmdUpdate.Parameters.AddRange(aspParams)
        ' Execute the command.
        cmdUpdate.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxPrivileges.Update: Error updating record in table ""xPrivileges"": " & ex.Message, ex)
    End Try

  End Sub

#End Region

#Region "Class specific read method(s)."

  ''' <summary>Method to retrieve records from the table "xPrivileges".</summary>
  ''' <returns>A clsDbxPrivileges.clsDrxPrivileges object representing the first record retrieved, Nothing if no records retrieved.</returns>
  Friend Shared Function GetDataRow() As clsDbxPrivileges.clsDrxPrivileges

    ' Declare local object(s).
    Dim drSingle As clsDbxPrivileges.clsDrxPrivileges = Nothing

    ' With no WHERE or ORDER BY, the whole table is filled and only its first row is returned. SQL
    ' gives no guaranteed row order, so which record comes back is not fixed.
    Try

      ' Declare local variable(s).
      Dim strSQL As String

      ' Set up the sql string.
      strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

      ' Create a new instance of a SqlConnection object.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the SqlConnection object.
        scConnection.Open()
        ' Create an instance of a SqlCommand object.
        Using cmdCommand As New SqlCommand(strSQL, scConnection)
          ' Set the command timeout to 30 seconds.
          cmdCommand.CommandTimeout = 30
          ' Create an instance of a SqlDataAdapter for filling typed DataTable.
          Using drvData As New SqlDataAdapter(cmdCommand)
            ' Create an instance of a clsDbxPrivileges.clsDtxPrivileges.
            Using dtTable As New clsDbxPrivileges.clsDtxPrivileges
              ' Fill the table.
              drvData.Fill(dtTable)

              ' Make sure we got a record.
              If dtTable.Rows.Count > 0 Then
                ' Assign the return object.
                drSingle = dtTable.Rows(0)
              End If
            End Using
          End Using
        End Using
        ' Close the SqlConnection objects.
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxPrivileges.GetDataRow: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
    End Try

    ' Nothing means no record was found, and callers must check for it before using the row.
    Return drSingle

  End Function

  ''' <summary>Method to retrieve records from the table "xPrivileges" based on user supplied parameter(s) in a clsDrxPrivileges object.</summary>
  ''' <returns>A clsDbxPrivileges.clsDrxPrivileges object representing the first record retrieved, Nothing if no records retrieved.</returns>
  Friend Shared Function GetDataRow(
   ByVal ParamArray aspParams() As SqlParameter
  ) As clsDbxPrivileges.clsDrxPrivileges

    ' Declare local object(s).
    Dim drSingle As clsDbxPrivileges.clsDrxPrivileges = Nothing

    ' Every read opens its own connection from g_strConnectionString, so none of them takes part
    ' in a transaction passed to Update.
    Try

      ' Declare local variable(s).
      Dim strSql As String
      Dim pParam As SqlParameter
      ' The caller's SqlParameter objects are added to this command's collection. A parameter
      ' already held by another command's collection cannot be added here.
      Dim saryWhere As New List(Of String)

      ' Set up the sql string.
      strSql = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

      ' Iterate the parameter array to build comma separated field parameter string.
      For Each pParam In aspParams
        If Not pParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
        Else
          ' Conditions are joined with AND and each one uses "=". A parameter holding DBNull
          ' therefore matches no rows, because NULL never equals anything in SQL. With no
          ' parameters there is no WHERE clause, and the first row of the whole table is returned.
          saryWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
        End If
      Next

      ' Check for where clauses.
      If saryWhere.Count > 0 Then
        ' Append WHERE clause.
        strSql &= " WHERE " & Join(saryWhere.ToArray, " AND ")
      End If

      ' Create a new instance of a SqlConnection object.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the SqlConnection object.
        scConnection.Open()
        ' Create an instance of a SqlCommand object.
        Using cmdCommand As New SqlCommand(strSql, scConnection)
          ' Set the command timeout to 30 seconds.
          cmdCommand.CommandTimeout = 30
          ' Add parameters to command.
          cmdCommand.Parameters.AddRange(aspParams)
          ' Create an instance of a SqlDataAdapter for filling typed DataTable.
          Using drvData As New SqlDataAdapter(cmdCommand)
            ' Create an instance of a clsDbxPrivileges.clsDtxPrivileges.
            Using dtTable As New clsDbxPrivileges.clsDtxPrivileges
              ' Fill the table.
              drvData.Fill(dtTable)

              ' Make sure we got a record.
              If dtTable.Rows.Count > 0 Then
                ' Assign the return object.
                drSingle = dtTable.Rows(0)
              End If
            End Using
          End Using
        End Using
        ' Close the SqlConnection objects.
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxPrivileges.GetDataRow: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
    End Try

    Return drSingle

  End Function

  ''' <summary>Method to retrieve records from the table "xPrivileges" based on user supplied parameter(s) in a clsDrxPrivileges object.</summary>
  ''' <returns>A clsDbxPrivileges.clsDrxPrivileges object representing the first record retrieved, Nothing if no records retrieved.</returns>
  ''' <remarks>Use [GetDataRowLike] when you would like to perform a wildcard search using "%".
  ''' Use [GetDataRow] when you would like to perform an exact value match.</remarks>
  Friend Shared Function GetDataRowLike(
   ByVal ParamArray aspParams() As SqlParameter
  ) As clsDbxPrivileges.clsDrxPrivileges

    ' Declare local object(s).
    Dim drSingle As clsDbxPrivileges.clsDrxPrivileges = Nothing

    Try

      ' Declare local variable(s).
      Dim strSql As String
      Dim pParam As SqlParameter
      Dim saryWhere As New List(Of String)

      ' Set up the sql string.
      strSql = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

      ' Iterate the parameter array to build comma separated field parameter string.
      For Each pParam In aspParams
        If Not pParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
        Else
          ' Check for proper wildcard comparison.
          If TypeOf (pParam.Value) Is String Then
            ' String values use LIKE, so the caller supplies the wildcards. Besides "%", the "_"
            ' character and bracket ranges in the value also act as patterns.
            saryWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
          Else
            ' Every non-string value, including Nothing and DBNull, is compared with "=" instead
            ' of LIKE.
            saryWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
          End If
        End If
      Next

      ' Check for where clauses.
      If saryWhere.Count > 0 Then
        ' Append WHERE clause.
        strSql &= " WHERE " & Join(saryWhere.ToArray, " AND ")
      End If

      ' Create a new instance of a SqlConnection object.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the SqlConnection object.
        scConnection.Open()
        ' Create an instance of a SqlCommand object.
        Using cmdCommand As New SqlCommand(strSql, scConnection)
          ' Set the command timeout to 30 seconds.
          cmdCommand.CommandTimeout = 30
          ' Add parameters to command.
          cmdCommand.Parameters.AddRange(aspParams)
          ' Create an instance of a SqlDataAdapter for filling typed DataTable.
          Using drvData As New SqlDataAdapter(cmdCommand)
            ' Create an instance of a clsDbxPrivileges.clsDtxPrivileges.
            Using dtTable As New clsDbxPrivileges.clsDtxPrivileges
              ' Fill the table.
              drvData.Fill(dtTable)

              ' Make sure we got a record.
              If dtTable.Rows.Count > 0 Then
                ' Assign the return object.
                drSingle = dtTable.Rows(0)
              End If
            End Using
          End Using
        End Using
        ' Close the SqlConnection objects.
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxPrivileges.GetDataRow: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
    End Try

    Return drSingle

  End Function

  ''' <summary>Method to retrieve a record from the table "xPrivileges", based on the primary key field(s) in a clsDrxPrivileges object.</summary>
  ''' <returns>A clsDbxPrivileges.clsDrxPrivileges object representing the first record retrieved, Nothing if no records retrieved.</returns>
  Friend Shared Function GetDataRow(
   ByVal lngPrivilegeID As Long
  ) As clsDbxPrivileges.clsDrxPrivileges

    ' Declare local object(s).
    Dim drSingle As clsDbxPrivileges.clsDrxPrivileges = Nothing

    Try

      ' Declare local variable(s).
      Dim strSQL As String

      ' Set up the sql string.
      strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID"

      ' Create a new instance of a SqlConnection object.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the SqlConnection object.
        scConnection.Open()
        ' Create an instance of a SqlCommand object.
        Using cmdCommand As New SqlCommand(strSQL, scConnection)
          ' Set the command timeout to 30 seconds.
          cmdCommand.CommandTimeout = 30
          ' AddWithValue infers BigInt from the Long argument, the same type Update uses for this
          ' key.
          cmdCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)
          ' Create an instance of a SqlDataAdapter for filling typed DataTable.
          Using drvData As New SqlDataAdapter(cmdCommand)
            ' Create an instance of a clsDbxPrivileges.clsDtxPrivileges.
            Using dtTable As New clsDbxPrivileges.clsDtxPrivileges
              ' Fill the table.
              drvData.Fill(dtTable)

              ' Make sure we got a record.
              If dtTable.Rows.Count > 0 Then
                ' Assign the return object.
                drSingle = dtTable.Rows(0)
              End If
            End Using
          End Using
        End Using
        ' Close the SqlConnection objects.
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxPrivileges.GetDataRow: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
    End Try

    Return drSingle

  End Function

  ''' <summary>Method to retrieve records from the table "xPrivileges".</summary>
  ''' <returns>A clsDbxPrivileges.clsDtxPrivileges object filled with the records retrieved, an empty clsDbxPrivileges.clsDtxPrivileges if no records retrieved.</returns>
  Friend Shared Function GetDataTable() As clsDbxPrivileges.clsDtxPrivileges

    ' Declare local object(s).
    Dim dtTable As clsDbxPrivileges.clsDtxPrivileges

    ' The table is created before Fill, so on success the caller always gets a table, which is
    ' empty rather than Nothing when there are no records.
    Try

      ' Declare local variable(s).
      Dim strSQL As String

      ' Set up the sql string.
      strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

      ' Create a new instance of a SqlConnection object.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the SqlConnection object.
        scConnection.Open()
        ' Create an instance of a SqlCommand object.
        Using cmdCommand As New SqlCommand(strSQL, scConnection)
          ' Set the command timeout to 30 seconds.
          cmdCommand.CommandTimeout = 30
          ' Create an instance of a SqlDataAdapter for filing typed DataTable.
          Using drvData As New SqlClient.SqlDataAdapter(cmdCommand)
            ' Create an instance of a clsDbxPrivileges.clsDtxPrivileges.
            dtTable = New clsDbxPrivileges.clsDtxPrivileges
            ' Fill the table.
            drvData.Fill(dtTable)
          End Using
        End Using
        ' Close the SqlConnection objects.
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
    End Try

    Return dtTable

  End Function

  ''' <summary>Method to retrieve records from the table "xPrivileges", sorted by the given ORDER BY expression.</summary>
  ''' <returns>A clsDbxPrivileges.clsDtxPrivileges object filled with the records retrieved, an empty clsDbxPrivileges.clsDtxPrivileges if no records retrieved.</returns>
  Friend Shared Function GetDataTableSort(
   ByVal strOrderBy As String
  ) As clsDbxPrivileges.clsDtxPrivileges

    ' Declare local object(s).
    Dim dtTable As clsDbxPrivileges.clsDtxPrivileges

    ' BuildOrderBy runs while the SQL text is built, before any connection is opened. An invalid
    ' sort expression therefore fails without a round trip and is reported with the GetDataTable
    ' prefix.
    Try

      ' Declare local variable(s).
      Dim strSQL As String

      ' Set up the sql string.
      strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] ORDER BY " & BuildOrderBy(strOrderBy)

      ' Create a new instance of a SqlConnection object.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the SqlConnection object.
        scConnection.Open()
        ' Create an instance of a SqlCommand object.
        Using cmdCommand As New SqlCommand(strSQL, scConnection)
          ' Set the command timeout to 30 seconds.
          cmdCommand.CommandTimeout = 30
          ' Create an instance of a SqlDataAdapter for filing typed DataTable.
          Using drvData As New SqlClient.SqlDataAdapter(cmdCommand)
            ' Create an instance of a clsDbxPrivileges.clsDtxPrivileges.
            dtTable = New clsDbxPrivileges.clsDtxPrivileges
            ' Fill the table.
            drvData.Fill(dtTable)
          End Using
        End Using
        ' Close the SqlConnection objects.
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
    End Try

    Return dtTable

  End Function

  ''' <summary>Method to retrieve records from the table "xPrivileges" based on user supplied parameter(s) in a clsDrxPrivileges object.</summary>
  ''' <returns>A clsDbxPrivileges.clsDtxPrivileges object filled with the records retrieved, an empty clsDbxPrivileges.clsDtxPrivileges if no records retrieved.</returns>
  Friend Shared Function GetDataTable(
   ByVal ParamArray aspParams() As SqlParameter
  ) As clsDbxPrivileges.clsDtxPrivileges

    ' Declare local object(s).
    Dim dtTable As clsDbxPrivileges.clsDtxPrivileges

    Try

      ' Declare local variable(s).
      Dim strSql As String
      Dim pParam As SqlParameter
      Dim saryWhere As New List(Of String)

      ' Set up the sql string.
      strSql = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

      ' Iterate the parameter array to build comma separated field parameter string.
      For Each pParam In aspParams
        If Not pParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
        Else
          ' This uses the same exact-match rules as the parameter overload of GetDataRow, but
          ' every matching row is returned instead of only the first.
          saryWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
        End If
      Next

      ' Check for where clauses.
      If saryWhere.Count > 0 Then
        ' Append WHERE clause.
        strSql &= " WHERE " & Join(saryWhere.ToArray, " AND ")
      End If

      ' Create a new instance of a SqlConnection object.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the SqlConnection object.
        scConnection.Open()
        ' Create an instance of a SqlCommand object.
        Using cmdCommand As New SqlCommand(strSql, scConnection)
          ' Set the command timeout to 30 seconds.
          cmdCommand.CommandTimeout = 30
          ' Add parameters to command.
          cmdCommand.Parameters.AddRange(aspParams)
          ' Create an instance of a SqlDataAdapter for filling typed DataTable.
          Using drvData As New SqlDataAdapter(cmdCommand)
            ' Create an instance of a clsDbxPrivileges.clsDtxPrivileges.
            dtTable = New clsDbxPrivileges.clsDtxPrivileges
            ' Fill the table.
            drvData.Fill(dtTable)
          End Using
        End Using
        ' Close the SqlConnection objects.
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
    End Try

    Return dtTable

  End Function

  ''' <summary>Method to retrieve records from the table "xPrivileges" based on user supplied parameter(s) in a clsDrxPrivileges object.</summary>
  ''' <returns>A clsDbxPrivileges.clsDtxPrivileges object filled with the records retrieved, an empty clsDbxPrivileges.clsDtxPrivileges if no records retrieved.</returns>
  Friend Shared Function GetDataTableSort(
   ByVal strOrderBy As String,
   ByVal ParamArray aspParams() As SqlParameter
  ) As clsDbxPrivileges.clsDtxPrivileges

    ' Declare local object(s).
    Dim dtTable As clsDbxPrivileges.clsDtxPrivileges

    ' The WHERE clause is appended before ORDER BY because SQL requires that order. The filter
    ' follows the exact-match rules, and the sort text is checked by BuildOrderBy.
    Try

      ' Declare local variable(s).
      Dim strSql As String
      Dim pParam As SqlParameter
      Dim saryWhere As New List(Of String)

      ' Set up the sql string.
      strSql = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

      ' Iterate the parameter array to build comma separated field parameter string.
      For Each pParam In aspParams
        If Not pParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
        Else
          saryWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
        End If
      Next

      ' Check for where clauses.
      If saryWhere.Count > 0 Then
        ' Append WHERE clause.
        strSql &= " WHERE " & Join(saryWhere.ToArray, " AND ")
      End If

      ' Add order by.
      strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

      ' Create a new instance of a SqlConnection object.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the SqlConnection object.
        scConnection.Open()
        ' Create an instance of a SqlCommand object.
        Using cmdCommand As New SqlCommand(strSql, scConnection)
          ' Set the command timeout to 30 seconds.
          cmdCommand.CommandTimeout = 30
          ' Add parameters to command.
          cmdCommand.Parameters.AddRange(aspParams)
          ' Create an instance of a SqlDataAdapter for filling typed DataTable.
          Using drvData As New SqlDataAdapter(cmdCommand)
            ' Create an instance of a clsDbxPrivileges.clsDtxPrivileges.
            dtTable = New clsDbxPrivileges.clsDtxPrivileges
            ' Fill the table.
            drvData.Fill(dtTable)
          End Using
        End Using
        ' Close the SqlConnection objects.
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
    End Try

    Return dtTable

  End Function

  ''' <summary>Method to retrieve records from the table "xPrivileges" based on user supplied parameter(s) in a clsDrxPrivileges object.</summary>
  ''' <returns>A clsDbxPrivileges.clsDtxPrivileges object filled with the records retrieved, an empty clsDbxPrivileges.clsDtxPrivileges if no records retrieved.</returns>
  ''' <remarks>Use [GetDataTableLike] when you would like to perform a wildcard search using "%".
  ''' Use [GetDataTable] when you would like to perform an exact value match.</remarks>
  Friend Shared Function GetDataTableLike(
   ByVal ParamArray aspParams() As SqlParameter
  ) As clsDbxPrivileges.clsDtxPrivileges

    ' Declare local object(s).
    Dim dtTable As clsDbxPrivileges.clsDtxPrivileges

    Try

      ' Declare local variable(s).
      Dim strSql As String
      Dim pParam As SqlParameter
      Dim saryWhere As New List(Of String)

      ' Set up the sql string.
      strSql = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

      ' Iterate the parameter array to build comma separated field parameter string.
      For Each pParam In aspParams
        If Not pParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
        Else
          ' Check for proper wildcard comparison.
          If TypeOf (pParam.Value) Is String Then
            ' Strings use LIKE with caller-supplied wildcards, and all other values use "=", as in
            ' GetDataRowLike.
            saryWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
          Else
            saryWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
          End If
        End If
      Next

      ' Check for where clauses.
      If saryWhere.Count > 0 Then
        ' Append WHERE clause.
        strSql &= " WHERE " & Join(saryWhere.ToArray, " AND ")
      End If

      ' Create a new instance of a SqlConnection object.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the SqlConnection object.
        scConnection.Open()
        ' Create an instance of a SqlCommand object.
        Using cmdCommand As New SqlCommand(strSql, scConnection)
          ' Set the command timeout to 30 seconds.
          cmdCommand.CommandTimeout = 30
          ' Add parameters to command.
          cmdCommand.Parameters.AddRange(aspParams)
          ' Create an instance of a SqlDataAdapter for filling typed DataTable.
          Using drvData As New SqlDataAdapter(cmdCommand)
            ' Create an instance of a clsDbxPrivileges.clsDtxPrivileges.
            dtTable = New clsDbxPrivileges.clsDtxPrivileges
            ' Fill the table.
            drvData.Fill(dtTable)
          End Using
        End Using
        ' Close the SqlConnection objects.
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
    End Try

    Return dtTable

  End Function

  ''' <summary>Method to retrieve records from the table "xPrivileges" based on user supplied parameter(s) in a clsDrxPrivileges object.</summary>
  ''' <returns>A clsDbxPrivileges.clsDtxPrivileges object filled with the records retrieved, an empty clsDbxPrivileges.clsDtxPrivileges if no records retrieved.</returns>
  ''' <remarks>Use [GetDataTableLike] when you would like to perform a wildcard search using "%".
  ''' Use [GetDataTable] when you would like to perform an exact value match.</remarks>
  Friend Shared Function GetDataTableLikeSort(
   ByVal strOrderBy As String,
   ByVal ParamArray aspParams() As SqlParameter
  ) As clsDbxPrivileges.clsDtxPrivileges

    ' Declare local object(s).
    Dim dtTable As clsDbxPrivileges.clsDtxPrivileges

    ' Wildcard filtering follows GetDataTableLike, and the sort is appended after the WHERE clause
    ' as in GetDataTableSort.
    Try

      ' Declare local variable(s).
      Dim strSql As String
      Dim pParam As SqlParameter
      Dim saryWhere As New List(Of String)

      ' Set up the sql string.
      strSql = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges]"

      ' Iterate the parameter array to build comma separated field parameter string.
      For Each pParam In aspParams
        If Not pParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
        Else
          ' Check for proper wildcard comparison.
          If TypeOf (pParam.Value) Is String Then
            saryWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
          Else
            saryWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
          End If
        End If
      Next

      ' Check for where clauses.
      If saryWhere.Count > 0 Then
        ' Append WHERE clause.
        strSql &= " WHERE " & Join(saryWhere.ToArray, " AND ")
      End If

      ' Add order by.
      strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

      ' Create a new instance of a SqlConnection object.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the SqlConnection object.
        scConnection.Open()
        ' Create an instance of a SqlCommand object.
        Using cmdCommand As New SqlCommand(strSql, scConnection)
          ' Set the command timeout to 30 seconds.
          cmdCommand.CommandTimeout = 30
          ' Add parameters to command.
          cmdCommand.Parameters.AddRange(aspParams)
          ' Create an instance of a SqlDataAdapter for filling typed DataTable.
          Using drvData As New SqlDataAdapter(cmdCommand)
            ' Create an instance of a clsDbxPrivileges.clsDtxPrivileges.
            dtTable = New clsDbxPrivileges.clsDtxPrivileges
            ' Fill the table.
            drvData.Fill(dtTable)
          End Using
        End Using
        ' Close the SqlConnection objects.
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
    End Try

    Return dtTable

  End Function

  ''' <summary>Method to retrieve records from the table "xPrivileges" based on the primary key field(s) in a clsDrxPrivileges object.</summary>
  ''' <returns>A clsDbxPrivileges.clsDtxPrivileges object filled with the records retrieved, an empty clsDbxPrivileges.clsDtxPrivileges if no records retrieved.</returns>
  Friend Shared Function GetDataTable(
   ByVal lngPrivilegeID As Long
  ) As clsDbxPrivileges.clsDtxPrivileges

    ' Declare local object(s).
    Dim dtTable As clsDbxPrivileges.clsDtxPrivileges

    Try

      ' Declare local variable(s).
      Dim strSQL As String

      ' Set up the sql string.
      strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID"

      ' Create a new instance of a SqlConnection object.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the SqlConnection object.
        scConnection.Open()
        ' Create an instance of a SqlCommand object.
        Using cmdCommand As New SqlCommand(strSQL, scConnection)
          ' Set the command timeout to 30 seconds.
          cmdCommand.CommandTimeout = 30
          ' AddWithValue infers BigInt from the Long argument, matching the key type used
          ' elsewhere in this class.
          cmdCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)
          ' Create an instance of a SqlDataAdapter for filling typed DataTable.
          Using drvData As New SqlDataAdapter(cmdCommand)
            ' Create an instance of a clsDbxPrivileges.clsDtxPrivileges.
            dtTable = New clsDbxPrivileges.clsDtxPrivileges
            ' Fill the table.
            drvData.Fill(dtTable)
          End Using
        End Using
        ' Close the SqlConnection objects.
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
    End Try

    Return dtTable

  End Function

  ''' <summary>Method to retrieve records from the table "xPrivileges" based on the primary key field(s), sorted by the given ORDER BY expression.</summary>
  ''' <returns>A clsDbxPrivileges.clsDtxPrivileges object filled with the records retrieved, an empty clsDbxPrivileges.clsDtxPrivileges if no records retrieved.</returns>
  Friend Shared Function GetDataTableSort(
   ByVal strOrderBy As String,
   ByVal lngPrivilegeID As Long
  ) As clsDbxPrivileges.clsDtxPrivileges

    ' Declare local object(s).
    Dim dtTable As clsDbxPrivileges.clsDtxPrivileges

    ' The key filter is sent as a parameter, while the sort text comes only from BuildOrderBy's
    ' whitelist.
    Try

      ' Declare local variable(s).
      Dim strSQL As String

      ' Set up the sql string.
      strSQL = "SELECT [PrivilegeID], [PrivilegeLevel], [PrivilegeDescription] FROM [xPrivileges] WHERE [PrivilegeID] = @PrivilegeID ORDER BY " & BuildOrderBy(strOrderBy)

      ' Create a new instance of a SqlConnection object.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the SqlConnection object.
        scConnection.Open()
        ' Create an instance of a SqlCommand object.
        Using cmdCommand As New SqlCommand(strSQL, scConnection)
          ' Set the command timeout to 30 seconds.
          cmdCommand.CommandTimeout = 30
          cmdCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)
          ' Create an instance of a SqlDataAdapter for filling typed DataTable.
          Using drvData As New SqlDataAdapter(cmdCommand)
            ' Create an instance of a clsDbxPrivileges.clsDtxPrivileges.
            dtTable = New clsDbxPrivileges.clsDtxPrivileges
            ' Fill the table.
            drvData.Fill(dtTable)
          End Using
        End Using
        ' Close the SqlConnection objects.
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxPrivileges.GetDataTable: Error retrieving data from table ""xPrivileges"": " & ex.Message, ex)
    End Try

    Return dtTable

  End Function

#End Region

End Class
