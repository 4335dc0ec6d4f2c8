' Reads, deletes and looks up rows of the xAttachmentType table, which has the columns
' AttachmentTypeID and AttachmentTypeDescription. The Fill methods load a DataSet table named
' xAttachmentType through a SqlDataAdapter. They select by ID, select every row, or filter with a
' WHERE clause built from caller SqlParameters whose names, minus the @, are the column names.
' Sort variants add an ORDER BY only after CheckOrderBy7 accepts it. The Delete methods use their
' own connection or the caller's connection and transaction. LookupDataRowFromTable filters an
' already loaded typed table in memory.
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxAttachmentType
   ''' <summary>
   ''' Loads rows filtered by the given parameters on the caller's connection, with no transaction.
   ''' String values are matched with LIKE and all other values with equality. An empty parameter
   ''' list adds no WHERE, so the whole table is loaded.
   ''' </summary>
   Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

      Try
         Dim strSQL As String
         Dim aryWhere As New List(Of String)
         Dim spParam As SqlClient.SqlParameter

         strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"

         For Each spParam In aspParams
            ' The same name serves as the SQL placeholder and, once stripped, as the column name,
            ' so a name without @ is rejected before any SQL is built.
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' Only values typed as String get LIKE, so any wildcards must already be in the value.
            ' For example, @AttachmentTypeDescription = "Inv%" yields "[AttachmentTypeDescription]
            ' LIKE @AttachmentTypeDescription".
            If TypeOf spParam.Value Is String Then
               ' Trim removes @ from both ends of the name and the result is bracketed as the
               ' column. The value never enters the SQL text and travels only as a parameter.
               aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next spParam

         If aryWhere.Count > 0 Then
            ' Conditions are joined with AND, so a row must satisfy every parameter. Two
            ' parameters give "WHERE [A] LIKE @A AND [B] = @B".
            strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
         End If

         Using cmdData As New SqlClient.SqlCommand(strSQL, scConnection)

            ' The command may run for this many seconds before the client raises a timeout error,
            ' which the catch below wraps.
            cmdData.CommandTimeout = 30

            ' The parameter objects are attached as given, so their names are exactly the
            ' placeholders written into the WHERE clause above.
            cmdData.Parameters.AddRange(aspParams)

            Using adData As New SqlClient.SqlDataAdapter(cmdData)

               ' The adapter opens the connection if it is closed and closes it again afterwards.
               ' Rows go into the DataSet table named xAttachmentType, which is created if it is
               ' not there yet.
               adData.Fill(dsDataSet, "xAttachmentType")

            End Using

         End Using

      Catch exp As Threading.ThreadAbortException
         ' Thread aborts are rethrown unchanged so they are not hidden inside a wrapper exception.
         Throw

      Catch exp As Exception
         ' Other failures, including the missing-@ check, are wrapped with the table name and keep
         ' the original as InnerException.
         Throw New ApplicationException("clsDbxAttachmentType.Fill: Error retrieving data from table ""xAttachmentType"": " & exp.Message, exp)

      Finally

      End Try

   End Sub
   ''' <summary>
   ''' Same filter as FillLike, with an ORDER BY added at the end. strOrderBy is pasted into the SQL
   ''' text, so CheckOrderBy7 must accept it first.
   ''' </summary>
   Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

      Try
         Dim strSQL As String
         Dim aryWhere As New List(Of String)
         Dim spParam As SqlClient.SqlParameter

         strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"

         For Each spParam In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            If TypeOf spParam.Value Is String Then
               aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next spParam

         If aryWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
         End If

         ' The ORDER BY comes after the WHERE clause. CheckOrderBy7 throws on a Nothing or badly
         ' shaped expression, and the catch below wraps that error.
         strSQL &= " ORDER BY " & CheckOrderBy7(strOrderBy)

         Using cmdData As New SqlClient.SqlCommand(strSQL, scConnection)

            cmdData.CommandTimeout = 30

            cmdData.Parameters.AddRange(aspParams)

            Using adData As New SqlClient.SqlDataAdapter(cmdData)

               adData.Fill(dsDataSet, "xAttachmentType")

            End Using

         End Using

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.Fill: Error retrieving data from table ""xAttachmentType"": " & exp.Message, exp)

      Finally

      End Try

   End Sub


   ''' <summary>
   ''' Loads the rows whose AttachmentTypeID equals the given value. If none match, the table gets
   ''' no rows and no error is raised.
   ''' </summary>
   Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngAttachmentTypeID As Long)

      Try
         Dim strSQL As String

         strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType] WHERE [AttachmentTypeID] = @AttachmentTypeID"

         Using cmdData As New SqlClient.SqlCommand(strSQL, scConnection)

            cmdData.CommandTimeout = 30

            ' AddWithValue infers the SQL type from the Long argument, so the placeholder is sent
            ' as a 64-bit integer.
            cmdData.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)

            Using adData As New SqlClient.SqlDataAdapter(cmdData)

               adData.Fill(dsDataSet, "xAttachmentType")

            End Using

         End Using

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.Fill: Error retrieving data from table ""xAttachmentType"": " & exp.Message, exp)

      Finally

      End Try

   End Sub
   ''' <summary>
   ''' ID lookup with a checked ORDER BY added to the fixed statement.
   ''' </summary>
   Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngAttachmentTypeID As Long)

      Try
         Dim strSQL As String

         strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType] WHERE [AttachmentTypeID] = @AttachmentTypeID ORDER BY " & CheckOrderBy7(strOrderBy)

         Using cmdData As New SqlClient.SqlCommand(strSQL, scConnection)

            cmdData.CommandTimeout = 30

            cmdData.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)

            Using adData As New SqlClient.SqlDataAdapter(cmdData)

               adData.Fill(dsDataSet, "xAttachmentType")

            End Using

         End Using

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.Fill: Error retrieving data from table ""xAttachmentType"": " & exp.Message, exp)

      Finally

      End Try

   End Sub


   ''' <summary>
   ''' Loads every row of the table. The command is enlisted in stTransaction, which must belong to
   ''' scConnection.
   ''' </summary>
   Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

      Try
         Dim strSQL As String

         strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"

         ' Passing the transaction lets the read run inside work the caller has started on this
         ' connection and not yet committed.
         Using cmdData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

            cmdData.CommandTimeout = 30

            Using adData As New SqlClient.SqlDataAdapter(cmdData)

               adData.Fill(dsDataSet, "xAttachmentType")

            End Using

         End Using

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.Fill: Error retrieving data from table ""xAttachmentType"": " & exp.Message, exp)

      Finally

      End Try

   End Sub
   ''' <summary>
   ''' Whole-table load inside the caller's transaction, ordered by the checked expression.
   ''' </summary>
   Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

      Try
         Dim strSQL As String

         strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType] ORDER BY " & CheckOrderBy7(strOrderBy)

         Using cmdData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

            cmdData.CommandTimeout = 30

            Using adData As New SqlClient.SqlDataAdapter(cmdData)

               adData.Fill(dsDataSet, "xAttachmentType")

            End Using

         End Using

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.Fill: Error retrieving data from table ""xAttachmentType"": " & exp.Message, exp)

      Finally

      End Try

   End Sub


   ''' <summary>
   ''' Transactional filter in which every parameter, strings included, is compared with equality. A
   ''' value of "Inv%" therefore matches only that exact text.
   ''' </summary>
   Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

      Try
         Dim strSQL As String
         Dim aryWhere As New List(Of String)
         Dim spParam As SqlClient.SqlParameter

         strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"

         For Each spParam In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next spParam

         If aryWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
         End If

         Using cmdData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

            cmdData.CommandTimeout = 30

            cmdData.Parameters.AddRange(aspParams)

            Using adData As New SqlClient.SqlDataAdapter(cmdData)

               adData.Fill(dsDataSet, "xAttachmentType")

            End Using

         End Using

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.Fill: Error retrieving data from table ""xAttachmentType"": " & exp.Message, exp)

      Finally

      End Try

   End Sub
   ''' <summary>
   ''' Equality filter inside a transaction, with a checked ORDER BY added after the WHERE clause.
   ''' </summary>
   Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

      Try
         Dim strSQL As String
         Dim aryWhere As New List(Of String)
         Dim spParam As SqlClient.SqlParameter

         strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"

         For Each spParam In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next spParam

         If aryWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
         End If

         strSQL &= " ORDER BY " & CheckOrderBy7(strOrderBy)

         Using cmdData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

            cmdData.CommandTimeout = 30

            cmdData.Parameters.AddRange(aspParams)

            Using adData As New SqlClient.SqlDataAdapter(cmdData)

               adData.Fill(dsDataSet, "xAttachmentType")

            End Using

         End Using

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.Fill: Error retrieving data from table ""xAttachmentType"": " & exp.Message, exp)

      Finally

      End Try

   End Sub


   ''' <summary>
   ''' Transactional form of the LIKE-for-strings, equality-for-the-rest filter.
   ''' </summary>
   Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

      Try
         Dim strSQL As String
         Dim aryWhere As New List(Of String)
         Dim spParam As SqlClient.SqlParameter

         strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"

         For Each spParam In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            If TypeOf spParam.Value Is String Then
               aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next spParam

         If aryWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
         End If

         Using cmdData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

            cmdData.CommandTimeout = 30

            cmdData.Parameters.AddRange(aspParams)

            Using adData As New SqlClient.SqlDataAdapter(cmdData)

               adData.Fill(dsDataSet, "xAttachmentType")

            End Using

         End Using

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.Fill: Error retrieving data from table ""xAttachmentType"": " & exp.Message, exp)

      Finally

      End Try

   End Sub
   ''' <summary>
   ''' Transactional LIKE filter with a checked ORDER BY added after the WHERE clause.
   ''' </summary>
   Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

      Try
         Dim strSQL As String
         Dim aryWhere As New List(Of String)
         Dim spParam As SqlClient.SqlParameter

         strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType]"

         For Each spParam In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            If TypeOf spParam.Value Is String Then
               aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next spParam

         If aryWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
         End If

         strSQL &= " ORDER BY " & CheckOrderBy7(strOrderBy)

         Using cmdData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

            cmdData.CommandTimeout = 30

            cmdData.Parameters.AddRange(aspParams)

            Using adData As New SqlClient.SqlDataAdapter(cmdData)

               adData.Fill(dsDataSet, "xAttachmentType")

            End Using

         End Using

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.Fill: Error retrieving data from table ""xAttachmentType"": " & exp.Message, exp)

      Finally

      End Try

   End Sub


   ''' <summary>
   ''' Transactional load of the rows with the given AttachmentTypeID.
   ''' </summary>
   Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngAttachmentTypeID As Long)

      Try
         Dim strSQL As String

         strSQL = "SELECT [AttachmentTypeID], [AttachmentTypeDescription] FROM [xAttachmentType] WHERE [AttachmentTypeID] = @AttachmentTypeID"

         Using cmdData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

            cmdData.CommandTimeout = 30

            cmdData.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)

            Using adData As New SqlClient.SqlDataAdapter(cmdData)

               adData.Fill(dsDataSet, "xAttachmentType")

            End Using

         End Using

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.Fill: Error retrieving data from table ""xAttachmentType"": " & exp.Message, exp)

      Finally

      End Try

   End Sub


   ''' <summary>
   ''' Deletes rows with the given AttachmentTypeID on a connection of its own, so it cannot join a
   ''' caller's transaction.
   ''' </summary>
   Friend Shared Sub Delete(ByVal lngAttachmentTypeID As Long)

      Try
         Dim strSQL As String

         strSQL = "DELETE FROM [xAttachmentType] WHERE [AttachmentTypeID] = @AttachmentTypeID"

         ' The connection string comes from the shared g_strConnectionString. The Using block
         ' disposes the connection even when ExecuteNonQuery throws.
         Using conData As New SqlClient.SqlConnection(g_strConnectionString)

            ' ExecuteNonQuery needs a connection that is already open, unlike the adapter in the
            ' Fill methods, which opens it on demand.
            conData.Open()

            Using cmdData As New SqlClient.SqlCommand(strSQL, conData)

               cmdData.CommandTimeout = 30

               cmdData.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)

               ' The count of affected rows is discarded, so deleting an ID that does not exist
               ' completes without error.
               cmdData.ExecuteNonQuery()

            End Using   'CmdData

            conData.Close()

         End Using 'conData

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.Delete: Error deleting data from table ""xAttachmentType"": " & exp.Message, exp)

      End Try

   End Sub
   ''' <summary>
   ''' Deletes the rows that match every given parameter by equality, on its own connection.
   ''' </summary>
   Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)

      Try
         Dim strSQL As String
         Dim aryWhere As New List(Of String)
         Dim spParam As SqlClient.SqlParameter

         strSQL = "DELETE FROM [xAttachmentType]"

         Using conData As New SqlClient.SqlConnection(g_strConnectionString)

            conData.Open()

            ' The connection is opened before the names are checked. If a name lacks the @, the
            ' Using block still closes the connection.
            For Each spParam In aspParams
               If Not spParam.ParameterName.StartsWith("@") Then
                  Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
               End If
               aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            ' With no parameters no WHERE is added, and the statement removes every row of the
            ' table.
            If aryWhere.Count > 0 Then
               strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cmdData As New SqlClient.SqlCommand(strSQL, conData)

               cmdData.CommandTimeout = 30

               cmdData.Parameters.AddRange(aspParams)

               cmdData.ExecuteNonQuery()

            End Using   'CmdData

            conData.Close()

         End Using

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.Delete: Error deleting data from table ""xAttachmentType"": " & exp.Message, exp)

      End Try

   End Sub


   ''' <summary>
   ''' Deletes by ID on the caller's connection, which must already be open. The method leaves that
   ''' connection open.
   ''' </summary>
   Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal lngAttachmentTypeID As Long)

      Try
         Dim strSQL As String

         strSQL = "DELETE FROM [xAttachmentType] WHERE [AttachmentTypeID] = @AttachmentTypeID"

         Using cmdData As New SqlClient.SqlCommand(strSQL, scConnection)

            cmdData.CommandTimeout = 30

            cmdData.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)

            cmdData.ExecuteNonQuery()

         End Using   'CmdData

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.Delete: Error deleting data from table ""xAttachmentType"": " & exp.Message, exp)

      End Try

   End Sub
   ''' <summary>
   ''' Equality-filtered delete on the caller's open connection. An empty parameter list deletes
   ''' every row.
   ''' </summary>
   Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

      Try
         Dim strSQL As String
         Dim aryWhere As New List(Of String)
         Dim spParam As SqlClient.SqlParameter

         strSQL = "DELETE FROM [xAttachmentType]"

         For Each spParam In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next spParam

         If aryWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
         End If

         Using cmdData As New SqlClient.SqlCommand(strSQL, scConnection)

            cmdData.CommandTimeout = 30

            cmdData.Parameters.AddRange(aspParams)

            cmdData.ExecuteNonQuery()

         End Using   'CmdData

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.Delete: Error deleting data from table ""xAttachmentType"": " & exp.Message, exp)

      End Try

   End Sub


   ''' <summary>
   ''' Deletes by ID inside the caller's transaction, so the deletion is undone if that transaction
   ''' rolls back.
   ''' </summary>
   Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngAttachmentTypeID As Long)

      Try
         Dim strSQL As String

         strSQL = "DELETE FROM [xAttachmentType] WHERE [AttachmentTypeID] = @AttachmentTypeID"

         Using cmdData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

            cmdData.CommandTimeout = 30

            cmdData.Parameters.AddWithValue("@AttachmentTypeID", lngAttachmentTypeID)

            cmdData.ExecuteNonQuery()

         End Using   'CmdData

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.Delete: Error deleting data from table ""xAttachmentType"": " & exp.Message, exp)

      End Try

   End Sub
   ''' <summary>
   ''' Equality-filtered delete inside the caller's transaction. No parameters means every row is
   ''' removed.
   ''' </summary>
   Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

      Try
         Dim strSQL As String
         Dim aryWhere As New List(Of String)
         Dim spParam As SqlClient.SqlParameter

         strSQL = "DELETE FROM [xAttachmentType]"

         For Each spParam In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next spParam

         If aryWhere.Count > 0 Then
            strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
         End If

         Using cmdData As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

            cmdData.CommandTimeout = 30

            cmdData.Parameters.AddRange(aspParams)

            cmdData.ExecuteNonQuery()

         End Using   'CmdData

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.Delete: Error deleting data from table ""xAttachmentType"": " & exp.Message, exp)

      End Try

   End Sub


   ''' <summary>
   ''' Returns the first row of an already loaded typed table that matches every parameter, without
   ''' going to the server. Returns Nothing when no row matches.
   ''' </summary>
   Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtxAttachmentType, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbxAttachmentType.clsDrxAttachmentType

      Dim aryWhere As New List(Of String)

      Try
         Dim spParam As SqlClient.SqlParameter

         For Each spParam In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            If TypeOf spParam.Value Is String Then
               ' DataTable filter expressions take literals, not placeholders, so values are
               ' written into the text. Substring(1) drops only the checked @. Doubling single
               ' quotes keeps "Client's copy" as one literal: AttachmentTypeDescription =
               ' 'Client''s copy'.
               aryWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
            ElseIf TypeOf spParam.Value Is Boolean Then
               ' CStr of a Boolean gives True or False, which the filter syntax reads as boolean
               ' constants.
               aryWhere.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
            ElseIf TypeOf spParam.Value Is Date Then
               ' Dates go between # signs in invariant-culture format, so the filter parses them
               ' the same way whatever the machine's regional settings.
               aryWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
            ElseIf IsNumeric(spParam.Value) Then
               ' Numbers use the invariant format, so 2.5 is written with a point rather than 2,5.
               ' Strings are handled first, so a numeric-looking string is still quoted.
               aryWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
            ElseIf TypeOf spParam.Value Is Guid Then
               ' A Guid is written as quoted text in its standard string form.
               aryWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
            Else
               ' Any other value type has no literal form here and is rejected with its type and
               ' field name.
               Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
            End If
         Next spParam

         ' An empty parameter list gives an empty expression. Select then returns all rows, so the
         ' table's first row comes back.
         Dim drTemp() As clsDrxAttachmentType = DirectCast(dtTable.Select(String.Join(" AND ", aryWhere.ToArray)), clsDrxAttachmentType())

         ' When several rows match, only the first one Select returns is used.
         If drTemp Is Nothing OrElse drTemp.Length = 0 Then
            Return Nothing
         Else
            Return drTemp(0)
         End If

      Catch exp As Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbxAttachmentType.LookupDataRowFromTable: Error filtering data in table ""xAttachmentType"": " & exp.Message, exp)

      End Try

   End Function


   ''' <summary>
   ''' Returns the sort expression unchanged once it matches the allowed shape. This is the check
   ''' applied before any ORDER BY text is pasted into SQL in this class.
   ''' </summary>
   Private Shared Function CheckOrderBy7(ByVal strOrderBy As String) As String

      ' Describes one sort item: a name of word characters, optionally bracketed. It may be
      ' followed by a dot and one more such name, and optionally by ASC or DESC.
      Const strColumn As String = "\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?"

      ' Anchored with ^ and $, so the whole string must be items separated by commas, with
      ' optional whitespace around them. "AttachmentTypeDescription DESC, [AttachmentTypeID]"
      ' passes, and "AttachmentTypeID; DELETE" fails at the semicolon. IgnoreCase lets "desc"
      ' match. Nothing is rejected before the regex runs.
      If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", RegexOptions.IgnoreCase) Then
         Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
      End If

      Return strOrderBy

   End Function

End Class
