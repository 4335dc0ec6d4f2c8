Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuoteItem

#Region "Insert Methods: Insert record into table \qQuoteItem\"

   ''' <summary>
   ''' Insert a new record into table "qQuoteItem" (having an auto key).
   ''' </summary>
   ''' <param name="scConnection">An open connection to a SQL database.</param>
   ''' <param name="stTransaction">A SQL transaction to be used for database transactions.</param>
   ''' <returns>Returns the new primary key value created after the record has been inserted.</returns>
   Friend Shared Function Insert(scConnection As SqlConnection,
                       stTransaction As SqlTransaction,
                       strQuoteItemDescription As String,
                       decQuoteItemPrice As Decimal,
                       intQuoteItemQty As Integer,
                       lngItemID As Long,
                       lngQuoteID As Long,
                       lngQuoteSectionID As Long?,
                       lngqLeadLeadTimeID As Long?,
                       strNotes As String) As Long
      ' Every failure, including SQL errors, is wrapped in an ApplicationException that names the
      ' method and keeps the original as InnerException. A ThreadAbortException is rethrown
      ' unchanged first so that it is not turned into an ApplicationException. stTransaction may
      ' be Nothing only when scConnection has no open transaction.
      Try

         ' Insert the record.
         Const strSQL As String = "INSERT INTO [qQuoteItem] ([QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes]) " &
                                    "VALUES (@QuoteItemDescription, @QuoteItemPrice, @QuoteItemQty, @ItemID, @QuoteID, @QuoteSectionID, @qLeadLeadTimeID, @Notes)"
         Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
            ' The timeout is 30 seconds, the same as the SqlCommand default. A slow server or a
            ' long lock wait ends in a timeout SqlException, which is wrapped below.
            cmdToExecute.CommandTimeout = 30
            ' Only the nullable IDs and Notes are mapped to DBNull, and the description is passed
            ' as given, so it must not be Nothing. VarChar is sent without a size, so SqlClient
            ' sizes the parameter from the value.
            cmdToExecute.Parameters.Add("@QuoteItemDescription", SqlDbType.VarChar).Value = strQuoteItemDescription
            ' Money keeps four decimal places and ranges from about -922 trillion to +922
            ' trillion. A Decimal outside that range makes the command fail before the row is
            ' written.
            cmdToExecute.Parameters.Add("@QuoteItemPrice", SqlDbType.Money).Value = decQuoteItemPrice
            cmdToExecute.Parameters.Add("@QuoteItemQty", SqlDbType.Int).Value = intQuoteItemQty
            cmdToExecute.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = lngItemID
            cmdToExecute.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
            ' A Nothing nullable is replaced by DBNull.Value because SqlClient treats a parameter
            ' whose Value is Nothing as not supplied, and the INSERT would then fail for a missing
            ' parameter. Otherwise the boxed Long is sent.
            If lngQuoteSectionID Is Nothing Then
               cmdToExecute.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = lngQuoteSectionID
            End If
            If lngqLeadLeadTimeID Is Nothing Then
               cmdToExecute.Parameters.Add("@qLeadLeadTimeID", SqlDbType.BigInt).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@qLeadLeadTimeID", SqlDbType.BigInt).Value = lngqLeadLeadTimeID
            End If
            If strNotes Is Nothing Then
               cmdToExecute.Parameters.Add("@Notes", SqlDbType.VarChar).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@Notes", SqlDbType.VarChar).Value = strNotes
            End If
            cmdToExecute.ExecuteNonQuery()
         End Using

         ' Retrieve the auto generated key to return to the user.
         Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
            ' SELECT @@Identity reads the last identity value made in this session, so it must run
            ' on the same connection directly after the INSERT. Any other insert on this
            ' connection in between, including one fired by a trigger, changes what it returns.
            ' The transaction is passed again because SqlClient refuses a command without it while
            ' the connection holds an open local transaction.
            cmdToExecute.CommandTimeout = 30
            ' SQL Server returns @@Identity as numeric, so the scalar arrives as a Decimal and
            ' CLng narrows it; for example, 1045D becomes 1045L. A DBNull result, which occurs
            ' when the session has made no identity value, cannot be converted and ends up in the
            ' catch below as an ApplicationException.
            Return CLng(cmdToExecute.ExecuteScalar())
         End Using

      Catch ex As Threading.ThreadAbortException

         ' Do not process a "ThreadAbortException".
         Throw

      Catch ex As Exception

         ' Process all other exceptions.
         Throw New ApplicationException("clsDbqQuoteItem.Insert: Error inserting record to table ""qQuoteItem"": " & ex.Message, ex)

      End Try
   End Function

   ''' <summary>
   ''' Insert a new record into table "qQuoteItem" (having a manual key).
   ''' </summary>
   ''' <param name="scConnection">An open connection to a SQL database.</param>
   ''' <param name="stTransaction">A SQL transaction to be used for database transactions.</param>
   ''' <returns>No value is returned in this method because the key values passed in were used for the inserted record.</returns>
   ''' <remarks>Note: When inserting a record into a table having manually assigned primary key values, the primary key values will be passed as variables to the method and used for the inserted record.</remarks>
   Friend Shared Sub Insert(scConnection As SqlConnection,
                    stTransaction As SqlTransaction,
                    lngQuoteItemID As Long,
                    strQuoteItemDescription As String,
                    decQuoteItemPrice As Decimal,
                    intQuoteItemQty As Integer,
                    lngItemID As Long,
                    lngQuoteID As Long,
                    lngQuoteSectionID As Long?,
                    lngqLeadLeadTimeID As Long?,
                    strNotes As String)
      Try

         ' Insert the record.
         Const strSQL As String = "INSERT INTO [qQuoteItem] ([QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes]) " &
                                    "VALUES (@QuoteItemID, @QuoteItemDescription, @QuoteItemPrice, @QuoteItemQty, @ItemID, @QuoteID, @QuoteSectionID, @qLeadLeadTimeID, @Notes)"
         Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
            cmdToExecute.CommandTimeout = 30
            ' Here the caller supplies the key, unlike the Function overload above, which leaves
            ' the key to the database and reads it back.
            cmdToExecute.Parameters.Add("@QuoteItemID", SqlDbType.BigInt).Value = lngQuoteItemID
            cmdToExecute.Parameters.Add("@QuoteItemDescription", SqlDbType.VarChar).Value = strQuoteItemDescription
            cmdToExecute.Parameters.Add("@QuoteItemPrice", SqlDbType.Money).Value = decQuoteItemPrice
            cmdToExecute.Parameters.Add("@QuoteItemQty", SqlDbType.Int).Value = intQuoteItemQty
            cmdToExecute.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = lngItemID
            cmdToExecute.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
            If lngQuoteSectionID Is Nothing Then
               cmdToExecute.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = lngQuoteSectionID
            End If
            If lngqLeadLeadTimeID Is Nothing Then
               cmdToExecute.Parameters.Add("@qLeadLeadTimeID", SqlDbType.BigInt).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@qLeadLeadTimeID", SqlDbType.BigInt).Value = lngqLeadLeadTimeID
            End If
            If strNotes Is Nothing Then
               cmdToExecute.Parameters.Add("@Notes", SqlDbType.VarChar).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@Notes", SqlDbType.VarChar).Value = strNotes
            End If
            cmdToExecute.ExecuteNonQuery()
         End Using

      Catch ex As Threading.ThreadAbortException

         ' Do not process a "ThreadAbortException".
         Throw

      Catch ex As Exception

         ' Process all other exceptions.
         Throw New ApplicationException("clsDbqQuoteItem.Insert: Error inserting record to table ""qQuoteItem"": " & ex.Message, ex)

      End Try
   End Sub

   ''' <summary>
   ''' Insert a new record into table "qQuoteItem" (having an auto key).
   ''' </summary>
   ''' <param name="scConnection">An open connection to a SQL database.</param>
   ''' <param name="stTransaction">A SQL transaction to be used for database transactions.</param>
   ''' <param name="drRow">The DataRow containing the values to be used when updating the database table.</param>
   Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrqQuoteItem)
      Try

         ' Insert the record.
         Const strSQL As String = "INSERT INTO [qQuoteItem] ([QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes]) " &
                                    "VALUES (@QuoteItemDescription, @QuoteItemPrice, @QuoteItemQty, @ItemID, @QuoteID, @QuoteSectionID, @qLeadLeadTimeID, @Notes)"
         Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
            cmdToExecute.CommandTimeout = 30
            ' Row values go straight into the parameters, so a DBNull in the row is sent as SQL
            ' NULL without the Nothing checks used by the typed overloads.
            cmdToExecute.Parameters.Add("@QuoteItemDescription", SqlDbType.VarChar).Value = drRow(FieldNameQuoteItemDescription)
            cmdToExecute.Parameters.Add("@QuoteItemPrice", SqlDbType.Money).Value = drRow(FieldNameQuoteItemPrice)
            cmdToExecute.Parameters.Add("@QuoteItemQty", SqlDbType.Int).Value = drRow(FieldNameQuoteItemQty)
            cmdToExecute.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = drRow(FieldNameItemID)
            cmdToExecute.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
            cmdToExecute.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteSectionID)
            cmdToExecute.Parameters.Add("@qLeadLeadTimeID", SqlDbType.BigInt).Value = drRow(FieldNameqLeadLeadTimeID)
            cmdToExecute.Parameters.Add("@Notes", SqlDbType.VarChar).Value = drRow(FieldNameNotes)
            cmdToExecute.ExecuteNonQuery()
         End Using

         ' Retrieve the auto generated key to return to the user.
         Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
            ' As in Insert, this must run on this connection and transaction directly after the
            ' INSERT, because @@Identity is per session and also counts identity values made by
            ' triggers.
            cmdToExecute.CommandTimeout = 30
            ' The new key is written back into drRow rather than returned, so the caller reads it
            ' from the row. If this step throws, the INSERT above has already run, and whether it
            ' stays depends on the caller committing or rolling back stTransaction.
            drRow(FieldNameQuoteItemID) = cmdToExecute.ExecuteScalar()
         End Using

      Catch ex As Threading.ThreadAbortException

         ' Do not process a "ThreadAbortException".
         Throw

      Catch ex As Exception

         ' Process all other exceptions.
         Throw New ApplicationException("clsDbqQuoteItem.InsertAutoKeys: Error inserting record to table ""qQuoteItem"": " & ex.Message, ex)

      End Try
   End Sub

   ''' <summary>
   ''' Insert a new record into table "qQuoteItem" (having a manual key).
   ''' </summary>
   ''' <param name="scConnection">An open connection to a SQL database.</param>
   ''' <param name="stTransaction">A SQL transaction to be used for database transactions.</param>
   ''' <param name="drRow">The DataRow containing the values to be used when updating the database table.</param>
   ''' <returns>No value is returned in this method because the key values passed in were used for the inserted record.</returns>
   ''' <remarks>Note: When inserting a record into a table having manually assigned primary key values, the primary key values will be passed as variables to the method and used for the inserted record.</remarks>
   Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrqQuoteItem)
      Try

         ' Insert the record.
         Const strSQL As String = "INSERT INTO [qQuoteItem] ([QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes]) " &
                                        "VALUES (@QuoteItemID, @QuoteItemDescription, @QuoteItemPrice, @QuoteItemQty, @ItemID, @QuoteID, @QuoteSectionID, @qLeadLeadTimeID, @Notes)"
         Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
            cmdToExecute.CommandTimeout = 30
            ' The key is taken from the row and inserted as given. The insert runs in
            ' stTransaction, so the caller decides whether the record is kept.
            cmdToExecute.Parameters.Add("@QuoteItemID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteItemID)
            cmdToExecute.Parameters.Add("@QuoteItemDescription", SqlDbType.VarChar).Value = drRow(FieldNameQuoteItemDescription)
            cmdToExecute.Parameters.Add("@QuoteItemPrice", SqlDbType.Money).Value = drRow(FieldNameQuoteItemPrice)
            cmdToExecute.Parameters.Add("@QuoteItemQty", SqlDbType.Int).Value = drRow(FieldNameQuoteItemQty)
            cmdToExecute.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = drRow(FieldNameItemID)
            cmdToExecute.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
            cmdToExecute.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteSectionID)
            cmdToExecute.Parameters.Add("@qLeadLeadTimeID", SqlDbType.BigInt).Value = drRow(FieldNameqLeadLeadTimeID)
            cmdToExecute.Parameters.Add("@Notes", SqlDbType.VarChar).Value = drRow(FieldNameNotes)
            cmdToExecute.ExecuteNonQuery()
         End Using

      Catch ex As Threading.ThreadAbortException

         ' Do not process a "ThreadAbortException".
         Throw

      Catch ex As Exception

         ' Process all other exceptions.
         Throw New ApplicationException("clsDbqQuoteItem.Insert: Error inserting record to table ""qQuoteItem"": " & ex.Message, ex)

      End Try
   End Sub

#End Region

#Region "Update Methods: Update record in table \qQuoteItem\"

   ''' <summary>
   ''' Update a record in table "qQuoteItem".
   ''' </summary>
   ''' <param name="lngQuoteItemID">Primary key.</param>
   ''' <param name="strQuoteItemDescription">Varchar value.</param>
   ''' <param name="decQuoteItemPrice">Money value.</param>
   ''' <param name="intQuoteItemQty">Integer value.</param>
   ''' <param name="lngItemID">Big Integer value.</param>
   ''' <param name="lngQuoteID">Big Integer value.</param>
   ''' <param name="lngQuoteSectionID">Big Integer value.</param>
   ''' <param name="lngqLeadLeadTimeID">Big Integer value.</param>
   ''' <param name="strNotes">Varchar value.</param>
   Friend Shared Sub Update(lngQuoteItemID As Long,
                     strQuoteItemDescription As String,
                     decQuoteItemPrice As Decimal,
                     intQuoteItemQty As Integer,
                     lngItemID As Long,
                     lngQuoteID As Long,
                     lngQuoteSectionID As Long?,
                     lngqLeadLeadTimeID As Long?,
                     strNotes As String)
      Try

         ' Update the record.
         Const strSQL As String = "UPDATE [qQuoteItem] SET [QuoteItemDescription] = @QuoteItemDescription, [QuoteItemPrice] = @QuoteItemPrice, " &
                                           "[QuoteItemQty] = @QuoteItemQty, [ItemID] = @ItemID, [QuoteID] = @QuoteID, [QuoteSectionID] = @QuoteSectionID, [qLeadLeadTimeID] = @qLeadLeadTimeID, " &
                                           "[Notes] = @Notes WHERE [QuoteItemID] = @QuoteItemID"
         ' This overload opens its own connection from g_strConnectionString, so the update
         ' commits on its own and cannot take part in a caller's transaction. The Using block
         ' closes the connection even when the command throws.
         Using scConnection As New SqlConnection(g_strConnectionString)
            scConnection.Open()
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
               cmdToExecute.CommandTimeout = 30
               cmdToExecute.Parameters.Add("@QuoteItemID", SqlDbType.BigInt).Value = lngQuoteItemID
               cmdToExecute.Parameters.Add("@QuoteItemDescription", SqlDbType.VarChar).Value = strQuoteItemDescription
               cmdToExecute.Parameters.Add("@QuoteItemPrice", SqlDbType.Money).Value = decQuoteItemPrice
               cmdToExecute.Parameters.Add("@QuoteItemQty", SqlDbType.Int).Value = intQuoteItemQty
               cmdToExecute.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = lngItemID
               cmdToExecute.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
               If lngQuoteSectionID Is Nothing Then
                  cmdToExecute.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = DBNull.Value
               Else
                  cmdToExecute.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = lngQuoteSectionID
               End If
               If lngqLeadLeadTimeID Is Nothing Then
                  cmdToExecute.Parameters.Add("@qLeadLeadTimeID", SqlDbType.BigInt).Value = DBNull.Value
               Else
                  cmdToExecute.Parameters.Add("@qLeadLeadTimeID", SqlDbType.BigInt).Value = lngqLeadLeadTimeID
               End If
               If strNotes Is Nothing Then
                  cmdToExecute.Parameters.Add("@Notes", SqlDbType.VarChar).Value = DBNull.Value
               Else
                  cmdToExecute.Parameters.Add("@Notes", SqlDbType.VarChar).Value = strNotes
               End If
               cmdToExecute.ExecuteNonQuery()
            End Using
            scConnection.Close()
         End Using

      Catch ex As Threading.ThreadAbortException

         ' Do not process a "ThreadAbortException".
         Throw

      Catch ex As Exception

         ' Process all other exceptions.
         Throw New ApplicationException("clsDbqQuoteItem.Update: Error updating record in table ""qQuoteItem"": " & ex.Message, ex)

      End Try
   End Sub

   ''' <summary>
   ''' Updates a record in table "qQuoteItem".
   ''' </summary>
   ''' <param name="drRow">The DataRow containing the values to be used when updating the database table.</param>
   Friend Shared Sub Update(drRow As clsDrqQuoteItem)
      Try

         ' Update the record.
         Const strSQL As String = "UPDATE [qQuoteItem] SET [QuoteItemDescription] = @QuoteItemDescription, [QuoteItemPrice] = @QuoteItemPrice, " &
                                          "[QuoteItemQty] = @QuoteItemQty, [ItemID] = @ItemID, [QuoteID] = @QuoteID, [QuoteSectionID] = @QuoteSectionID, [qLeadLeadTimeID] = @qLeadLeadTimeID, [Notes] = @Notes " &
                                          "WHERE [QuoteItemID] = @QuoteItemID"
         ' This overload also uses its own connection, so the update commits independently of any
         ' transaction the caller holds.
         Using scConnection As New SqlConnection(g_strConnectionString)
            scConnection.Open()
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
               cmdToExecute.CommandTimeout = 30
               cmdToExecute.Parameters.Add("@QuoteItemID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteItemID)
               cmdToExecute.Parameters.Add("@QuoteItemDescription", SqlDbType.VarChar).Value = drRow(FieldNameQuoteItemDescription)
               cmdToExecute.Parameters.Add("@QuoteItemPrice", SqlDbType.Money).Value = drRow(FieldNameQuoteItemPrice)
               cmdToExecute.Parameters.Add("@QuoteItemQty", SqlDbType.Int).Value = drRow(FieldNameQuoteItemQty)
               cmdToExecute.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = drRow(FieldNameItemID)
               cmdToExecute.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
               cmdToExecute.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteSectionID)
               cmdToExecute.Parameters.Add("@qLeadLeadTimeID", SqlDbType.BigInt).Value = drRow(FieldNameqLeadLeadTimeID)
               cmdToExecute.Parameters.Add("@Notes", SqlDbType.VarChar).Value = drRow(FieldNameNotes)
               cmdToExecute.ExecuteNonQuery()
            End Using
            scConnection.Close()
         End Using

      Catch ex As Threading.ThreadAbortException

         ' Do not process a "ThreadAbortException".
         Throw

      Catch ex As Exception

         ' Process all other exceptions.
         Throw New ApplicationException("clsDbqQuoteItem.Update: Error updating record in table ""qQuoteItem"": " & ex.Message, ex)

      End Try
   End Sub

   ''' <summary>
   ''' Updates a record in table "qQuoteItem" based on the values provided.
   ''' </summary>
   ''' <param name="lngQuoteItemID">The primary key used to identify the record that needs to be updated.</param>
   ''' <param name="aspParams">An array of SqlParameter values that contain the value to be used when updating the table. The values to be updated are identified by the SqlParameter.ParameterName property, so that property is required when passing values to this method.</param>
   ''' <remarks>Note: Any SqlParameter that needs to be tested for NULL should use a Nullable variable, and NOT the System.DBNull value type. To use a NULL value then pass a "Nothing" (VB.NET) or "Null" (Visual C#) value for that parameter.</remarks>
   Friend Shared Sub Update(lngQuoteItemID As Long, ParamArray aspParams() As SqlParameter)
      Dim strSQL As String
      Dim lstSetClauses As New List(Of String)
      Try

         ' Build SET clause based on provided parameter values.
         For Each spParam As SqlParameter In aspParams
            ' The leading '@' is required because it is stripped to form the column name and kept
            ' as the placeholder in the SET clause.
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' Only letters, digits, '_', '#' and '$' may follow the '@'. The name is pasted into
            ' the SQL text as a bracketed column name, so this check keeps characters such as ']'
            ' or spaces from ending the brackets early. A bare "@" passes, because All is True on
            ' an empty string, and yields "[] = @", which SQL Server rejects at execution.
            If Not spParam.ParameterName.Substring(1).All(Function(ch) Char.IsLetterOrDigit(ch) OrElse ch = "_"c OrElse ch = "#"c OrElse ch = "$"c) Then
               Throw New ApplicationException("Parameter name contains invalid characters. Parameter: " & spParam.ParameterName)
            End If

            ' Add this parameter to the list of SET statement parameters.
            lstSetClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
         Next

         ' Update the record.
         strSQL = "UPDATE [qQuoteItem] SET " & String.Join(", ", lstSetClauses.ToArray) & " WHERE [QuoteItemID] = @QuoteItemID"
         ' The update commits on its own connection, outside any caller transaction, and the
         ' connection is closed when the Using block ends.
         Using scConnection As New SqlConnection(g_strConnectionString)
            scConnection.Open()
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
               cmdToExecute.CommandTimeout = 30
               cmdToExecute.Parameters.Add("@QuoteItemID", SqlDbType.BigInt).Value = lngQuoteItemID
               ' A SqlParameter can belong to only one parameter collection, and one already held
               ' by another command's collection is rejected with an ArgumentException. Callers
               ' should build new parameters for each call.
               cmdToExecute.Parameters.AddRange(aspParams)
               ' A key that matches no row is not an error: the affected-row count is discarded
               ' and the call completes silently.
               cmdToExecute.ExecuteNonQuery()
            End Using
            scConnection.Close()
         End Using

      Catch ex As Threading.ThreadAbortException

         ' Do not process a "ThreadAbortException".
         Throw

      Catch ex As Exception

         ' Process all other exceptions.
         Throw New ApplicationException("clsDbqQuoteItem.Update: Error updating record in table ""qQuoteItem"": " & ex.Message, ex)

      End Try
   End Sub

   ''' <summary>
   ''' Update a record in table "qQuoteItem".
   ''' </summary>
   ''' <param name="scConnection">An open connection to a SQL database.</param>
   ''' <param name="lngQuoteItemID">Primary key.</param>
   ''' <param name="strQuoteItemDescription">Varchar value.</param>
   ''' <param name="decQuoteItemPrice">Money value.</param>
   ''' <param name="intQuoteItemQty">Integer value.</param>
   ''' <param name="lngItemID">Big Integer value.</param>
   ''' <param name="lngQuoteID">Big Integer value.</param>
   ''' <param name="lngQuoteSectionID">Big Integer value.</param>
   ''' <param name="lngqLeadLeadTimeID">Big Integer value.</param>
   ''' <param name="strNotes">Varchar value.</param>
   Friend Shared Sub Update(scConnection As SqlConnection,
                     lngQuoteItemID As Long,
                     strQuoteItemDescription As String,
                     decQuoteItemPrice As Decimal,
                     intQuoteItemQty As Integer,
                     lngItemID As Long,
                     lngQuoteID As Long,
                     lngQuoteSectionID As Long?,
                     lngqLeadLeadTimeID As Long?,
                     strNotes As String)
      Try

         ' Update the record.
         Const strSQL As String = "UPDATE [qQuoteItem] SET [QuoteItemDescription] = @QuoteItemDescription, [QuoteItemPrice] = @QuoteItemPrice, " &
                                           "[QuoteItemQty] = @QuoteItemQty, [ItemID] = @ItemID, [QuoteID] = @QuoteID, [QuoteSectionID] = @QuoteSectionID, [qLeadLeadTimeID] = @qLeadLeadTimeID, " &
                                           "[Notes] = @Notes WHERE [QuoteItemID] = @QuoteItemID"
         ' No transaction is passed to this command. If scConnection has an open local
         ' transaction, SqlClient refuses to execute the command, so this overload suits only a
         ' connection with no pending transaction. A key that matches no row updates nothing and
         ' raises no error.
         Using cmdToExecute As New SqlCommand(strSQL, scConnection)
            cmdToExecute.CommandTimeout = 30
            cmdToExecute.Parameters.Add("@QuoteItemID", SqlDbType.BigInt).Value = lngQuoteItemID
            cmdToExecute.Parameters.Add("@QuoteItemDescription", SqlDbType.VarChar).Value = strQuoteItemDescription
            cmdToExecute.Parameters.Add("@QuoteItemPrice", SqlDbType.Money).Value = decQuoteItemPrice
            cmdToExecute.Parameters.Add("@QuoteItemQty", SqlDbType.Int).Value = intQuoteItemQty
            cmdToExecute.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = lngItemID
            cmdToExecute.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
            If lngQuoteSectionID Is Nothing Then
               cmdToExecute.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = lngQuoteSectionID
            End If
            If lngqLeadLeadTimeID Is Nothing Then
               cmdToExecute.Parameters.Add("@qLeadLeadTimeID", SqlDbType.BigInt).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@qLeadLeadTimeID", SqlDbType.BigInt).Value = lngqLeadLeadTimeID
            End If
            If strNotes Is Nothing Then
               cmdToExecute.Parameters.Add("@Notes", SqlDbType.VarChar).Value = DBNull.Value
            Else
               cmdToExecute.Parameters.Add("@Notes", SqlDbType.VarChar).Value = strNotes
            End If
            cmdToExecute.ExecuteNonQuery()
         End Using

      Catch ex As Threading.ThreadAbortException

         ' Do not process a "ThreadAbortException".
         Throw

      Catch ex As Exception

         ' Process all other exceptions.
         Throw New ApplicationException("clsDbqQuoteItem.Update: Error updating record in table ""qQuoteItem"": " & ex.Message, ex)

      End Try
   End Sub

   ''' <summary>
   ''' Updates a record in table "qQuoteItem".
   ''' </summary>
   ''' <param name="scConnection">An open connection to a SQL database.</param>
   ''' <param name="drRow">The DataRow containing the values to be used when updating the database table.</param>
   Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsDrqQuoteItem)
      Try

         ' Update the record.
         Const strSQL As String = "UPDATE [qQuoteItem] SET [QuoteItemDescription] = @QuoteItemDescription, [QuoteItemPrice] = @QuoteItemPrice, " &
                                          "[QuoteItemQty] = @QuoteItemQty, [ItemID] = @ItemID, [QuoteID] = @QuoteID, [QuoteSectionID] = @QuoteSectionID, [qLeadLeadTimeID] = @qLeadLeadTimeID, [Notes] = @Notes " &
                                          "WHERE [QuoteItemID] = @QuoteItemID"
         ' As above, this runs without a transaction, so scConnection must not have one pending.
         Using cmdToExecute As New SqlCommand(strSQL, scConnection)
            cmdToExecute.CommandTimeout = 30
            cmdToExecute.Parameters.Add("@QuoteItemID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteItemID)
            cmdToExecute.Parameters.Add("@QuoteItemDescription", SqlDbType.VarChar).Value = drRow(FieldNameQuoteItemDescription)
            cmdToExecute.Parameters.Add("@QuoteItemPrice", SqlDbType.Money).Value = drRow(FieldNameQuoteItemPrice)
            cmdToExecute.Parameters.Add("@QuoteItemQty", SqlDbType.Int).Value = drRow(FieldNameQuoteItemQty)
            cmdToExecute.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = drRow(FieldNameItemID)
            cmdToExecute.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
            cmdToExecute.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteSectionID)
            cmdToExecute.Parameters.Add("@qLeadLeadTimeID", SqlDbType.BigInt).Value = drRow(FieldNameqLeadLeadTimeID)
            cmdToExecute.Parameters.Add("@Notes", SqlDbType.VarChar).Value = drRow(FieldNameNotes)
            cmdToExecute.ExecuteNonQuery()
         End Using

      Catch ex As Threading.ThreadAbortException

         ' Do not process a "ThreadAbortException".
         Throw

      Catch ex As Exception

         ' Process all other exceptions.
         Throw New ApplicationException("clsDbqQuoteItem.Update: Error updating record in table ""qQuoteItem"": " & ex.Message, ex)

      End Try
   End Sub

   ''' <summary>
   ''' Updates a record in table "qQuoteItem" based on the values provided.
   ''' </summary>
   ''' <param name="scConnection">An open connection to a SQL database.</param>
   ''' <param name="lngQuoteItemID">The primary key used to identify the record that needs to be updated.</param>
   ''' <param name="aspParams">An array of SqlParameter values that contain the value to be used when updating the table. The values to be updated are identified by the SqlParameter.ParameterName property, so that property is required when passing values to this method.</param>
   ''' <remarks>Note: Any SqlParameter that needs to be tested for NULL should use a Nullable variable, and NOT the System.DBNull value type. To use a NULL value then pass a "Nothing" (VB.NET) or "Null" (Visual C#) value for that parameter.</remarks>
   Friend Shared Sub Update(scConnection As SqlConnection, lngQuoteItemID As Long, ParamArray aspParams() As SqlParameter)
      Dim strSQL As String
      Dim lstSetClauses As New List(Of String)
      Try

         ' Build SET clause based on provided parameter values.
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' This is the same name check as the own-connection overload: after the '@', only
            ' characters that cannot end the bracketed column name are allowed.
            If Not spParam.ParameterName.Substring(1).All(Function(ch) Char.IsLetterOrDigit(ch) OrElse ch = "_"c OrElse ch = "#"c OrElse ch = "$"c) Then
               Throw New ApplicationException("Parameter name contains invalid characters. Parameter: " & spParam.ParameterName)
            End If

            ' Add this parameter to the list of SET statement parameters.
            lstSetClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
         Next

         ' Update the record.
         strSQL = "UPDATE [qQuoteItem] SET " & String.Join(", ", lstSetClauses.ToArray) & " WHERE [QuoteItemID] = @QuoteItemID"
         ' This runs without a transaction, like the other overloads that take only a connection,
         ' so scConnection must not have one pending.
         Using cmdToExecute As New SqlCommand(strSQL, scConnection)
            cmdToExecute.CommandTimeout = 30
            cmdToExecute.Parameters.Add("@QuoteItemID", SqlDbType.BigInt).Value = lngQuoteItemID
            cmdToExecute.Parameters.AddRange(aspParams)
            cmdToExecute.ExecuteNonQuery()
         End Using

      Catch ex As Threading.ThreadAbortException

         ' Do not process a "ThreadAbortException".
         Throw

      Catch ex As Exception

         ' Process all other exceptions.
         Throw New ApplicationException("clsDbqQuoteItem.Update: Error updating record in table ""qQuoteItem"": " & ex.Message, ex)

      End Try
   End Sub

#End Region

End Class
