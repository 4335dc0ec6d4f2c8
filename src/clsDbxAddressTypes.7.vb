' Reads and deletes rows of the xAddressTypes table through SqlClient. The shared overloads differ
' only in how the connection, transaction, filter and sort order are supplied. In the filtered
' overloads, each SqlParameter name becomes a column test: a parameter named @X yields [X] = @X,
' and the tests are joined with AND into a WHERE clause. The LIKE variants use LIKE instead of =
' for string values. The Fill family loads AddressTypeID, AddressTypeName and AddressTypeShow into
' a DataTable named xAddressTypes in the caller's DataSet, while Delete runs either on a caller's
' connection or on one it opens itself. Each method rethrows ThreadAbortException as is and wraps
' any other failure in an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxAddressTypes

#Region " Fill "

  Friend Shared Sub Fill( _
  ByVal dsDataSet As DataSet, _
  ByVal scConnection As SqlConnection, _
  ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim sbSQL As String
      Dim lstWhere As List(Of String)
      Dim sppParam As SqlParameter

      lstWhere = New List(Of String)
      sbSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

      For Each sppParam In aspParams

        ' The name check throws inside the Try, so the caller gets this ApplicationException
        ' wrapped again by the generic Catch below, with its text appended after the class prefix.
        If sppParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sppParam.ParameterName)

        ' Trim removes @ from both ends of the name to get the column, and the name itself is
        ' reused as the placeholder, so each parameter name must be @ followed by a real column of
        ' xAddressTypes.
        lstWhere.Add("[" & sppParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sppParam.ParameterName)

      Next sppParam

      If lstWhere.Count > 0 Then
        ' Join concatenates the conditions with AND between them; a single condition gets no AND,
        ' and an empty list skips this branch so no WHERE is written.
        sbSQL = sbSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      Using sccCommand As New SqlCommand(sbSQL, scConnection)

        sccCommand.CommandTimeout = 30
        ' The same parameter objects that produced the WHERE text are attached here, which gives
        ' every placeholder in the SQL a value.
        sccCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(sccCommand)
          ' SqlDataAdapter.Fill opens the connection if it is closed and closes it again
          ' afterwards, leaving an already open connection open; rows go into the xAddressTypes
          ' table of the DataSet, which is created if absent.
          sdaAdapter.Fill(dsDataSet, "xAddressTypes")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      ' Rethrowing here keeps ThreadAbortException from being caught and wrapped by the general
      ' Catch that follows.
      Throw
    Catch ex As Exception
      ' The original exception stays reachable as InnerException, and its message is repeated
      ' after the class prefix.
      Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Same equality filtering as the ParamArray Fill, with an optional ORDER BY appended after the
  ''' WHERE clause.
  ''' </summary>
  Friend Shared Sub FillSort( _
  ByVal dsDataSet As DataSet, _
  ByVal strOrderBy As String, _
  ByVal scConnection As SqlConnection, _
  ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim sbSQL As String
      Dim lstWhere As List(Of String)
      Dim sppParam As SqlParameter

      lstWhere = New List(Of String)
      sbSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

      For Each sppParam In aspParams

        If sppParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sppParam.ParameterName)

        lstWhere.Add("[" & sppParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sppParam.ParameterName)

      Next sppParam

      If lstWhere.Count > 0 Then
        sbSQL = sbSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      ' strOrderBy is inserted as raw SQL text, so it must be a valid ORDER BY list such as
      ' [AddressTypeName] DESC; Nothing, empty or whitespace-only text adds no ORDER BY and leaves
      ' row order to the server.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then sbSQL = sbSQL & " ORDER BY " & strOrderBy

      Using sccCommand As New SqlCommand(sbSQL, scConnection)

        sccCommand.CommandTimeout = 30
        sccCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(sccCommand)
          sdaAdapter.Fill(dsDataSet, "xAddressTypes")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

  Friend Shared Sub FillLike( _
  ByVal dsDataSet As DataSet, _
  ByVal scConnection As SqlConnection, _
  ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim sbSQL As String
      Dim lstWhere As List(Of String)
      Dim sppParam As SqlParameter

      lstWhere = New List(Of String)
      sbSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

      For Each sppParam In aspParams

        If sppParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sppParam.ParameterName)

        ' The choice follows the runtime type of Value, not the SqlDbType set on the parameter, so
        ' a String value on a numeric parameter still gets LIKE, and a Nothing value gets =.
        If TypeOf (sppParam.Value) Is String Then
          lstWhere.Add("[" & sppParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sppParam.ParameterName)
        Else
          lstWhere.Add("[" & sppParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sppParam.ParameterName)
        End If

      Next sppParam

      If lstWhere.Count > 0 Then
        sbSQL = sbSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      Using sccCommand As New SqlCommand(sbSQL, scConnection)

        sccCommand.CommandTimeout = 30
        sccCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(sccCommand)
          sdaAdapter.Fill(dsDataSet, "xAddressTypes")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Combines the LIKE-or-equality filter of FillLike with the optional ORDER BY of FillSort, the
  ''' ORDER BY text coming after the WHERE clause.
  ''' </summary>
  Friend Shared Sub FillLikeSort( _
  ByVal dsDataSet As DataSet, _
  ByVal strOrderBy As String, _
  ByVal scConnection As SqlConnection, _
  ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim sbSQL As String
      Dim lstWhere As List(Of String)
      Dim sppParam As SqlParameter

      lstWhere = New List(Of String)
      sbSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

      For Each sppParam In aspParams

        If sppParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sppParam.ParameterName)

        If TypeOf (sppParam.Value) Is String Then
          lstWhere.Add("[" & sppParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sppParam.ParameterName)
        Else
          lstWhere.Add("[" & sppParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sppParam.ParameterName)
        End If

      Next sppParam

      If lstWhere.Count > 0 Then
        sbSQL = sbSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      ' Blank or missing strOrderBy leaves the query unsorted; anything else is appended verbatim.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then sbSQL = sbSQL & " ORDER BY " & strOrderBy

      Using sccCommand As New SqlCommand(sbSQL, scConnection)

        sccCommand.CommandTimeout = 30
        sccCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(sccCommand)
          sdaAdapter.Fill(dsDataSet, "xAddressTypes")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Loads the row or rows whose AddressTypeID equals the given value through a fixed WHERE clause;
  ''' passing a Long selects this overload rather than the ParamArray one.
  ''' </summary>
  Friend Shared Sub Fill( _
  ByVal dsDataSet As DataSet, _
  ByVal scConnection As SqlConnection, _
  ByVal lngAddressTypeID As Long)

    Try

      Dim sbSQL As String

      sbSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes] WHERE [AddressTypeID] = @AddressTypeID"

      Using sccCommand As New SqlCommand(sbSQL, scConnection)

        sccCommand.CommandTimeout = 30
        ' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
        sccCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

        Using sdaAdapter As New SqlDataAdapter(sccCommand)
          sdaAdapter.Fill(dsDataSet, "xAddressTypes")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Fixed AddressTypeID filter plus the optional ORDER BY; with an ID filter the sort only matters
  ''' if several rows share that ID.
  ''' </summary>
  Friend Shared Sub FillSort( _
  ByVal dsDataSet As DataSet, _
  ByVal strOrderBy As String, _
  ByVal scConnection As SqlConnection, _
  ByVal lngAddressTypeID As Long)

    Try

      Dim sbSQL As String

      sbSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes] WHERE [AddressTypeID] = @AddressTypeID"
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then sbSQL = sbSQL & " ORDER BY " & strOrderBy

      Using sccCommand As New SqlCommand(sbSQL, scConnection)

        sccCommand.CommandTimeout = 30
        sccCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

        Using sdaAdapter As New SqlDataAdapter(sccCommand)
          sdaAdapter.Fill(dsDataSet, "xAddressTypes")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Loads the whole table, unfiltered, inside the caller's transaction; the SqlTransaction type of
  ''' the third argument is what separates this from the ParamArray overload.
  ''' </summary>
  Friend Shared Sub Fill( _
  ByVal dsDataSet As DataSet, _
  ByVal scConnection As SqlConnection, _
  ByVal stTransaction As SqlTransaction)

    Try

      Dim sbSQL As String

      sbSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

      ' The transaction is handed to the command because SqlClient refuses to run a command on a
      ' connection with a pending local transaction unless the command carries that transaction.
      Using sccCommand As New SqlCommand(sbSQL, scConnection, stTransaction)

        sccCommand.CommandTimeout = 30

        Using sdaAdapter As New SqlDataAdapter(sccCommand)
          ' A live transaction implies an open connection, so Fill neither opens nor closes it
          ' here.
          sdaAdapter.Fill(dsDataSet, "xAddressTypes")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Unfiltered load inside the caller's transaction, with the same blank-means-unsorted rule for
  ''' strOrderBy.
  ''' </summary>
  Friend Shared Sub FillSort( _
  ByVal dsDataSet As DataSet, _
  ByVal strOrderBy As String, _
  ByVal scConnection As SqlConnection, _
  ByVal stTransaction As SqlTransaction)

    Try

      Dim sbSQL As String

      sbSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then sbSQL = sbSQL & " ORDER BY " & strOrderBy

      Using sccCommand As New SqlCommand(sbSQL, scConnection, stTransaction)

        sccCommand.CommandTimeout = 30

        Using sdaAdapter As New SqlDataAdapter(sccCommand)
          sdaAdapter.Fill(dsDataSet, "xAddressTypes")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Equality filter built from the parameters, run inside the caller's transaction; no parameters
  ''' means the whole table is read.
  ''' </summary>
  Friend Shared Sub Fill( _
  ByVal dsDataSet As DataSet, _
  ByVal scConnection As SqlConnection, _
  ByVal stTransaction As SqlTransaction, _
  ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim sbSQL As String
      Dim lstWhere As List(Of String)
      Dim sppParam As SqlParameter

      lstWhere = New List(Of String)
      sbSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

      For Each sppParam In aspParams

        If sppParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sppParam.ParameterName)

        lstWhere.Add("[" & sppParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sppParam.ParameterName)

      Next sppParam

      If lstWhere.Count > 0 Then
        sbSQL = sbSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      ' Connection and transaction must belong together, since SqlClient rejects a transaction
      ' from a different connection.
      Using sccCommand As New SqlCommand(sbSQL, scConnection, stTransaction)

        sccCommand.CommandTimeout = 30
        sccCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(sccCommand)
          sdaAdapter.Fill(dsDataSet, "xAddressTypes")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Transactional equality filter followed by the optional ORDER BY text.
  ''' </summary>
  Friend Shared Sub FillSort( _
  ByVal dsDataSet As DataSet, _
  ByVal strOrderBy As String, _
  ByVal scConnection As SqlConnection, _
  ByVal stTransaction As SqlTransaction, _
  ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim sbSQL As String
      Dim lstWhere As List(Of String)
      Dim sppParam As SqlParameter

      lstWhere = New List(Of String)
      sbSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

      For Each sppParam In aspParams

        If sppParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sppParam.ParameterName)

        lstWhere.Add("[" & sppParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sppParam.ParameterName)

      Next sppParam

      If lstWhere.Count > 0 Then
        sbSQL = sbSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      If Not String.IsNullOrWhiteSpace(strOrderBy) Then sbSQL = sbSQL & " ORDER BY " & strOrderBy

      Using sccCommand As New SqlCommand(sbSQL, scConnection, stTransaction)

        sccCommand.CommandTimeout = 30
        sccCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(sccCommand)
          sdaAdapter.Fill(dsDataSet, "xAddressTypes")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Transactional version of FillLike: string values are matched with LIKE, and all other values
  ''' with =.
  ''' </summary>
  Friend Shared Sub FillLike( _
  ByVal dsDataSet As DataSet, _
  ByVal scConnection As SqlConnection, _
  ByVal stTransaction As SqlTransaction, _
  ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim sbSQL As String
      Dim lstWhere As List(Of String)
      Dim sppParam As SqlParameter

      lstWhere = New List(Of String)
      sbSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

      For Each sppParam In aspParams

        If sppParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sppParam.ParameterName)

        If TypeOf (sppParam.Value) Is String Then
          lstWhere.Add("[" & sppParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sppParam.ParameterName)
        Else
          lstWhere.Add("[" & sppParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sppParam.ParameterName)
        End If

      Next sppParam

      If lstWhere.Count > 0 Then
        sbSQL = sbSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      Using sccCommand As New SqlCommand(sbSQL, scConnection, stTransaction)

        sccCommand.CommandTimeout = 30
        sccCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(sccCommand)
          sdaAdapter.Fill(dsDataSet, "xAddressTypes")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Transactional version of FillLikeSort; the WHERE conditions come first, then the optional
  ''' ORDER BY.
  ''' </summary>
  Friend Shared Sub FillLikeSort( _
  ByVal dsDataSet As DataSet, _
  ByVal strOrderBy As String, _
  ByVal scConnection As SqlConnection, _
  ByVal stTransaction As SqlTransaction, _
  ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim sbSQL As String
      Dim lstWhere As List(Of String)
      Dim sppParam As SqlParameter

      lstWhere = New List(Of String)
      sbSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes]"

      For Each sppParam In aspParams

        If sppParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sppParam.ParameterName)

        If TypeOf (sppParam.Value) Is String Then
          lstWhere.Add("[" & sppParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sppParam.ParameterName)
        Else
          lstWhere.Add("[" & sppParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sppParam.ParameterName)
        End If

      Next sppParam

      If lstWhere.Count > 0 Then
        sbSQL = sbSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      If Not String.IsNullOrWhiteSpace(strOrderBy) Then sbSQL = sbSQL & " ORDER BY " & strOrderBy

      Using sccCommand As New SqlCommand(sbSQL, scConnection, stTransaction)

        sccCommand.CommandTimeout = 30
        sccCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(sccCommand)
          sdaAdapter.Fill(dsDataSet, "xAddressTypes")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Reads by AddressTypeID inside the caller's transaction, so the result reflects changes already
  ''' made in that uncommitted transaction.
  ''' </summary>
  Friend Shared Sub Fill( _
  ByVal dsDataSet As DataSet, _
  ByVal scConnection As SqlConnection, _
  ByVal stTransaction As SqlTransaction, _
  ByVal lngAddressTypeID As Long)

    Try

      Dim sbSQL As String

      sbSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] FROM [xAddressTypes] WHERE [AddressTypeID] = @AddressTypeID"

      Using sccCommand As New SqlCommand(sbSQL, scConnection, stTransaction)

        sccCommand.CommandTimeout = 30
        sccCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

        Using sdaAdapter As New SqlDataAdapter(sccCommand)
          sdaAdapter.Fill(dsDataSet, "xAddressTypes")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Fill: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

#End Region

#Region " Delete "

  ''' <summary>
  ''' Opens its own connection from g_strConnectionString, deletes the rows with that AddressTypeID
  ''' and closes the connection. An ID that matches nothing affects no rows and raises no error.
  ''' </summary>
  Friend Shared Sub Delete( _
  ByVal lngAddressTypeID As Long)

    Try

      Dim sbSQL As String

      sbSQL = "DELETE FROM [xAddressTypes] WHERE [AddressTypeID] = @AddressTypeID"

      Using sccConnection As New SqlConnection(g_strConnectionString)
        sccConnection.Open()

        Using sccCommand As New SqlCommand(sbSQL, sccConnection)
          sccCommand.CommandTimeout = 30
          sccCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)
          ' ExecuteNonQuery returns the number of rows deleted, but that count is discarded, so
          ' callers cannot tell whether anything was removed.
          sccCommand.ExecuteNonQuery()
        End Using

        sccConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Delete: Error deleting data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Deletes rows matching every parameter by equality, on its own connection. With no parameters
  ''' no WHERE clause is written and every row of xAddressTypes is deleted.
  ''' </summary>
  Friend Shared Sub Delete( _
  ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim sbSQL As String
      Dim lstWhere As List(Of String)
      Dim sppParam As SqlParameter

      lstWhere = New List(Of String)
      sbSQL = "DELETE FROM [xAddressTypes]"

      Using sccConnection As New SqlConnection(g_strConnectionString)
        ' The connection opens before the parameter names are checked, so a bad name throws while
        ' it is open; leaving the Using block still disposes of it.
        sccConnection.Open()

        For Each sppParam In aspParams

          If sppParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sppParam.ParameterName)

          ' Same name-to-column rule as the Fill overloads: @AddressTypeShow becomes
          ' [AddressTypeShow] = @AddressTypeShow.
          lstWhere.Add("[" & sppParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sppParam.ParameterName)

        Next sppParam

        If lstWhere.Count > 0 Then
          sbSQL = sbSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
        End If

        Using sccCommand As New SqlCommand(sbSQL, sccConnection)

          sccCommand.CommandTimeout = 30
          sccCommand.Parameters.AddRange(aspParams)
          sccCommand.ExecuteNonQuery()

        End Using

        sccConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Delete: Error deleting data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Uses the caller's connection, which must already be open because ExecuteNonQuery does not open
  ''' it; the connection is left open afterwards.
  ''' </summary>
  Friend Shared Sub Delete( _
  ByVal scConnection As SqlConnection, _
  ByVal lngAddressTypeID As Long)

    Try

      Dim sbSQL As String

      sbSQL = "DELETE FROM [xAddressTypes] WHERE [AddressTypeID] = @AddressTypeID"

      Using sccCommand As New SqlCommand(sbSQL, scConnection)

        sccCommand.CommandTimeout = 30
        sccCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)
        sccCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Delete: Error deleting data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Equality delete on the caller's open connection; an empty parameter list removes every row of
  ''' the table.
  ''' </summary>
  Friend Shared Sub Delete( _
  ByVal scConnection As SqlConnection, _
  ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim sbSQL As String
      Dim lstWhere As List(Of String)
      Dim sppParam As SqlParameter

      lstWhere = New List(Of String)
      sbSQL = "DELETE FROM [xAddressTypes]"

      For Each sppParam In aspParams

        If sppParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sppParam.ParameterName)

        lstWhere.Add("[" & sppParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sppParam.ParameterName)

      Next sppParam

      If lstWhere.Count > 0 Then
        sbSQL = sbSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      Using sccCommand As New SqlCommand(sbSQL, scConnection)

        sccCommand.CommandTimeout = 30
        ' The parameters attached here are the ones named in the WHERE text, so each placeholder
        ' is bound to a value.
        sccCommand.Parameters.AddRange(aspParams)
        sccCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.Delete: Error deleting data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Deletes by AddressTypeID on the caller's connection inside the caller's transaction.
  ''' </summary>
  Friend Shared Sub Delete( _
  ByVal scConnection As SqlConnection, _
  ByVal stTransaction As SqlTransaction, _
  ByVal lngAddressTypeID As Long)

    Try

      Dim sbSQL As String

      sbSQL = "DELETE FROM [xAddressTypes] WHERE [AddressTypeID] = @AddressTypeID"

      Using sccCommand As New SqlCommand(sbSQL, scConnection, stTransaction)

        sccCommand.CommandTimeout = 30
        sccCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)
        ' The delete becomes permanent only if the caller commits the transaction; a rollback
        ' restores the rows.
        sccCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' As elsewhere, the failure is wrapped with the class and method prefix and the original
      ' exception is kept as InnerException.
      Throw New ApplicationException("clsDbxAddressTypes.Delete: Error deleting data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try

  End Sub

#End Region

End Class
