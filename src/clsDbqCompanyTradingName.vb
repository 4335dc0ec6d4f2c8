' Writes rows of the qCompanyTradingName table, each linking a CompanyID to a TradingNameID under
' a BigInt key CompanyTradingNameID, using shared methods that build parameterized INSERT and
' UPDATE statements. Operations come in three forms: one opens and disposes its own connection
' from g_strConnectionString, one runs on an open connection the caller owns, and one runs on that
' connection inside the caller's SqlTransaction. Inserts either let the server generate the key
' and read it back with SELECT @@Identity on the same connection, or send an explicit key. The
' row-based variants read and write clsDrqCompanyTradingName columns through the FieldName
' constants.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqCompanyTradingName

    ''' <summary>
    ''' Key column name, used as the indexer key when reading or writing the key in a
    ''' clsDrqCompanyTradingName row; the matching FieldType constant records BigInt, the type every
    ''' parameter in this class is declared with.
    ''' </summary>
    Public Const FieldNameCompanyTradingNameID As String = "CompanyTradingNameID"
    Public Const FieldTypeCompanyTradingNameID As SqlDbType = SqlDbType.BigInt
    ''' <summary>
    ''' Column name for the company side of the link, used to index row objects in the row-based
    ''' methods.
    ''' </summary>
    Public Const FieldNameCompanyID As String = "CompanyID"
    Public Const FieldTypeCompanyID As SqlDbType = SqlDbType.BigInt
    ''' <summary>
    ''' Column name for the trading-name side of the link, used to index row objects in the
    ''' row-based methods.
    ''' </summary>
    Public Const FieldNameTradingNameID As String = "TradingNameID"
    Public Const FieldTypeTradingNameID As SqlDbType = SqlDbType.BigInt

#Region "Insert Methods"

    ''' <summary>
    ''' Insert row
    ''' </summary>
    ''' <param name="lngCompanyID">Value for CompanyID</param>
    ''' <param name="lngTradingNameID">Value for TradingNameID</param>
    ''' <returns>ID of new row</returns>
    ''' <remarks></remarks>
    Friend Shared Function Insert(ByVal lngCompanyID As Long, ByVal lngTradingNameID As Long) As Long
        ' Holds the generated key; it is declared outside the Using blocks so it can still be
        ' returned after the connection has been disposed.
        Dim lngNewID As Long
        Dim strSQL As String

        Try
            ' The key column is left out of the column list, so the server generates
            ' CompanyTradingNameID.
            strSQL = "INSERT INTO [qCompanyTradingName] ([CompanyID], [TradingNameID])" & _
             " VALUES (@CompanyID, @TradingNameID)"

            ' This call owns the connection: it is opened here and disposed at End Using even when
            ' an exception escapes, so a failure leaves no connection open.
            Using cnDB As New SqlConnection(g_strConnectionString)
                cnDB.Open()
                Using cmdQuery As New SqlCommand(strSQL, cnDB)
                    ' Each command in this class sets a 30-second timeout; a statement that runs
                    ' longer raises a SqlException, which the outer Catch wraps.
                    cmdQuery.CommandTimeout = 30
                    ' The Long values are sent as typed BigInt parameters, so no value is ever
                    ' concatenated into the SQL text.
                    cmdQuery.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = _
                     lngCompanyID
                    cmdQuery.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = _
                     lngTradingNameID
                    cmdQuery.ExecuteNonQuery()
                End Using
                ' @@Identity is per session, so it must run on the same open connection as the
                ' insert; on a fresh connection it would not see the value just generated.
                Using cmdID As New SqlCommand("SELECT @@Identity", cnDB)
                    cmdID.CommandTimeout = 30
                    ' The server returns the identity as a decimal, and CLng turns it into the
                    ' Long result; for example, a new key of 1042 arrives as 1042D and is returned
                    ' as 1042.
                    lngNewID = CLng(cmdID.ExecuteScalar())
                End Using
                cnDB.Close()
            End Using

            Return lngNewID

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort keeps its own type instead of being wrapped by
            ' the handler below.
            Throw
        Catch ex As Exception
            ' Every other failure, including a failed Open, a timeout or a constraint error, is
            ' wrapped with the method name and table name, and the original exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsDbqCompanyTradingName.Insert: " & _
             "Error inserting record to table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Function 'Insert

    ''' <summary>
    ''' Insert row
    ''' </summary>
    ''' <param name="lngCompanyTradingNameID">Value for CompanyTradingNameID</param>
    ''' <param name="lngCompanyID">Value for CompanyID</param>
    ''' <param name="lngTradingNameID">Value for TradingNameID</param>
    ''' <remarks></remarks>
    Friend Shared Sub Insert(ByVal lngCompanyTradingNameID As Long, ByVal lngCompanyID As Long, ByVal lngTradingNameID As Long)
        Dim strSQL As String

        Try
            ' IDENTITY_INSERT is switched on for this batch only, so the server accepts the
            ' explicit CompanyTradingNameID. The trailing OFF puts the session back to
            ' server-generated keys for any later statements.
            strSQL = "SET IDENTITY_INSERT [qCompanyTradingName] ON; INSERT INTO [qCompanyTradingName] ([CompanyTradingNameID], [CompanyID]," & _
             " [TradingNameID])" & _
             " VALUES (@CompanyTradingNameID, @CompanyID, @TradingNameID); SET IDENTITY_INSERT [qCompanyTradingName] OFF"

            Using cnDB As New SqlConnection(g_strConnectionString)
                cnDB.Open()
                Using cmdQuery As New SqlCommand(strSQL, cnDB)
                    cmdQuery.CommandTimeout = 30
                    cmdQuery.Parameters.Add("@CompanyTradingNameID", SqlDbType.BigInt).Value = _
                     lngCompanyTradingNameID
                    cmdQuery.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = _
                     lngCompanyID
                    cmdQuery.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = _
                     lngTradingNameID
                    ' Nothing is read back, because the caller already chose the key.
                    cmdQuery.ExecuteNonQuery()
                End Using
                cnDB.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Insert: " & _
             "Error inserting record to table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub 'Insert

    ''' <summary>
    ''' Insert row using query generated keys
    ''' </summary>
    ''' <param name="drRow">DataRow containing values to insert</param>
    ''' <remarks>Sets autokeys in drRow</remarks>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrqCompanyTradingName)
        Dim strSQL As String

        Try
            ' The key is omitted just as in Insert, so the server assigns it and any key already
            ' held in drRow is ignored.
            strSQL = "INSERT INTO [qCompanyTradingName] ([CompanyID], [TradingNameID])" & _
             " VALUES (@CompanyID, @TradingNameID)"

            Using cnDB As New SqlConnection(g_strConnectionString)
                cnDB.Open()
                Using cmdQuery As New SqlCommand(strSQL, cnDB)
                    cmdQuery.CommandTimeout = 30
                    ' Values are read from the row by column name; a DBNull held in the row is
                    ' sent to the server as SQL NULL.
                    cmdQuery.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = _
                     drRow(clsDbqCompanyTradingName.FieldNameCompanyID)
                    cmdQuery.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = _
                     drRow(clsDbqCompanyTradingName.FieldNameTradingNameID)
                    cmdQuery.ExecuteNonQuery()
                End Using

                ' The read-back runs on the same connection as the insert, which is required for
                ' @@Identity to return this insert's key.
                Using cmdID As New SqlCommand("SELECT @@Identity", cnDB)
                    cmdID.CommandTimeout = 30
                    ' Writes the generated key back into the row, so that afterwards drRow carries
                    ' the same CompanyTradingNameID as the stored record. The scalar is assigned
                    ' as ExecuteScalar returns it, without the CLng conversion used in Insert.
                    drRow(clsDbqCompanyTradingName.FieldNameCompanyTradingNameID) = _
                     cmdID.ExecuteScalar()
                End Using

                cnDB.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.InsertAutoKeys: " & _
             "Error inserting record to table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub 'InsertAutoKeys

    ''' <summary>
    ''' Insert row using values present in DataRow
    ''' </summary>
    ''' <param name="drRow">DataRow containing values to insert</param>
    ''' <remarks>Autokeys not set in drRow</remarks>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrqCompanyTradingName)
        Dim strSQL As String

        Try
            ' IDENTITY_INSERT is wrapped around this single insert, as in the explicit-key Insert.
            ' The row must therefore already hold its CompanyTradingNameID, and drRow itself is
            ' not changed.
            strSQL = "SET IDENTITY_INSERT [qCompanyTradingName] ON; INSERT INTO [qCompanyTradingName] ([CompanyTradingNameID]," & _
             " [CompanyID], [TradingNameID])" & _
             " VALUES (@CompanyTradingNameID, @CompanyID, @TradingNameID); SET IDENTITY_INSERT [qCompanyTradingName] OFF"

            Using cnDB As New SqlConnection(g_strConnectionString)
                cnDB.Open()
                Using cmdQuery As New SqlCommand(strSQL, cnDB)
                    cmdQuery.CommandTimeout = 30
                    ' All three values, including the key, come from the row, so the key column
                    ' must be filled before the call.
                    cmdQuery.Parameters.Add("@CompanyTradingNameID", SqlDbType.BigInt).Value = _
                     drRow(clsDbqCompanyTradingName.FieldNameCompanyTradingNameID)
                    cmdQuery.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = _
                     drRow(clsDbqCompanyTradingName.FieldNameCompanyID)
                    cmdQuery.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = _
                     drRow(clsDbqCompanyTradingName.FieldNameTradingNameID)
                    cmdQuery.ExecuteNonQuery()
                End Using
                cnDB.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Insert: " & _
             "Error inserting record to table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub 'InsertManualKeys

    ''' <summary>
    ''' Insert row
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to use</param>
    ''' <param name="lngCompanyID">Value for CompanyID</param>
    ''' <param name="lngTradingNameID">Value for TradingNameID</param>
    ''' <returns>ID of new row</returns>
    ''' <remarks></remarks>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
     ByVal lngCompanyID As Long, ByVal lngTradingNameID As Long) As Long
        Dim lngNewID As Long
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [qCompanyTradingName] ([CompanyID], [TradingNameID])" & _
             " VALUES (@CompanyID, @TradingNameID)"

            ' Runs on the caller's connection, which must already be open. The method neither
            ' opens nor closes it, so the caller controls its lifetime. If that connection has a
            ' pending local transaction, SqlCommand refuses a command without it, and the
            ' transaction overloads must be used instead.
            Using cmdQuery As New SqlCommand(strSQL, scConnection)
                cmdQuery.CommandTimeout = 30
                cmdQuery.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = _
                 lngCompanyID
                cmdQuery.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = _
                 lngTradingNameID
                cmdQuery.ExecuteNonQuery()
            End Using
            ' This works only because the insert above ran on the same scConnection session.
            Using cmdID As New SqlCommand("SELECT @@Identity", scConnection)
                cmdID.CommandTimeout = 30
                ' The decimal identity becomes the returned Long, as in the self-connecting
                ' Insert.
                lngNewID = CLng(cmdID.ExecuteScalar())
            End Using

            Return lngNewID

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Insert: " & _
             "Error inserting record to table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Function 'Insert

    ''' <summary>
    ''' Insert row
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to use</param>
    ''' <param name="lngCompanyTradingNameID">Value for CompanyTradingNameID</param>
    ''' <param name="lngCompanyID">Value for CompanyID</param>
    ''' <param name="lngTradingNameID">Value for TradingNameID</param>
    ''' <remarks></remarks>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
     ByVal lngCompanyTradingNameID As Long, ByVal lngCompanyID As Long, _
     ByVal lngTradingNameID As Long)
        Dim strSQL As String

        Try
            ' This batch does not switch IDENTITY_INSERT. The explicit CompanyTradingNameID is
            ' accepted only if the caller has already turned IDENTITY_INSERT ON for this table on
            ' scConnection, unlike the self-connecting overload, which wraps its own insert in ON
            ' and OFF.
            strSQL = "INSERT INTO [qCompanyTradingName] ([CompanyTradingNameID], [CompanyID]," & _
             " [TradingNameID])" & _
             " VALUES (@CompanyTradingNameID, @CompanyID, @TradingNameID)"

            Using cmdQuery As New SqlCommand(strSQL, scConnection)
                cmdQuery.CommandTimeout = 30
                cmdQuery.Parameters.Add("@CompanyTradingNameID", SqlDbType.BigInt).Value = _
                 lngCompanyTradingNameID
                cmdQuery.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = _
                 lngCompanyID
                cmdQuery.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = _
                 lngTradingNameID
                ' The connection stays open for the caller afterwards, whether the insert
                ' succeeded or failed.
                cmdQuery.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Insert: " & _
             "Error inserting record to table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub 'Insert

    ''' <summary>
    ''' Insert row using query generated keys
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to use</param>
    ''' <param name="drRow">DataRow containing values to insert</param>
    ''' <remarks>Sets autokeys in drRow</remarks>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
     ByVal drRow As clsDrqCompanyTradingName)
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [qCompanyTradingName] ([CompanyID], [TradingNameID])" & _
             " VALUES (@CompanyID, @TradingNameID)"

            ' Values come from the row; the key column is left for the server to generate.
            Using cmdQuery As New SqlCommand(strSQL, scConnection)
                cmdQuery.CommandTimeout = 30
                cmdQuery.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = _
                 drRow(clsDbqCompanyTradingName.FieldNameCompanyID)
                cmdQuery.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = _
                 drRow(clsDbqCompanyTradingName.FieldNameTradingNameID)
                cmdQuery.ExecuteNonQuery()
            End Using

            ' This identity query shares scConnection with the insert, so it returns the key that
            ' insert generated.
            Using cmdID As New SqlCommand("SELECT @@Identity", scConnection)
                cmdID.CommandTimeout = 30
                ' The key is stored back into the row so callers can go on to use drRow, for
                ' example to pass it to Update.
                drRow(clsDbqCompanyTradingName.FieldNameCompanyTradingNameID) = _
                 cmdID.ExecuteScalar()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.InsertAutoKeys: " & _
             "Error inserting record to table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub 'InsertAutoKeys

    ''' <summary>
    ''' Insert row using values present in DataRow
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to use</param>
    ''' <param name="drRow">DataRow containing values to insert</param>
    ''' <remarks>Autokeys not set in drRow</remarks>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
     ByVal drRow As clsDrqCompanyTradingName)
        Dim strSQL As String

        Try
            ' As with the explicit-key Insert on a caller's connection, IDENTITY_INSERT is not set
            ' here, so the caller must have enabled it on scConnection for the row's key to be
            ' accepted.
            strSQL = "INSERT INTO [qCompanyTradingName] ([CompanyTradingNameID]," & _
             " [CompanyID], [TradingNameID])" & _
             " VALUES (@CompanyTradingNameID, @CompanyID, @TradingNameID)"

            Using cmdQuery As New SqlCommand(strSQL, scConnection)
                cmdQuery.CommandTimeout = 30
                ' The key is read from the row and must be set beforehand; the row is not
                ' modified.
                cmdQuery.Parameters.Add("@CompanyTradingNameID", SqlDbType.BigInt).Value = _
                 drRow(clsDbqCompanyTradingName.FieldNameCompanyTradingNameID)
                cmdQuery.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = _
                 drRow(clsDbqCompanyTradingName.FieldNameCompanyID)
                cmdQuery.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = _
                 drRow(clsDbqCompanyTradingName.FieldNameTradingNameID)
                cmdQuery.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Insert: " & _
             "Error inserting record to table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub 'InsertManualKeys

    ''' <summary>
    ''' Insert row
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to use</param>
    ''' <param name="stTransaction">SqlTransaction to use</param>
    ''' <param name="lngCompanyID">Value for CompanyID</param>
    ''' <param name="lngTradingNameID">Value for TradingNameID</param>
    ''' <returns>ID of new row</returns>
    ''' <remarks></remarks>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, ByVal lngCompanyID As Long, _
     ByVal lngTradingNameID As Long) As Long
        Dim lngNewID As Long
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [qCompanyTradingName] ([CompanyID], [TradingNameID])" & _
             " VALUES (@CompanyID, @TradingNameID)"

            ' The command is enlisted in stTransaction, which must belong to scConnection. The
            ' insert becomes permanent only when the caller commits, and a rollback undoes it.
            Using cmdQuery As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 30
                cmdQuery.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = _
                 lngCompanyID
                cmdQuery.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = _
                 lngTradingNameID
                cmdQuery.ExecuteNonQuery()
            End Using
            ' The identity query needs the same transaction too, because SqlCommand rejects a
            ' command without it while the connection has a pending transaction.
            Using cmdID As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdID.CommandTimeout = 30
                ' The returned key refers to a stored row only if the caller later commits; after
                ' a rollback it points to no row.
                lngNewID = CLng(cmdID.ExecuteScalar())
            End Using

            ' The transaction is left open, because commit and rollback belong to the caller.
            Return lngNewID

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Insert: " & _
             "Error inserting record to table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Function 'Insert

    ''' <summary>
    ''' Insert row
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to use</param>
    ''' <param name="stTransaction">SqlTransaction to use</param>
    ''' <param name="lngCompanyTradingNameID">Value for CompanyTradingNameID</param>
    ''' <param name="lngCompanyID">Value for CompanyID</param>
    ''' <param name="lngTradingNameID">Value for TradingNameID</param>
    ''' <remarks></remarks>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, ByVal lngCompanyTradingNameID As Long, _
     ByVal lngCompanyID As Long, ByVal lngTradingNameID As Long)
        Dim strSQL As String

        Try
            ' IDENTITY_INSERT is not set in this batch, so for an explicit key the caller must
            ' have enabled it on this connection, within or before the transaction.
            strSQL = "INSERT INTO [qCompanyTradingName] ([CompanyTradingNameID], [CompanyID]," & _
             " [TradingNameID])" & _
             " VALUES (@CompanyTradingNameID, @CompanyID, @TradingNameID)"

            Using cmdQuery As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 30
                cmdQuery.Parameters.Add("@CompanyTradingNameID", SqlDbType.BigInt).Value = _
                 lngCompanyTradingNameID
                cmdQuery.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = _
                 lngCompanyID
                cmdQuery.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = _
                 lngTradingNameID
                ' Nothing is read back; the supplied key is the row's identity.
                cmdQuery.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Insert: " & _
             "Error inserting record to table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub 'Insert

    ''' <summary>
    ''' Insert row using query generated keys
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to use</param>
    ''' <param name="stTransaction">SqlTransaction to use</param>
    ''' <param name="drRow">DataRow containing values to insert</param>
    ''' <remarks>Sets autokeys in drRow</remarks>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrqCompanyTradingName)
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [qCompanyTradingName] ([CompanyID], [TradingNameID])" & _
             " VALUES (@CompanyID, @TradingNameID)"

            ' Enlisted in the caller's transaction, as in the transactional Insert.
            Using cmdQuery As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 30
                cmdQuery.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = _
                 drRow(clsDbqCompanyTradingName.FieldNameCompanyID)
                cmdQuery.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = _
                 drRow(clsDbqCompanyTradingName.FieldNameTradingNameID)
                cmdQuery.ExecuteNonQuery()
            End Using

            ' The read-back shares the transaction and the connection, so it sees the key
            ' generated just above.
            Using cmdID As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdID.CommandTimeout = 30
                ' The row receives the key at once, even though the database row disappears if the
                ' caller rolls back, in which case the row holds a key that no stored record has.
                drRow(clsDbqCompanyTradingName.FieldNameCompanyTradingNameID) = _
                 cmdID.ExecuteScalar()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.InsertAutoKeys: " & _
             "Error inserting record to table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub 'InsertAutoKeys

    ''' <summary>
    ''' Insert row using values present in DataRow
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to use</param>
    ''' <param name="stTransaction">SqlTransaction to use</param>
    ''' <param name="drRow">DataRow containing values to insert</param>
    ''' <remarks>Autokeys not set in drRow</remarks>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrqCompanyTradingName)
        Dim strSQL As String

        Try
            ' The key value comes from drRow, and the caller is responsible for the
            ' IDENTITY_INSERT setting on this connection.
            strSQL = "INSERT INTO [qCompanyTradingName] ([CompanyTradingNameID]," & _
             " [CompanyID], [TradingNameID])" & _
             " VALUES (@CompanyTradingNameID, @CompanyID, @TradingNameID)"

            Using cmdQuery As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 30
                ' A DBNull key in the row is sent as NULL, which the server rejects for a key
                ' column; the rejection surfaces as ApplicationException.
                cmdQuery.Parameters.Add("@CompanyTradingNameID", SqlDbType.BigInt).Value = _
                 drRow(clsDbqCompanyTradingName.FieldNameCompanyTradingNameID)
                cmdQuery.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = _
                 drRow(clsDbqCompanyTradingName.FieldNameCompanyID)
                cmdQuery.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = _
                 drRow(clsDbqCompanyTradingName.FieldNameTradingNameID)
                cmdQuery.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Insert: " & _
             "Error inserting record to table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub 'InsertManualKeys

#End Region 'Insert Methods

#Region "Update Methods"

    ''' <summary>
    ''' Update row by primary key
    ''' </summary>
    ''' <param name="lngCompanyTradingNameID">Value for CompanyTradingNameID</param>
    ''' <param name="lngCompanyID">Value for CompanyID</param>
    ''' <param name="lngTradingNameID">Value for TradingNameID</param>
    ''' <remarks></remarks>
    Friend Shared Sub Update(ByVal lngCompanyTradingNameID As Long, ByVal lngCompanyID As Long _
     , ByVal lngTradingNameID As Long)
        Dim strSQL As String

        Try
            ' Overwrites both non-key columns of the row chosen by key. The affected-row count
            ' from ExecuteNonQuery is ignored, so a key that matches nothing changes zero rows and
            ' raises no error.
            strSQL = "UPDATE [qCompanyTradingName]" & _
             " SET [CompanyID] = @CompanyID, [TradingNameID] = @TradingNameID" & _
             " WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

            ' Uses a private connection that is disposed at End Using, so this update cannot take
            ' part in a caller's transaction.
            Using cnDB As New SqlConnection(g_strConnectionString)
                cnDB.Open()
                Using cmdQuery As New SqlCommand(strSQL, cnDB)
                    cmdQuery.CommandTimeout = 30
                    cmdQuery.Parameters.Add("@CompanyTradingNameID", SqlDbType.BigInt).Value = _
                     lngCompanyTradingNameID
                    cmdQuery.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = _
                     lngCompanyID
                    cmdQuery.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = _
                     lngTradingNameID
                    cmdQuery.ExecuteNonQuery()
                End Using
                cnDB.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Update: " & _
             "Error updating record in table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub 'Update

    ''' <summary>
    ''' Update row by primary key
    ''' </summary>
    ''' <param name="drRow">DataRow containing values to update</param>
    ''' <remarks></remarks>
    Friend Shared Sub Update(ByVal drRow As clsDrqCompanyTradingName)
        Dim strSQL As String

        Try
            ' Same statement as the value-based Update, with all three values read from the row.
            strSQL = "UPDATE [qCompanyTradingName]" & _
             " SET [CompanyID] = @CompanyID, [TradingNameID] = @TradingNameID" & _
             " WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

            Using cnDB As New SqlConnection(g_strConnectionString)
                cnDB.Open()
                Using cmdQuery As New SqlCommand(strSQL, cnDB)
                    cmdQuery.CommandTimeout = 30
                    ' The key must already be present in the row, for example written there by
                    ' InsertAutoKeys, or the WHERE clause matches nothing.
                    cmdQuery.Parameters.Add("@CompanyTradingNameID", SqlDbType.BigInt).Value = _
                     drRow(clsDbqCompanyTradingName.FieldNameCompanyTradingNameID)
                    cmdQuery.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = _
                     drRow(clsDbqCompanyTradingName.FieldNameCompanyID)
                    cmdQuery.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = _
                     drRow(clsDbqCompanyTradingName.FieldNameTradingNameID)
                    cmdQuery.ExecuteNonQuery()
                End Using
                cnDB.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Update: " & _
             "Error updating record in table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub 'Update

    ''' <summary>
    ''' Update row by primary key
    ''' </summary>
    ''' <param name="aspParams">List of SqlParameters to update</param>
    ''' <remarks></remarks>
    Friend Shared Sub Update(ByVal lngCompanyTradingNameID As Long, _
        ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        ' Collects one "[Column] = @Column" fragment per supplied parameter, to form the SET list.
        Dim lstColumns As New List(Of String)

        Try
            ' Each caller-built SqlParameter names the column it sets, so only the columns passed
            ' in are changed.
            For Each spParam As SqlParameter In aspParams
                ' The name must start with '@' so the column name can be derived by stripping it.
                ' This exception is caught by the outer Catch, so the message reaching the caller
                ' carries both texts.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, a parameter named @TradingNameID yields "[TradingNameID] =
                ' @TradingNameID". TrimStart removes every leading '@', not just the first.
                lstColumns.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With @CompanyID and @TradingNameID, this gives "UPDATE [qCompanyTradingName] SET
            ' [CompanyID] = @CompanyID, [TradingNameID] = @TradingNameID WHERE
            ' [CompanyTradingNameID] = @CompanyTradingNameID". With no parameters the SET list is
            ' empty, the server rejects the statement, and the error surfaces as
            ' ApplicationException.
            strSQL = "UPDATE [qCompanyTradingName]" & _
                " SET " & String.Join(", ", lstColumns.ToArray()) & _
                " WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

            Using cnDB As New SqlConnection(g_strConnectionString)
                cnDB.Open()
                Using cmdQuery As New SqlCommand(strSQL, cnDB)
                    cmdQuery.CommandTimeout = 30
                    ' The key parameter is added by this method, and the WHERE clause above refers
                    ' to it by this exact name.
                    cmdQuery.Parameters.Add("@CompanyTradingNameID", SqlDbType.BigInt).Value = _
                    lngCompanyTradingNameID
                    ' The caller's SqlParameter objects are added as they are, with their own
                    ' types and values. An object already held by another command's collection
                    ' makes AddRange throw, so each call needs fresh parameters.
                    cmdQuery.Parameters.AddRange(aspParams)
                    cmdQuery.ExecuteNonQuery()
                End Using
                cnDB.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Update: " & _
             "Error updating record in table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub 'Update

    ''' <summary>
    ''' Update row by primary key
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to use</param>
    ''' <param name="lngCompanyTradingNameID">Value for CompanyTradingNameID</param>
    ''' <param name="lngCompanyID">Value for CompanyID</param>
    ''' <param name="lngTradingNameID">Value for TradingNameID</param>
    ''' <remarks></remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
     ByVal lngCompanyTradingNameID As Long, ByVal lngCompanyID As Long, _
     ByVal lngTradingNameID As Long)
        Dim strSQL As String

        Try
            strSQL = "UPDATE [qCompanyTradingName]" & _
             " SET [CompanyID] = @CompanyID, [TradingNameID] = @TradingNameID" & _
             " WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

            ' Runs on the caller's already-open connection without a transaction argument. If that
            ' connection has a pending local transaction, SqlCommand will refuse this command.
            Using cmdQuery As New SqlCommand(strSQL, scConnection)
                cmdQuery.CommandTimeout = 30
                cmdQuery.Parameters.Add("@CompanyTradingNameID", SqlDbType.BigInt).Value = _
                 lngCompanyTradingNameID
                cmdQuery.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = _
                 lngCompanyID
                cmdQuery.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = _
                 lngTradingNameID
                ' As in the other updates, a key that matches no row results in zero rows changed
                ' and no exception.
                cmdQuery.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Update: " & _
             "Error updating record in table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub 'Update

    ''' <summary>
    ''' Update row by primary key
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection to use</param>
    ''' <param name="drRow">DataRow containing values to update</param>
    ''' <remarks></remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow _
     As clsDrqCompanyTradingName)
        Dim strSQL As String

        Try
            strSQL = "UPDATE [qCompanyTradingName]" & _
             " SET [CompanyID] = @CompanyID, [TradingNameID] = @TradingNameID" & _
             " WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

            ' The row-based update on a caller's connection; the connection is left open and its
            ' state is unchanged on return.
            Using cmdQuery As New SqlCommand(strSQL, scConnection)
                cmdQuery.CommandTimeout = 30
                ' The key comes from the row, so the row must carry the stored
                ' CompanyTradingNameID, such as the one InsertAutoKeys writes back.
                cmdQuery.Parameters.Add("@CompanyTradingNameID", SqlDbType.BigInt).Value = _
                 drRow(clsDbqCompanyTradingName.FieldNameCompanyTradingNameID)
                cmdQuery.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = _
                 drRow(clsDbqCompanyTradingName.FieldNameCompanyID)
                cmdQuery.Parameters.Add("@TradingNameID", SqlDbType.BigInt).Value = _
                 drRow(clsDbqCompanyTradingName.FieldNameTradingNameID)
                ' The row object itself is only read here and is not changed by the update.
                cmdQuery.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Update: " & _
             "Error updating record in table ""qCompanyTradingName"": " & ex.Message, ex)
        End Try

    End Sub 'Update

#End Region 'Update Methods

End Class 'clsDbqCompanyTradingName
