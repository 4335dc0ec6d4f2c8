' Loads and deletes rows of the xDefaults table (DefaultID, DefaultKey, DefaultValue) through
' ADO.NET, and searches an already loaded typed table in memory. The Fill, FillSort, FillLike and
' FillLikeSort overloads each build one SELECT. Where parameters are given, they add a WHERE
' clause built from caller-supplied SqlParameters whose names, without the '@', become column
' names. A SqlDataAdapter then appends the result to the DataSet table named xDefaults. Every
' sorting overload first passes its ORDER BY text through CheckOrderBy, which accepts only the
' three known columns with an optional ASC or DESC. The Delete overloads build the same kind of
' WHERE clause for a DELETE and run it on a connection opened from g_strConnectionString or on the
' caller's connection, optionally inside a transaction, and database errors come back as an
' ApplicationException wrapping the original.
Partial Friend NotInheritable Class clsDbxDefaults


#Region "  FillLike - DataSet  "

  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strQuery As String
      Dim lstWhere As New List(Of String)
      Dim sp As SqlClient.SqlParameter

      strQuery = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

      For Each sp In aspParams
        ' The '@' is required because the column name is the parameter name with that character
        ' trimmed; Trim also strips any trailing '@'.
        If Not (sp.ParameterName.StartsWith("@")) Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        If TypeOf sp.Value Is String Then
          lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          ' Non-string values such as Long, Date or DBNull get an equality test instead of LIKE.
          lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next

      ' Skipped when no parameters are given, which leaves the unfiltered SELECT.
      If lstWhere.Count > 0 Then _
        strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection)
        ' Each command waits up to 30 seconds before giving up with a timeout error.
        adCommand.CommandTimeout = 30
        ' The same parameter objects whose names were written into the WHERE text are attached, so
        ' placeholders and values line up one to one.
        adCommand.Parameters.AddRange(aspParams)

        Using adDataAdapter As New SqlClient.SqlDataAdapter(adCommand)
          ' The adapter opens scConnection if it is closed and closes it again afterwards. Rows
          ' are appended to the DataSet table named xDefaults, which is created on first use.
          adDataAdapter.Fill(dsDataSet, "xDefaults")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' Thread aborts are passed on unchanged instead of being wrapped like other errors below.
      Throw
    Catch ex As Exception
      ' The original exception is kept as InnerException. The '@' check and SQL errors both reach
      ' the caller as ApplicationException.
      Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "  FillSort - DataSet  "

  ''' <summary>
  ''' Uses the same filter as FillLike, followed by an ORDER BY that CheckOrderBy must accept. A
  ''' null or invalid sort text throws before any query is sent.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strQuery As String
      Dim lstWhere As New List(Of String)
      Dim sp As SqlClient.SqlParameter

      strQuery = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

      For Each sp In aspParams
        If Not (sp.ParameterName.StartsWith("@")) Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        If TypeOf sp.Value Is String Then
          lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next

      If lstWhere.Count > 0 Then _
        strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      ' The validated text is appended verbatim because CheckOrderBy returns its input unchanged,
      ' not a rebuilt expression.
      strQuery &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection)
        adCommand.CommandTimeout = 30
        adCommand.Parameters.AddRange(aspParams)

        Using adDataAdapter As New SqlClient.SqlDataAdapter(adCommand)
          adDataAdapter.Fill(dsDataSet, "xDefaults")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "  Fill - DataSet  "

  ''' <summary>
  ''' Loads the rows whose DefaultID equals lngDefaultID. AddWithValue infers a bigint parameter
  ''' from the Long.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngDefaultID As Long)
    Try
      Dim strQuery As String

      strQuery = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] WHERE [DefaultID] = @DefaultID"

      Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection)
        adCommand.CommandTimeout = 30
        adCommand.Parameters.AddWithValue("@DefaultID", lngDefaultID)

        Using adDataAdapter As New SqlClient.SqlDataAdapter(adCommand)
          adDataAdapter.Fill(dsDataSet, "xDefaults")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "  FillSort - DataSet  "

  ''' <summary>
  ''' Same single-ID query as the Fill overload above, with a validated ORDER BY added.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngDefaultID As Long)
    Try
      Dim strQuery As String

      ' CheckOrderBy runs while the string is built, so an invalid sort throws inside the Try and
      ' reaches the caller wrapped as ApplicationException.
      strQuery = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] WHERE [DefaultID] = @DefaultID ORDER BY " & CheckOrderBy(strOrderBy)

      Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection)
        adCommand.CommandTimeout = 30
        adCommand.Parameters.AddWithValue("@DefaultID", lngDefaultID)

        Using adDataAdapter As New SqlClient.SqlDataAdapter(adCommand)
          adDataAdapter.Fill(dsDataSet, "xDefaults")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "  Fill - DataSet  "

  ''' <summary>
  ''' Loads the whole table through a command enlisted in stTransaction. The transaction must belong
  ''' to scConnection, and SqlClient refuses a command without it while that connection has an open
  ''' local transaction.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
    Try
      Dim strQuery As String

      strQuery = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

      Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
        adCommand.CommandTimeout = 30

        Using adDataAdapter As New SqlClient.SqlDataAdapter(adCommand)
          adDataAdapter.Fill(dsDataSet, "xDefaults")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "  FillSort - DataSet  "

  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
    Try
      Dim strQuery As String

      strQuery = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] ORDER BY " & CheckOrderBy(strOrderBy)

      Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
        adCommand.CommandTimeout = 30

        Using adDataAdapter As New SqlClient.SqlDataAdapter(adCommand)
          adDataAdapter.Fill(dsDataSet, "xDefaults")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "  Fill Filtered - DataSet  "

  ''' <summary>
  ''' Unlike the FillLike overloads, every parameter here is compared with =, including String
  ''' values, so wildcard characters in a value are matched literally.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strQuery As String
      Dim lstWhere As New List(Of String)
      Dim sp As SqlClient.SqlParameter

      strQuery = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

      For Each sp In aspParams
        If Not (sp.ParameterName.StartsWith("@")) Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next

      If lstWhere.Count > 0 Then _
        strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
        adCommand.CommandTimeout = 30
        adCommand.Parameters.AddRange(aspParams)

        Using adDataAdapter As New SqlClient.SqlDataAdapter(adCommand)
          adDataAdapter.Fill(dsDataSet, "xDefaults")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "  FillSort Filtered - DataSet  "

  ''' <summary>
  ''' Equality filter as in the Fill overload above, followed by a validated ORDER BY, all inside
  ''' stTransaction.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strQuery As String
      Dim lstWhere As New List(Of String)
      Dim sp As SqlClient.SqlParameter

      strQuery = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

      For Each sp In aspParams
        If Not (sp.ParameterName.StartsWith("@")) Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next

      If lstWhere.Count > 0 Then _
        strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      ' ORDER BY follows the WHERE clause; with no parameters, the result is the whole table
      ' sorted.
      strQuery &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
        adCommand.CommandTimeout = 30
        adCommand.Parameters.AddRange(aspParams)

        Using adDataAdapter As New SqlClient.SqlDataAdapter(adCommand)
          adDataAdapter.Fill(dsDataSet, "xDefaults")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "  FillLike Filtered - DataSet  "

  ''' <summary>
  ''' Same LIKE-for-strings filter as the first FillLike, but the command runs inside stTransaction.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strQuery As String
      Dim lstWhere As New List(Of String)
      Dim sp As SqlClient.SqlParameter

      strQuery = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

      For Each sp In aspParams
        If Not (sp.ParameterName.StartsWith("@")) Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        ' Only a value whose runtime type is String gets LIKE; every other value falls to =.
        If TypeOf sp.Value Is String Then
          lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next

      If lstWhere.Count > 0 Then _
        strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
        adCommand.CommandTimeout = 30
        adCommand.Parameters.AddRange(aspParams)

        Using adDataAdapter As New SqlClient.SqlDataAdapter(adCommand)
          adDataAdapter.Fill(dsDataSet, "xDefaults")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region
#Region "  FillLikeSort Filtered - DataSet  "

  ''' <summary>
  ''' Combines the LIKE-for-strings filter, the validated ORDER BY and the caller's transaction.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strQuery As String
      Dim lstWhere As New List(Of String)
      Dim sp As SqlClient.SqlParameter

      strQuery = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

      For Each sp In aspParams
        If Not (sp.ParameterName.StartsWith("@")) Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        If TypeOf sp.Value Is String Then
          lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next

      If lstWhere.Count > 0 Then _
        strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      strQuery &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
        adCommand.CommandTimeout = 30
        adCommand.Parameters.AddRange(aspParams)

        Using adDataAdapter As New SqlClient.SqlDataAdapter(adCommand)
          adDataAdapter.Fill(dsDataSet, "xDefaults")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "  Fill - DataSet  "

  ''' <summary>
  ''' Single-ID load as in the earlier Fill overload, enlisted in stTransaction.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngDefaultID As Long)
    Try
      Dim strQuery As String

      strQuery = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] WHERE [DefaultID] = @DefaultID"

      Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
        adCommand.CommandTimeout = 30
        adCommand.Parameters.AddWithValue("@DefaultID", lngDefaultID)

        Using adDataAdapter As New SqlClient.SqlDataAdapter(adCommand)
          adDataAdapter.Fill(dsDataSet, "xDefaults")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.Fill: Error retrieving data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "  Delete  "

  ''' <summary>
  ''' Opens and disposes its own connection from g_strConnectionString, so the delete stands alone
  ''' and cannot join a caller's transaction. An ID that matches no row deletes nothing and raises
  ''' no error.
  ''' </summary>
  Friend Shared Sub Delete(ByVal lngDefaultID As Long)
    Try
      Dim strQuery As String

      strQuery = "DELETE FROM [xDefaults] WHERE [DefaultID] = @DefaultID"

      Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection)
          adCommand.CommandTimeout = 30
          adCommand.Parameters.AddWithValue("@DefaultID", lngDefaultID)
          adCommand.ExecuteNonQuery()
        End Using

        ' If an exception skips this line, the Using block still closes the connection when it
        ' disposes it.
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.Delete: Error deleting data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "  Delete Filtered  "

  ''' <summary>
  ''' Deletes the rows matching every parameter with =. With no parameters there is no WHERE clause,
  ''' and every row of xDefaults is deleted.
  ''' </summary>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strQuery As String
      Dim lstWhere As New List(Of String)
      Dim sp As SqlClient.SqlParameter

      strQuery = "DELETE FROM [xDefaults]"

      Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
        scConnection.Open()

        ' The names are checked after the connection is open; a failing check still closes it
        ' through the Using block.
        For Each sp In aspParams
          If Not (sp.ParameterName.StartsWith("@")) Then _
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
          lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        Next

        If lstWhere.Count > 0 Then _
          strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

        Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection)
          adCommand.CommandTimeout = 30
          adCommand.Parameters.AddRange(aspParams)
          adCommand.ExecuteNonQuery()
        End Using

        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.Delete: Error deleting data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "  Delete  "

  ''' <summary>
  ''' Runs on the caller's connection, which must already be open because ExecuteNonQuery does not
  ''' open it. The connection is left open afterwards.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal lngDefaultID As Long)
    Try
      Dim strQuery As String

      strQuery = "DELETE FROM [xDefaults] WHERE [DefaultID] = @DefaultID"

      Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection)
        adCommand.CommandTimeout = 30
        adCommand.Parameters.AddWithValue("@DefaultID", lngDefaultID)
        adCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.Delete: Error deleting data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "  Delete Filtered  "

  ''' <summary>
  ''' Equality-filtered delete on the caller's open connection. As with the self-connecting
  ''' overload, no parameters means every row is deleted.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strQuery As String
      Dim lstWhere As New List(Of String)
      Dim sp As SqlClient.SqlParameter

      strQuery = "DELETE FROM [xDefaults]"

      For Each sp In aspParams
        If Not (sp.ParameterName.StartsWith("@")) Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next

      If lstWhere.Count > 0 Then _
        strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection)
        adCommand.CommandTimeout = 30
        adCommand.Parameters.AddRange(aspParams)
        adCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.Delete: Error deleting data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "  Delete  "

  ''' <summary>
  ''' Deletes one ID inside stTransaction, so the row is removed only if the caller commits.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngDefaultID As Long)
    Try
      Dim strQuery As String

      strQuery = "DELETE FROM [xDefaults] WHERE [DefaultID] = @DefaultID"

      Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
        adCommand.CommandTimeout = 30
        adCommand.Parameters.AddWithValue("@DefaultID", lngDefaultID)
        adCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.Delete: Error deleting data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "  Delete Filtered  "

  ''' <summary>
  ''' Equality-filtered delete inside stTransaction; no parameters removes all rows once the caller
  ''' commits.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strQuery As String
      Dim lstWhere As New List(Of String)
      Dim sp As SqlClient.SqlParameter

      strQuery = "DELETE FROM [xDefaults]"

      For Each sp In aspParams
        If Not (sp.ParameterName.StartsWith("@")) Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next

      If lstWhere.Count > 0 Then _
        strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      Using adCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
        adCommand.CommandTimeout = 30
        adCommand.Parameters.AddRange(aspParams)
        adCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.Delete: Error deleting data from table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "  Lookup  "

  ''' <summary>
  ''' Searches rows already held in dtTable instead of the database. Each parameter becomes a
  ''' DataTable.Select filter term, the terms are joined with AND, and the first matching row is
  ''' returned, or Nothing when none match.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbxDefaults.clsDtxDefaults, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbxDefaults.clsDrxDefaults
    Dim lstCriteQuery As New List(Of String)

    Try
      Dim sp As SqlClient.SqlParameter
      Dim drxResults() As clsDbxDefaults.clsDrxDefaults

      For Each sp In aspParams
        If Not (sp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' String is tested first, so a numeric-looking string such as "12" stays a quoted text
        ' comparison. Embedded quotes are doubled, so the value it's becomes DefaultKey = 'it''s'.
        If TypeOf (sp.Value) Is String Then
          lstCriteQuery.Add(sp.ParameterName.Substring(1) & " = '" & CType(sp.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf (sp.Value) Is Boolean Then
          ' Boolean is tested before IsNumeric, so a Boolean value always yields True or False in
          ' the filter.
          lstCriteQuery.Add(sp.ParameterName.Substring(1) & " = " & CStr(CBool(sp.Value)))
        ElseIf TypeOf (sp.Value) Is Date Then
          ' Dates are written in the invariant format between # marks, the date literal form of
          ' the DataTable filter syntax, so the result does not depend on the current culture.
          lstCriteQuery.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, (sp.ParameterName.Substring(1) & " = #{0}#"), sp.Value))
        ElseIf IsNumeric(sp.Value) Then
          ' The invariant number format keeps a period as the decimal separator; a Long value of
          ' 42 under @DefaultID gives DefaultID = 42.
          lstCriteQuery.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, (sp.ParameterName.Substring(1) & " = {0}"), sp.Value))
        ElseIf TypeOf (sp.Value) Is Guid Then
          lstCriteQuery.Add(sp.ParameterName.Substring(1) & " = '" & sp.Value.ToString & "'")
        Else
          ' Any other type, including DBNull, is rejected here. A Nothing value fails on GetType
          ' instead, and the catch below wraps it like any other error.
          Throw New ApplicationException("Cannot select by data type '" & sp.Value.GetType.ToString & "' on field [" & sp.ParameterName.Substring(1) & "]")
        End If
      Next

      ' With no parameters the filter is an empty string, which Select treats as no filter, so the
      ' first row of the table is returned.
      drxResults = CType(dtTable.Select(String.Join(" AND ", lstCriteQuery.ToArray)), clsDbxDefaults.clsDrxDefaults())

      ' Only the first row in the order Select returns is used; further matches are ignored.
      If drxResults Is Nothing OrElse drxResults.Length = 0 Then
        Return Nothing
      Else
        Return drxResults(0)
      End If
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxDefaults.LookupDataRowFromTable: Error filtering data in table ""xDefaults"": " & ex.Message, ex)
    End Try
  End Function

#End Region

#Region "  Order By  "

  ''' <summary>
  ''' Validates a sort expression and returns it unchanged. It throws unless every comma-separated
  ''' term is one of the three columns, optionally prefixed by [xDefaults]. or xDefaults. and
  ''' optionally bracketed, followed by nothing, ASC or DESC, all case-insensitive.
  ''' </summary>
  Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
    Dim astrColumns() As String = {"DefaultID", "DefaultKey", "DefaultValue"}

    If strOrderBy Is Nothing Then _
      Throw New ApplicationException("Invalid sort expression.")

    ' For example, "xDefaults.[DefaultKey] desc, DefaultID" gives two terms. The first splits into
    ' "xDefaults.[DefaultKey]" and "desc", loses the prefix and then the brackets to give
    ' DefaultKey, and both terms pass.
    For Each strTerm As String In strOrderBy.Split(","c)
      Dim astrParts() As String = strTerm.Trim.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
      ' An empty term, from an empty string or a trailing comma as in "DefaultID,", has no parts
      ' and throws. Three or more words, such as "DefaultID ASC x", also throw.
      If astrParts.Length < 1 OrElse astrParts.Length > 2 Then _
        Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

      Dim strColumn As String = astrParts(0)
      ' The bracketed prefix is tried first, and at most one prefix is removed.
      For Each strPrefix As String In New String() {"[xDefaults].", "xDefaults."}
        If strColumn.StartsWith(strPrefix, StringComparison.OrdinalIgnoreCase) Then
          strColumn = strColumn.Substring(strPrefix.Length)
          Exit For
        End If
      Next
      ' Requiring a length above 2 keeps "[]" from becoming an empty name; "[]" then fails the
      ' column check.
      If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then _
        strColumn = strColumn.Substring(1, strColumn.Length - 2)

      Dim strName As String = strColumn
      ' The error message shows the word as written, before the prefix and brackets were removed.
      If Not Array.Exists(astrColumns, Function(c) String.Equals(c, strName, StringComparison.OrdinalIgnoreCase)) Then _
        Throw New ApplicationException("Invalid sort column: " & astrParts(0))

      If astrParts.Length = 2 AndAlso
         Not (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse
              String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then _
        Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
    Next

    ' Returning the input keeps the caller's spelling, spacing and casing in the SQL; only its
    ' shape has been checked.
    Return strOrderBy
  End Function

#End Region

End Class
