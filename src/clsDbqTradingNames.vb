' Inserts and updates rows of the SQL Server table qTradingNames using parameterised commands, in
' three families of overloads. The first family opens its own connection from
' mdlDeclarations.g_strConnectionString. The second runs on an open connection the caller owns,
' and the third also enlists the caller's transaction. Auto-key inserts let the table assign
' TradingNameID and read it back with SELECT @@Identity on the same connection, while the other
' inserts send the ID explicitly. Row overloads index a clsDrqTradingNames row through the
' FieldName constants, and every method passes ThreadAbortException through untouched and wraps
' any other failure in an ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqTradingNames

    ''' <summary>
    ''' Each FieldName constant is both the column name written into the SQL text and the key the
    ''' row overloads use to read or write the row, so renaming one means changing both in step.
    ''' </summary>
    Public Const FieldNameTradingNameID As String = "TradingNameID"
    Public Const FieldTypeTradingNameID As SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' VarChar columns are sent without an explicit size, so ADO.NET sizes each parameter from the
    ''' string value it is given.
    ''' </summary>
    Public Const FieldNameTradingNameDescription As String = "TradingNameDescription"
    Public Const FieldTypeTradingNameDescription As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' CompanyID is sent as BigInt, like the key, and comes from a Long argument or the row's
    ''' CompanyID item.
    ''' </summary>
    Public Const FieldNameCompanyID As String = "CompanyID"
    Public Const FieldTypeCompanyID As SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' TradingNameCode is sent as VarChar, like the description.
    ''' </summary>
    Public Const FieldNameTradingNameCode As String = "TradingNameCode"
    Public Const FieldTypeTradingNameCode As SqlDbType = SqlDbType.VarChar

#Region "Inserts"

    ''' <summary>
    ''' Opens its own connection, inserts without a key so the table assigns TradingNameID, and
    ''' returns that new ID; for example, if the table issues 42, the function returns 42L.
    ''' </summary>
    Friend Shared Function Insert(ByVal strTradingNameDescription As String, ByVal lngCompanyID As Long, ByVal strTradingNameCode As String) As Long

        Try

            ' TradingNameID is left out of the column list, so the identity column supplies it. A
            ' Nothing string argument leaves its parameter without a value, which SQL Server
            ' reports as a parameter that was not supplied.
            Dim strSQL As String = _
                "INSERT INTO [qTradingNames] " & _
                "([TradingNameDescription], [CompanyID], [TradingNameCode]) " & _
                "VALUES (@TradingNameDescription, @CompanyID, @TradingNameCode)"

            ' The Using block disposes the connection on every path, so it is closed even when the
            ' insert or the identity read throws.
            Using objConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                objConnection.Open()

                Using objCommand As New SqlCommand(strSQL, objConnection)
                    ' Thirty seconds per command; a statement that runs longer raises a timeout
                    ' SqlException, which the catch below wraps.
                    objCommand.CommandTimeout = 30
                    ' Values travel as parameters rather than being concatenated into the SQL, so
                    ' quotes in the description or code need no escaping.
                    objCommand.Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = strTradingNameDescription
                    objCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                    objCommand.Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = strTradingNameCode
                    objCommand.ExecuteNonQuery()
                End Using

                ' @@Identity is session-wide, so it must run on the same open connection, right
                ' after the insert, to see the ID that insert generated.
                Using objCommand As New SqlCommand("SELECT @@Identity", objConnection)
                    objCommand.CommandTimeout = 30
                    ' ExecuteScalar returns the identity as a numeric object, and CLng narrows it
                    ' to Long; a DBNull result makes CLng throw, which is then wrapped as an
                    ' insert error.
                    Insert = CLng(objCommand.ExecuteScalar())
                End Using

                ' The explicit Close comes before End Using disposes the connection.
                objConnection.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException

            ' A thread abort is rethrown as it is, so callers see the abort itself rather than an
            ' ApplicationException; the runtime would re-raise it at the end of the catch anyway.
            Throw

        Catch objException As Exception

            ' Any other failure, whether opening, SQL, timeout or conversion, becomes an
            ' ApplicationException naming method and table, with the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDbqTradingNames.Insert: Error inserting record to table ""qTradingNames"": " & objException.Message, objException)

        End Try

    End Function

    ''' <summary>
    ''' Opens its own connection and inserts a row with a caller-chosen TradingNameID; the ID must
    ''' not already exist, or the insert fails and is wrapped.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngTradingNameID As Long, ByVal strTradingNameDescription As String, ByVal lngCompanyID As Long, ByVal strTradingNameCode As String)

        Try

            ' One batch turns IDENTITY_INSERT on, inserts the explicit key and turns it off again,
            ' because SQL Server rejects explicit values for an identity column unless that
            ' setting is on for the session.
            Dim strSQL As String = _
                "SET IDENTITY_INSERT [qTradingNames] ON; INSERT INTO [qTradingNames] " & _
                "([TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode]) " & _
                "VALUES (@TradingNameID, @TradingNameDescription, @CompanyID, @TradingNameCode); SET IDENTITY_INSERT [qTradingNames] OFF"

            Using objConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                objConnection.Open()

                Using objCommand As New SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    objCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
                    objCommand.Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = strTradingNameDescription
                    objCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                    objCommand.Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = strTradingNameCode
                    objCommand.ExecuteNonQuery()
                End Using

                objConnection.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException("clsDbqTradingNames.Insert: Error inserting record to table ""qTradingNames"": " & objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the description, company and code read from drRow, then writes the table-assigned
    ''' key back into the row's TradingNameID item, so the caller's row holds the new ID afterwards.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbqTradingNames.clsDrqTradingNames)

        Try

            Dim strSQL As String = _
                "INSERT INTO [qTradingNames] " & _
                "([TradingNameDescription], [CompanyID], [TradingNameCode]) " & _
                "VALUES (@TradingNameDescription, @CompanyID, @TradingNameCode)"

            Using objConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                objConnection.Open()

                Using objCommand As New SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    ' drRow.Item returns DBNull.Value for a null column, and that value is sent as
                    ' SQL NULL, so the row overloads can store NULLs where the string overloads
                    ' cannot.
                    objCommand.Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameDescription)
                    objCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow.Item(clsDbqTradingNames.FieldNameCompanyID)
                    objCommand.Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameCode)
                    objCommand.ExecuteNonQuery()
                End Using

                ' The identity read has to follow the insert on this same connection, for the
                ' reason given in the first Insert.
                Using objCommand As New SqlCommand("SELECT @@Identity", objConnection)
                    objCommand.CommandTimeout = 30
                    ' The raw scalar is stored in the row without CLng, so the row's TradingNameID
                    ' item receives the numeric value exactly as ExecuteScalar returns it.
                    drRow.Item(clsDbqTradingNames.FieldNameTradingNameID) = objCommand.ExecuteScalar()
                End Using

                objConnection.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException("clsDbqTradingNames.InsertAutoKeys: Error inserting record to table ""qTradingNames"": " & objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Opens its own connection and inserts the row including the TradingNameID it already holds;
    ''' nothing is read back, and the row is not changed.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbqTradingNames.clsDrqTradingNames)

        Try

            ' This is the same IDENTITY_INSERT on, insert, off batch as the explicit-key Insert,
            ' so the key value comes from the row rather than the table.
            Dim strSQL As String = _
                "SET IDENTITY_INSERT [qTradingNames] ON; INSERT INTO [qTradingNames] " & _
                "([TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode]) " & _
                "VALUES (@TradingNameID, @TradingNameDescription, @CompanyID, @TradingNameCode); SET IDENTITY_INSERT [qTradingNames] OFF"

            Using objConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                objConnection.Open()

                Using objCommand As New SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    ' The key comes from the row, so the row's TradingNameID must already be set
                    ' and unused in the table.
                    objCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameID)
                    objCommand.Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameDescription)
                    objCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow.Item(clsDbqTradingNames.FieldNameCompanyID)
                    objCommand.Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameCode)
                    objCommand.ExecuteNonQuery()
                End Using

                objConnection.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException("clsDbqTradingNames.Insert: Error inserting record to table ""qTradingNames"": " & objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' This overload does the same as the first Insert but on scConnection, which the caller must
    ''' have opened and still owns; the method neither opens nor closes it.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strTradingNameDescription As String, ByVal lngCompanyID As Long, ByVal strTradingNameCode As String) As Long

        Try

            Dim strSQL As String = _
                "INSERT INTO [qTradingNames] " & _
                "([TradingNameDescription], [CompanyID], [TradingNameCode]) " & _
                "VALUES (@TradingNameDescription, @CompanyID, @TradingNameCode)"

            ' The command is disposed here, but the connection stays open for the caller's further
            ' work.
            Using objCommand As New SqlCommand(strSQL, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = strTradingNameDescription
                objCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                objCommand.Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = strTradingNameCode
                objCommand.ExecuteNonQuery()
            End Using

            ' The identity read reuses scConnection, which keeps it in the same session as the
            ' insert.
            Using objCommand As New SqlCommand("SELECT @@Identity", scConnection)
                objCommand.CommandTimeout = 30
                ' Return inside Using still disposes the command before control leaves the method.
                Return CLng(objCommand.ExecuteScalar())
            End Using

        Catch objException As System.Threading.ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException("clsDbqTradingNames.Insert: Error inserting record to table ""qTradingNames"": " & objException.Message, objException)

        End Try

    End Function

    ''' <summary>
    ''' Inserts an explicit TradingNameID on the caller's open connection. Unlike the own-connection
    ''' version, the SQL does not switch IDENTITY_INSERT, so the caller must have set it on for
    ''' qTradingNames in this session first.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngTradingNameID As Long, ByVal strTradingNameDescription As String, ByVal lngCompanyID As Long, ByVal strTradingNameCode As String)

        Try

            ' The SQL lists TradingNameID explicitly with no IDENTITY_INSERT statements around it.
            Dim strSQL As String = _
                "INSERT INTO [qTradingNames] " & _
                "([TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode]) " & _
                "VALUES (@TradingNameID, @TradingNameDescription, @CompanyID, @TradingNameCode)"

            Using objCommand As New SqlCommand(strSQL, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
                objCommand.Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = strTradingNameDescription
                objCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                objCommand.Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = strTradingNameCode
                objCommand.ExecuteNonQuery()
            End Using

        Catch objException As System.Threading.ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException("clsDbqTradingNames.Insert: Error inserting record to table ""qTradingNames"": " & objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Auto-key row insert on the caller's open connection; it sends the row's values and writes
    ''' the new identity back into drRow's TradingNameID.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbqTradingNames.clsDrqTradingNames)

        Try

            Dim strSQL As String = _
                "INSERT INTO [qTradingNames] " & _
                "([TradingNameDescription], [CompanyID], [TradingNameCode]) " & _
                "VALUES (@TradingNameDescription, @CompanyID, @TradingNameCode)"

            Using objCommand As New SqlCommand(strSQL, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameDescription)
                objCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow.Item(clsDbqTradingNames.FieldNameCompanyID)
                objCommand.Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameCode)
                objCommand.ExecuteNonQuery()
            End Using

            ' This read runs on the same caller connection, so @@Identity reflects the insert just
            ' made.
            Using objCommand As New SqlCommand("SELECT @@Identity", scConnection)
                objCommand.CommandTimeout = 30
                ' The numeric scalar is stored as returned, like the own-connection
                ' InsertAutoKeys.
                drRow.Item(clsDbqTradingNames.FieldNameTradingNameID) = objCommand.ExecuteScalar()
            End Using

        Catch objException As System.Threading.ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException("clsDbqTradingNames.InsertAutoKeys: Error inserting record to table ""qTradingNames"": " & objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Explicit-key row insert on the caller's open connection; as with the matching Insert,
    ''' IDENTITY_INSERT must already be on for qTradingNames in this session.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbqTradingNames.clsDrqTradingNames)

        Try

            ' No IDENTITY_INSERT statements are included in this SQL.
            Dim strSQL As String = _
                "INSERT INTO [qTradingNames] " & _
                "([TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode]) " & _
                "VALUES (@TradingNameID, @TradingNameDescription, @CompanyID, @TradingNameCode)"

            Using objCommand As New SqlCommand(strSQL, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameID)
                objCommand.Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameDescription)
                objCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow.Item(clsDbqTradingNames.FieldNameCompanyID)
                objCommand.Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameCode)
                objCommand.ExecuteNonQuery()
            End Using

        Catch objException As System.Threading.ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException("clsDbqTradingNames.Insert: Error inserting record to table ""qTradingNames"": " & objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' This overload does the same as the connection Insert inside the caller's transaction, so the
    ''' new row and its ID stay uncommitted until the caller commits, and vanish on rollback.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strTradingNameDescription As String, ByVal lngCompanyID As Long, ByVal strTradingNameCode As String) As Long

        Try

            Dim strSQL As String = _
                "INSERT INTO [qTradingNames] " & _
                "([TradingNameDescription], [CompanyID], [TradingNameCode]) " & _
                "VALUES (@TradingNameDescription, @CompanyID, @TradingNameCode)"

            ' The transaction is passed to the command because SqlClient refuses to run a command
            ' on a connection with a pending local transaction unless the command is enlisted in
            ' it.
            Using objCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = strTradingNameDescription
                objCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                objCommand.Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = strTradingNameCode
                objCommand.ExecuteNonQuery()
            End Using

            ' The identity read is enlisted too, for the same reason; without stTransaction it
            ' would throw InvalidOperationException instead of returning the ID.
            Using objCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                objCommand.CommandTimeout = 30
                Return CLng(objCommand.ExecuteScalar())
            End Using

        Catch objException As System.Threading.ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException("clsDbqTradingNames.Insert: Error inserting record to table ""qTradingNames"": " & objException.Message, objException)

        End Try

    End Function

    ''' <summary>
    ''' Explicit-key insert on the caller's connection and transaction; the caller must have
    ''' IDENTITY_INSERT on for qTradingNames, and the row is committed or rolled back with the
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngTradingNameID As Long, ByVal strTradingNameDescription As String, ByVal lngCompanyID As Long, ByVal strTradingNameCode As String)

        Try

            Dim strSQL As String = _
                "INSERT INTO [qTradingNames] " & _
                "([TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode]) " & _
                "VALUES (@TradingNameID, @TradingNameDescription, @CompanyID, @TradingNameCode)"

            Using objCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
                objCommand.Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = strTradingNameDescription
                objCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                objCommand.Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = strTradingNameCode
                objCommand.ExecuteNonQuery()
            End Using

        Catch objException As System.Threading.ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException("clsDbqTradingNames.Insert: Error inserting record to table ""qTradingNames"": " & objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Auto-key row insert within the caller's transaction; the ID written back into drRow refers
    ''' to a row that a later rollback would remove.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbqTradingNames.clsDrqTradingNames)

        Try

            Dim strSQL As String = _
                "INSERT INTO [qTradingNames] " & _
                "([TradingNameDescription], [CompanyID], [TradingNameCode]) " & _
                "VALUES (@TradingNameDescription, @CompanyID, @TradingNameCode)"

            Using objCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameDescription)
                objCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow.Item(clsDbqTradingNames.FieldNameCompanyID)
                objCommand.Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameCode)
                objCommand.ExecuteNonQuery()
            End Using

            ' This read runs in the same transaction and connection as the insert, so @@Identity
            ' returns that insert's key.
            Using objCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                objCommand.CommandTimeout = 30
                drRow.Item(clsDbqTradingNames.FieldNameTradingNameID) = objCommand.ExecuteScalar()
            End Using

        Catch objException As System.Threading.ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException("clsDbqTradingNames.InsertAutoKeys: Error inserting record to table ""qTradingNames"": " & objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Explicit-key row insert within the caller's transaction; the same IDENTITY_INSERT
    ''' precondition applies as for the other caller-connection manual inserts.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbqTradingNames.clsDrqTradingNames)

        Try

            Dim strSQL As String = _
                "INSERT INTO [qTradingNames] " & _
                "([TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode]) " & _
                "VALUES (@TradingNameID, @TradingNameDescription, @CompanyID, @TradingNameCode)"

            Using objCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameID)
                objCommand.Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameDescription)
                objCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow.Item(clsDbqTradingNames.FieldNameCompanyID)
                objCommand.Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameCode)
                objCommand.ExecuteNonQuery()
            End Using

        Catch objException As System.Threading.ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException("clsDbqTradingNames.Insert: Error inserting record to table ""qTradingNames"": " & objException.Message, objException)

        End Try

    End Sub

#End Region

#Region "Updates"

    ''' <summary>
    ''' Opens its own connection and overwrites all three non-key columns of the row matching
    ''' lngTradingNameID.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngTradingNameID As Long, ByVal strTradingNameDescription As String, ByVal lngCompanyID As Long, ByVal strTradingNameCode As String)

        Try

            Dim strSQL As String = _
                "UPDATE [qTradingNames] " & _
                "SET [TradingNameDescription] = @TradingNameDescription, [CompanyID] = @CompanyID, [TradingNameCode] = @TradingNameCode " & _
                "WHERE [TradingNameID] = @TradingNameID"

            ' The result of ExecuteNonQuery is discarded, so an ID that matches no row updates
            ' nothing and raises no error.
            Using objConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                objConnection.Open()

                Using objCommand As New SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    objCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
                    objCommand.Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = strTradingNameDescription
                    objCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                    objCommand.Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = strTradingNameCode
                    objCommand.ExecuteNonQuery()
                End Using

                objConnection.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException("clsDbqTradingNames.Update: Error updating record in table ""qTradingNames"": " & objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Updates by the row's TradingNameID, writing the row's description, company and code; DBNull
    ''' items set the columns to NULL.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDbqTradingNames.clsDrqTradingNames)

        Try

            Dim strSQL As String = _
                "UPDATE [qTradingNames] " & _
                "SET [TradingNameDescription] = @TradingNameDescription, [CompanyID] = @CompanyID, [TradingNameCode] = @TradingNameCode " & _
                "WHERE [TradingNameID] = @TradingNameID"

            Using objConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                objConnection.Open()

                Using objCommand As New SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    ' The row's key item selects which table row changes; it is never itself
                    ' updated.
                    objCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameID)
                    objCommand.Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameDescription)
                    objCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow.Item(clsDbqTradingNames.FieldNameCompanyID)
                    objCommand.Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = drRow.Item(clsDbqTradingNames.FieldNameTradingNameCode)
                    objCommand.ExecuteNonQuery()
                End Using

                objConnection.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException("clsDbqTradingNames.Update: Error updating record in table ""qTradingNames"": " & objException.Message, objException)

        End Try

    End Sub

    Friend Shared Sub Update(ByVal lngTradingNameID As Long, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        ' Each entry collects one "[Column] = @Column" assignment, built in the order the
        ' parameters were passed.
        Dim alsFields As New List(Of String)

        Try

            ' With no parameters the loop adds nothing and the SQL becomes "SET  WHERE", which SQL
            ' Server rejects; the rejection is wrapped as an update error.
            For Each spParam As SqlParameter In aspParams
                ' This check runs inside Try, so a bad name surfaces as the wrapped
                ' ApplicationException with this message as InnerException.
                If (spParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TrimStart removes every leading "@", so "@@CompanyID" would map to [CompanyID]
                ' while the value is still bound to @@CompanyID.
                alsFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Column names go into the SQL text from the parameter names, while the values travel
            ' only as parameters.
            strSQL = _
                "UPDATE [qTradingNames] " & _
                "SET " & String.Join(", ", alsFields.ToArray) & " " & _
                "WHERE [TradingNameID] = @TradingNameID"

            Using objConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                objConnection.Open()

                Using objCommand As New SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    ' @TradingNameID is added separately, so aspParams must not contain a
                    ' parameter of that name; otherwise the command carries the name twice.
                    objCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
                    ' The caller's own SqlParameter objects are added as they are, so their types,
                    ' sizes and values are used unchanged.
                    objCommand.Parameters.AddRange(aspParams)
                    objCommand.ExecuteNonQuery()
                End Using

                objConnection.Close()
            End Using

        Catch objException As System.Threading.ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException("clsDbqTradingNames.Update: Error updating record in table ""qTradingNames"": " & objException.Message, objException)

        End Try

    End Sub

    ''' <summary>
    ''' Full update of the three non-key columns on the caller's open connection; there is no
    ''' transaction overload of this update.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngTradingNameID As Long, ByVal strTradingNameDescription As String, ByVal lngCompanyID As Long, ByVal strTradingNameCode As String)

        Try

            Dim strSQL As String = _
                "UPDATE [qTradingNames] " & _
                "SET [TradingNameDescription] = @TradingNameDescription, [CompanyID] = @CompanyID, [TradingNameCode] = @TradingNameCode " & _
                "WHERE [TradingNameID] = @TradingNameID"

            Using objCommand As New SqlCommand(strSQL, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = lngTradingNameID
                objCommand.Parameters.Add("@TradingNameDescription", SqlDbType.VarChar).Value = strTradingNameDescription
                objCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                objCommand.Parameters.Add("@TradingNameCode", SqlDbType.VarChar).Value = strTradingNameCode
                ' As in the other updates, a missing ID changes zero rows without raising an
                ' error.
                objCommand.ExecuteNonQuery()
            End Using

        Catch objException As System.Threading.ThreadAbortException

            Throw

        Catch objException As Exception

            Throw New ApplicationException("clsDbqTradingNames.Update: Error updating record in table ""qTradingNames"": " & objException.Message, objException)

        End Try

    End Sub

#End Region

End Class
