' Writes rows of the qItem table in SQL Server through parameterized INSERT and UPDATE statements,
' with one UPDATE overload building its SET clause from parameters the caller supplies. The insert
' overloads run on a connection the caller passes in, and all but the first InsertManualKeys also
' take the caller's transaction. They read values either from typed arguments or from a clsDrqItem
' row indexed by field-name constants. They either send ItemID explicitly or let the database
' assign it and read it back with SELECT @@Identity in the same session. The update overloads open
' and close their own connection from g_strConnectionString, so they never join a caller's
' transaction. Every method rethrows ThreadAbortException unchanged and wraps any other failure in
' an ApplicationException that names the method and table and keeps the original as
' InnerException.
Option Explicit On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqItem

#Region "Constants for Field Names used in code elsewhere"
    ' NOTE: These constants are used with the Insert
    '       and Update functions below, and they MUST
    '       match the field names in the database.

#End Region

#Region "Generated Members"

    ''' <summary>
    ''' Inserts a new row in the database.
    ''' </summary>
    ''' <remarks>
    ''' This form of insert requires the caller
    ''' to handle any transactions or connections.
    ''' </remarks>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrqItem)
        ' Sends all thirteen columns, ItemID included, from the row, so the caller picks the key.
        ' The command gets no transaction, so the connection must already be open and must not
        ' carry a pending local transaction; SqlClient refuses to execute a command without one in
        ' that state. The InsertManualKeys overload that takes a SqlTransaction covers that case.
        Try

            ' Build the sql statement
            Const SQL As String = "INSERT INTO [qItem] (" & _
                "[ItemID], " & _
                "[ItemCode], " & _
                "[ItemDescription], " & _
                "[ItemPrice], " & _
                "[ItemNote], " & _
                "[ItemIsActive], " & _
                "[CompanyID], " & _
                "[WarrantyID], " & _
                "[LeadTimeID], " & _
                "[ItemIsTaxable], " & _
                "[ItemTypeID], " & _
                "[ItemImage], " & _
                "[ItemBrochureLink]" & _
                ") VALUES (" & _
                "@ItemID, " & _
                "@ItemCode, " & _
                "@ItemDescription, " & _
                "@ItemPrice, " & _
                "@ItemNote, " & _
                "@ItemIsActive, " & _
                "@CompanyID, " & _
                "@WarrantyID, " & _
                "@LeadTimeID, " & _
                "@ItemIsTaxable, " & _
                "@ItemTypeID, " & _
                "@ItemImage, " & _
                "@ItemBrochureLink" & _
                ")"

            ' The connection belongs to the caller and is not wrapped in Using, so only the
            ' command is disposed here; opening, closing and disposing the connection stay with
            ' the caller.
            Using sqMyCommand As New SqlCommand(SQL, scConnection)
                ' Thirty seconds is the same as SqlCommand's default; every command in this class
                ' sets it explicitly.
                sqMyCommand.CommandTimeout = 30

                'Add parameters for each of the values being inserted
                sqMyCommand.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = drRow(FieldNameItemID)
                ' Row values go straight into Value with no Nothing check, so whatever the row
                ' holds for each field is sent as is, and a field meant to be NULL has to hold
                ' DBNull in the row.
                sqMyCommand.Parameters.Add("@ItemCode", SqlDbType.VarChar).Value = drRow(FieldNameItemCode)
                sqMyCommand.Parameters.Add("@ItemDescription", SqlDbType.VarChar).Value = drRow(FieldNameItemDescription)
                sqMyCommand.Parameters.Add("@ItemPrice", SqlDbType.Money).Value = drRow(FieldNameItemPrice)
                sqMyCommand.Parameters.Add("@ItemNote", SqlDbType.VarChar).Value = drRow(FieldNameItemNote)
                sqMyCommand.Parameters.Add("@ItemIsActive", SqlDbType.Bit).Value = drRow(FieldNameItemIsActive)
                sqMyCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
                sqMyCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = drRow(FieldNameWarrantyID)
                sqMyCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = drRow(FieldNameLeadTimeID)
                sqMyCommand.Parameters.Add("@ItemIsTaxable", SqlDbType.Bit).Value = drRow(FieldNameItemIsTaxable)
                sqMyCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = drRow(FieldNameItemTypeID)
                ' No Size is given for any parameter, so SqlClient takes the length from the value
                ' itself; for the Image parameter that is the byte array's length.
                sqMyCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = drRow(FieldNameItemImage)
                ' The brochure link is the only text sent as Unicode NVarChar; ItemCode,
                ' ItemDescription and ItemNote go as non-Unicode VarChar.
                sqMyCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = drRow(FieldNameItemBrochureLink)

                ' Actually execute the sql statement
                sqMyCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A bare Throw passes a thread abort through with its type intact; without this clause
            ' the general catch below would wrap it in ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other failure, such as a server error or a bad conversion of a row value, is
            ' wrapped with a method and table prefix in the message, and ex is kept as
            ' InnerException so the SqlException details stay reachable.
            Throw New ApplicationException("clsDbqItem.Insert: Error inserting record to table ""qItem"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new row in the database.
    ''' </summary>
    ''' <remarks>
    ''' This form of insert requires the caller
    ''' to handle any transactions or connections.
    ''' </remarks>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
         ByVal strItemCode As String, ByVal strItemDescription As String, ByVal decItemPrice As Decimal, _
         ByVal strItemNote As String, ByVal blnItemIsActive As Boolean, ByVal lngCompanyID As Long, _
         ByVal lngWarrantyID As Long, ByVal lngLeadTimeID As Long, ByVal blnItemIsTaxable As Boolean, _
         ByVal lngItemTypeID As Long?, ByVal abytItemImage As Byte(), ByVal strItemBrochureLink As String) As Long

        ' Declared outside the Try so that the Return after End Try can use it. Every failure
        ' leaves through a throw, so a value is returned only when both the insert and the
        ' identity read succeed.
        Dim lngItemID As Long

        ' ItemID is left out of the column list so the database supplies it, and the new value is
        ' then read back. Both commands share scConnection and stTransaction, so the caller must
        ' pass an open connection and either the transaction active on it or Nothing.
        Try

            ' Build the sql statement
            Const SQL As String = "INSERT INTO [qItem] (" & _
                "[ItemCode], " & _
                "[ItemDescription], " & _
                "[ItemPrice], " & _
                "[ItemNote], " & _
                "[ItemIsActive], " & _
                "[CompanyID], " & _
                "[WarrantyID], " & _
                "[LeadTimeID], " & _
                "[ItemIsTaxable], " & _
                "[ItemTypeID], " & _
                "[ItemImage], " & _
                "[ItemBrochureLink]" & _
                ") VALUES (" & _
                "@ItemCode, " & _
                "@ItemDescription, " & _
                "@ItemPrice, " & _
                "@ItemNote, " & _
                "@ItemIsActive, " & _
                "@CompanyID, " & _
                "@WarrantyID, " & _
                "@LeadTimeID, " & _
                "@ItemIsTaxable, " & _
                "@ItemTypeID, " & _
                "@ItemImage, " & _
                "@ItemBrochureLink" & _
                ")"

            ' Passing stTransaction enlists the command in the caller's transaction, which
            ' SqlClient requires whenever the connection has a pending local transaction.
            Using sqMyCommand As New SqlCommand(SQL, scConnection, stTransaction)
                sqMyCommand.CommandTimeout = 30

                'Add parameters for each of the values being inserted
                sqMyCommand.Parameters.Add("@ItemCode", SqlDbType.VarChar).Value = strItemCode
                ' strItemCode, strItemDescription and strItemNote are assigned without a Nothing
                ' check. A Nothing value leaves the parameter unset, and SQL Server reports it as
                ' a parameter that was not supplied, so callers must pass real strings, even empty
                ' ones.
                sqMyCommand.Parameters.Add("@ItemDescription", SqlDbType.VarChar).Value = strItemDescription
                ' The Decimal argument is sent as SQL Server money.
                sqMyCommand.Parameters.Add("@ItemPrice", SqlDbType.Money).Value = decItemPrice
                sqMyCommand.Parameters.Add("@ItemNote", SqlDbType.VarChar).Value = strItemNote
                sqMyCommand.Parameters.Add("@ItemIsActive", SqlDbType.Bit).Value = blnItemIsActive
                sqMyCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                sqMyCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = lngWarrantyID
                sqMyCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = lngLeadTimeID
                sqMyCommand.Parameters.Add("@ItemIsTaxable", SqlDbType.Bit).Value = blnItemIsTaxable
                ' A Long? with no value becomes DBNull and is stored as NULL, while a set value is
                ' sent as its Long. For example, Nothing stores NULL and 7 stores 7.
                If lngItemTypeID Is Nothing Then
                    sqMyCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = System.DBNull.Value
                Else
                    sqMyCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = lngItemTypeID
                End If
                ' Only Nothing maps to NULL. An empty Byte array is not Nothing, so it is stored
                ' as zero-length binary.
                If abytItemImage Is Nothing Then
                    sqMyCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = System.DBNull.Value
                Else
                    sqMyCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = abytItemImage
                End If
                ' The same split applies to the link: Nothing stores NULL, but an empty string is
                ' stored as an empty string.
                If strItemBrochureLink Is Nothing Then
                    sqMyCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    sqMyCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = strItemBrochureLink
                End If

                ' Actually execute the sql statement
                sqMyCommand.ExecuteNonQuery()
            End Using
            ' SELECT @@Identity returns the last identity value generated in the current session,
            ' so it must run on the same connection, and inside the same transaction, right after
            ' the insert to report this row's ItemID.
            Using sqlMyCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' @@IDENTITY is numeric in SQL Server, so ExecuteScalar hands back a boxed
                ' Decimal, and CLng turns it into a Long. If the session has generated no
                ' identity, the result is DBNull, CLng throws, and the catch below wraps that
                ' failure.
                sqlMyCommand.CommandTimeout = 30

                ' Retrieve the last identity value from the database
                lngItemID = CLng(sqlMyCommand.ExecuteScalar())
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The insert and the identity read share this wrapper. A failure in either gives the
            ' same message, and no ID is returned.
            Throw New ApplicationException("clsDbqItem.Insert: Error inserting record to table ""qItem"": " & ex.Message, ex)
        End Try

        Return lngItemID

    End Function

    ''' <summary>
    ''' Inserts a new row in the database.
    ''' </summary>
    ''' <remarks>
    ''' This form of insert requires the caller
    ''' to handle any transactions or connections.
    ''' </remarks>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngItemID As Long, ByVal strItemCode As String, _
        ByVal strItemDescription As String, _
        ByVal decItemPrice As Decimal, ByVal strItemNote As String, _
        ByVal blnItemIsActive As Boolean, _
        ByVal lngCompanyID As Long, ByVal lngWarrantyID As Long, _
        ByVal lngLeadTimeID As Long, ByVal blnItemIsTaxable As Boolean, _
        ByVal lngItemTypeID As Long?, ByVal abytItemImage As Byte(), _
        ByVal strItemBrochureLink As String)

        ' Typed-argument insert that writes lngItemID into ItemID exactly as given and reads
        ' nothing back. The SQL text matches the manual-key row inserts, and the Nothing handling
        ' matches the auto-key Insert function.
        Try

            ' Build the sql statement
            Const SQL As String = "INSERT INTO [qItem] (" & _
                "[ItemID], " & _
                "[ItemCode], " & _
                "[ItemDescription], " & _
                "[ItemPrice], " & _
                "[ItemNote], " & _
                "[ItemIsActive], " & _
                "[CompanyID], " & _
                "[WarrantyID], " & _
                "[LeadTimeID], " & _
                "[ItemIsTaxable], " & _
                "[ItemTypeID], " & _
                "[ItemImage], " & _
                "[ItemBrochureLink]" & _
                ") VALUES (" & _
                "@ItemID, " & _
                "@ItemCode, " & _
                "@ItemDescription, " & _
                "@ItemPrice, " & _
                "@ItemNote, " & _
                "@ItemIsActive, " & _
                "@CompanyID, " & _
                "@WarrantyID, " & _
                "@LeadTimeID, " & _
                "@ItemIsTaxable, " & _
                "@ItemTypeID, " & _
                "@ItemImage, " & _
                "@ItemBrochureLink" & _
                ")"

            ' The command runs inside stTransaction, so its insert commits or rolls back with the
            ' caller's other work on that connection.
            Using sqMyCommand As New SqlCommand(SQL, scConnection, stTransaction)
                sqMyCommand.CommandTimeout = 30

                'Add parameters for each of the values being inserted
                sqMyCommand.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = lngItemID
                ' As in the auto-key Insert, the three VarChar strings go in unchecked. Only
                ' ItemTypeID, ItemImage and ItemBrochureLink turn Nothing into NULL.
                sqMyCommand.Parameters.Add("@ItemCode", SqlDbType.VarChar).Value = strItemCode
                sqMyCommand.Parameters.Add("@ItemDescription", SqlDbType.VarChar).Value = strItemDescription
                sqMyCommand.Parameters.Add("@ItemPrice", SqlDbType.Money).Value = decItemPrice
                sqMyCommand.Parameters.Add("@ItemNote", SqlDbType.VarChar).Value = strItemNote
                sqMyCommand.Parameters.Add("@ItemIsActive", SqlDbType.Bit).Value = blnItemIsActive
                sqMyCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                sqMyCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = lngWarrantyID
                sqMyCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = lngLeadTimeID
                sqMyCommand.Parameters.Add("@ItemIsTaxable", SqlDbType.Bit).Value = blnItemIsTaxable
                ' lngItemTypeID is the only nullable value-type argument. The other IDs and flags
                ' are plain Long and Boolean and always send a value.
                If lngItemTypeID Is Nothing Then
                    sqMyCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = System.DBNull.Value
                Else
                    sqMyCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = lngItemTypeID
                End If
                If abytItemImage Is Nothing Then
                    sqMyCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = System.DBNull.Value
                Else
                    sqMyCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = abytItemImage
                End If
                If strItemBrochureLink Is Nothing Then
                    sqMyCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    sqMyCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = strItemBrochureLink
                End If

                ' Actually execute the sql statement
                sqMyCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.Insert: Error inserting record to table ""qItem"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new row in the database.
    ''' </summary>
    ''' <remarks>
    ''' This form of insert requires the caller
    ''' to handle any transactions or connections.
    ''' </remarks>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrqItem)

        ' Row-based counterpart of the Insert function. Every column except ItemID comes from the
        ' row. After the insert, the new identity is written into the row's ItemID field, so the
        ' row passed in is modified, and the caller reads the key from it rather than from a
        ' return value.
        Try

            ' Build the sql statement
            Const SQL As String = "INSERT INTO [qItem] (" & _
                "[ItemCode], " & _
                "[ItemDescription], " & _
                "[ItemPrice], " & _
                "[ItemNote], " & _
                "[ItemIsActive], " & _
                "[CompanyID], " & _
                "[WarrantyID], " & _
                "[LeadTimeID], " & _
                "[ItemIsTaxable], " & _
                "[ItemTypeID], " & _
                "[ItemImage], " & _
                "[ItemBrochureLink]" & _
                ") VALUES (" & _
                "@ItemCode, " & _
                "@ItemDescription, " & _
                "@ItemPrice, " & _
                "@ItemNote, " & _
                "@ItemIsActive, " & _
                "@CompanyID, " & _
                "@WarrantyID, " & _
                "@LeadTimeID, " & _
                "@ItemIsTaxable, " & _
                "@ItemTypeID, " & _
                "@ItemImage, " & _
                "@ItemBrochureLink" & _
                ")"

            ' Both this command and the identity read below must use the caller's transaction for
            ' @@Identity to see this insert.
            Using sqMyCommand As New SqlCommand(SQL, scConnection, stTransaction)
                sqMyCommand.CommandTimeout = 30

                'Add parameters for each of the values being inserted
                sqMyCommand.Parameters.Add("@ItemCode", SqlDbType.VarChar).Value = drRow(FieldNameItemCode)
                sqMyCommand.Parameters.Add("@ItemDescription", SqlDbType.VarChar).Value = drRow(FieldNameItemDescription)
                sqMyCommand.Parameters.Add("@ItemPrice", SqlDbType.Money).Value = drRow(FieldNameItemPrice)
                sqMyCommand.Parameters.Add("@ItemNote", SqlDbType.VarChar).Value = drRow(FieldNameItemNote)
                sqMyCommand.Parameters.Add("@ItemIsActive", SqlDbType.Bit).Value = drRow(FieldNameItemIsActive)
                sqMyCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
                sqMyCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = drRow(FieldNameWarrantyID)
                sqMyCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = drRow(FieldNameLeadTimeID)
                sqMyCommand.Parameters.Add("@ItemIsTaxable", SqlDbType.Bit).Value = drRow(FieldNameItemIsTaxable)
                ' The row-based overloads do no Nothing-to-DBNull translation for ItemTypeID,
                ' ItemImage or ItemBrochureLink, so a NULL column has to be DBNull in the row
                ' already.
                sqMyCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = drRow(FieldNameItemTypeID)
                sqMyCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = drRow(FieldNameItemImage)
                sqMyCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = drRow(FieldNameItemBrochureLink)

                ' Actually execute the sql statement
                sqMyCommand.ExecuteNonQuery()
            End Using
            ' Same session rule as in the Insert function: the identity read runs on scConnection
            ' and stTransaction immediately after the insert.
            Using sqlMyCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The result is stored in the row unconverted. Since @@IDENTITY is numeric, it
                ' arrives as a Decimal, and any conversion to the ItemID field's type is left to
                ' the row's indexer.
                sqlMyCommand.CommandTimeout = 30

                ' Retrieve the last identity value from the database
                drRow(FieldNameItemID) = sqlMyCommand.ExecuteScalar()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' If the identity read throws, the assignment into the row never happens, so the row's
            ' ItemID keeps whatever it held before the call.
            Throw New ApplicationException("clsDbqItem.InsertAutoKeys: Error inserting record to table ""qItem"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a new row in the database.
    ''' </summary>
    ''' <remarks>
    ''' This form of insert requires the caller
    ''' to handle any transactions or connections.
    ''' </remarks>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrqItem)

        ' Uses the same SQL and the same row-to-parameter mapping as the first InsertManualKeys.
        ' The only difference is that the command is enlisted in stTransaction, so it can run on a
        ' connection with a pending transaction.
        Try

            ' Build the sql statement
            Const SQL As String = "INSERT INTO [qItem] (" & _
                "[ItemID], " & _
                "[ItemCode], " & _
                "[ItemDescription], " & _
                "[ItemPrice], " & _
                "[ItemNote], " & _
                "[ItemIsActive], " & _
                "[CompanyID], " & _
                "[WarrantyID], " & _
                "[LeadTimeID], " & _
                "[ItemIsTaxable], " & _
                "[ItemTypeID], " & _
                "[ItemImage], " & _
                "[ItemBrochureLink]" & _
                ") VALUES (" & _
                "@ItemID, " & _
                "@ItemCode, " & _
                "@ItemDescription, " & _
                "@ItemPrice, " & _
                "@ItemNote, " & _
                "@ItemIsActive, " & _
                "@CompanyID, " & _
                "@WarrantyID, " & _
                "@LeadTimeID, " & _
                "@ItemIsTaxable, " & _
                "@ItemTypeID, " & _
                "@ItemImage, " & _
                "@ItemBrochureLink" & _
                ")"

            ' Only the command is scoped here. The caller still owns the connection and decides
            ' whether the transaction commits.
            Using sqMyCommand As New SqlCommand(SQL, scConnection, stTransaction)
                sqMyCommand.CommandTimeout = 30

                'Add parameters for each of the values being inserted
                sqMyCommand.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = drRow(FieldNameItemID)
                ' ItemID is taken from the row just like the other columns, so the row must
                ' already hold the key before the call, and nothing is written back to the row
                ' afterwards.
                sqMyCommand.Parameters.Add("@ItemCode", SqlDbType.VarChar).Value = drRow(FieldNameItemCode)
                sqMyCommand.Parameters.Add("@ItemDescription", SqlDbType.VarChar).Value = drRow(FieldNameItemDescription)
                sqMyCommand.Parameters.Add("@ItemPrice", SqlDbType.Money).Value = drRow(FieldNameItemPrice)
                sqMyCommand.Parameters.Add("@ItemNote", SqlDbType.VarChar).Value = drRow(FieldNameItemNote)
                sqMyCommand.Parameters.Add("@ItemIsActive", SqlDbType.Bit).Value = drRow(FieldNameItemIsActive)
                sqMyCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
                sqMyCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = drRow(FieldNameWarrantyID)
                sqMyCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = drRow(FieldNameLeadTimeID)
                sqMyCommand.Parameters.Add("@ItemIsTaxable", SqlDbType.Bit).Value = drRow(FieldNameItemIsTaxable)
                sqMyCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = drRow(FieldNameItemTypeID)
                sqMyCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = drRow(FieldNameItemImage)
                sqMyCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = drRow(FieldNameItemBrochureLink)

                ' Actually execute the sql statement
                sqMyCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.Insert: Error inserting record to table ""qItem"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates a row in the database. The primary key may 
    ''' not be edited.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngItemID As Long, ByVal strItemCode As String, _
         ByVal strItemDescription As String, ByVal decItemPrice As Decimal, ByVal strItemNote As String, _
         ByVal blnItemIsActive As Boolean, ByVal lngCompanyID As Long, ByVal lngWarrantyID As Long, _
         ByVal lngLeadTimeID As Long, ByVal blnItemIsTaxable As Boolean, ByVal lngItemTypeID As Long?, _
         ByVal abytItemImage As Byte(), ByVal strItemBrochureLink As String)

        ' Overwrites all twelve non-key columns of the row whose ItemID equals lngItemID. A caller
        ' changing one field must still pass the current values of the rest, or use the ParamArray
        ' overload instead.
        Try

            ' Build the sql statement. Do not update the primary keys.
            Const SQL As String = "UPDATE [qItem] SET " & _
                "[ItemCode] = @ItemCode, " & _
                "[ItemDescription] = @ItemDescription, " & _
                "[ItemPrice] = @ItemPrice, " & _
                "[ItemNote] = @ItemNote, " & _
                "[ItemIsActive] = @ItemIsActive, " & _
                "[CompanyID] = @CompanyID, " & _
                "[WarrantyID] = @WarrantyID, " & _
                "[LeadTimeID] = @LeadTimeID, " & _
                "[ItemIsTaxable] = @ItemIsTaxable, " & _
                "[ItemTypeID] = @ItemTypeID, " & _
                "[ItemImage] = @ItemImage, " & _
                "[ItemBrochureLink] = @ItemBrochureLink " & _
                "WHERE [ItemID] = @ItemID"

            ' The private connection from g_strConnectionString makes this update commit on its
            ' own. If a caller's open transaction on another connection holds a lock on the same
            ' row, this statement waits and can run into the 30-second timeout.
            Using scMyConnection As New SqlConnection(g_strConnectionString)
                ' Open must come before the command executes. The enclosing Using disposes the
                ' connection even when ExecuteNonQuery throws.
                scMyConnection.Open()
                Using sqMyCommand As New SqlCommand(SQL, scMyConnection)
                    sqMyCommand.CommandTimeout = 30

                    'Add parameters for each of the values being updated
                    sqMyCommand.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = lngItemID
                    ' The same precondition as the inserts applies: the three VarChar strings are
                    ' not checked for Nothing, and only ItemTypeID, ItemImage and ItemBrochureLink
                    ' map Nothing to NULL.
                    sqMyCommand.Parameters.Add("@ItemCode", SqlDbType.VarChar).Value = strItemCode
                    sqMyCommand.Parameters.Add("@ItemDescription", SqlDbType.VarChar).Value = strItemDescription
                    sqMyCommand.Parameters.Add("@ItemPrice", SqlDbType.Money).Value = decItemPrice
                    sqMyCommand.Parameters.Add("@ItemNote", SqlDbType.VarChar).Value = strItemNote
                    sqMyCommand.Parameters.Add("@ItemIsActive", SqlDbType.Bit).Value = blnItemIsActive
                    sqMyCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                    sqMyCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = lngWarrantyID
                    sqMyCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = lngLeadTimeID
                    sqMyCommand.Parameters.Add("@ItemIsTaxable", SqlDbType.Bit).Value = blnItemIsTaxable
                    ' Passing Nothing for lngItemTypeID clears the column to NULL; it does not
                    ' mean "leave unchanged", because every column in the SET list is always
                    ' written.
                    If lngItemTypeID Is Nothing Then
                        sqMyCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = System.DBNull.Value
                    Else
                        sqMyCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = lngItemTypeID
                    End If
                    If abytItemImage Is Nothing Then
                        sqMyCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = System.DBNull.Value
                    Else
                        sqMyCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = abytItemImage
                    End If
                    If strItemBrochureLink Is Nothing Then
                        sqMyCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        sqMyCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = strItemBrochureLink
                    End If

                    ' Actually execute the sql statement
                    sqMyCommand.ExecuteNonQuery()
                End Using
                ' The row count from ExecuteNonQuery is discarded, so an ItemID that matches no
                ' row finishes without an error and changes nothing. Close releases the connection
                ' on the normal path, and the Using covers the exception path.
                scMyConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.Update: Error updating record in table ""qItem"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates a row in the database. The primary key may 
    ''' not be edited.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrqItem)

        ' Row-based form of the full update. The key and all values come from the row through the
        ' field-name constants, with the same full-column overwrite and private connection as the
        ' typed overload, and no Nothing-to-DBNull translation.
        Try

            ' Build the sql statement. Do not update the primary keys.
            Const SQL As String = "UPDATE [qItem] SET " & _
                "[ItemCode] = @ItemCode, " & _
                "[ItemDescription] = @ItemDescription, " & _
                "[ItemPrice] = @ItemPrice, " & _
                "[ItemNote] = @ItemNote, " & _
                "[ItemIsActive] = @ItemIsActive, " & _
                "[CompanyID] = @CompanyID, " & _
                "[WarrantyID] = @WarrantyID, " & _
                "[LeadTimeID] = @LeadTimeID, " & _
                "[ItemIsTaxable] = @ItemIsTaxable, " & _
                "[ItemTypeID] = @ItemTypeID, " & _
                "[ItemImage] = @ItemImage, " & _
                "[ItemBrochureLink] = @ItemBrochureLink " & _
                "WHERE [ItemID] = @ItemID"

            Using scMyConnection As New SqlConnection(g_strConnectionString)
                scMyConnection.Open()
                Using sqMyCommand As New SqlCommand(SQL, scMyConnection)
                    sqMyCommand.CommandTimeout = 30

                    'Add parameters for each of the values being updated
                    sqMyCommand.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = drRow(FieldNameItemID)
                    ' The row's ItemID appears only in the WHERE clause. Changing it in the row
                    ' therefore retargets the update to another row instead of editing the key.
                    sqMyCommand.Parameters.Add("@ItemCode", SqlDbType.VarChar).Value = drRow(FieldNameItemCode)
                    sqMyCommand.Parameters.Add("@ItemDescription", SqlDbType.VarChar).Value = drRow(FieldNameItemDescription)
                    sqMyCommand.Parameters.Add("@ItemPrice", SqlDbType.Money).Value = drRow(FieldNameItemPrice)
                    sqMyCommand.Parameters.Add("@ItemNote", SqlDbType.VarChar).Value = drRow(FieldNameItemNote)
                    sqMyCommand.Parameters.Add("@ItemIsActive", SqlDbType.Bit).Value = drRow(FieldNameItemIsActive)
                    sqMyCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
                    sqMyCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = drRow(FieldNameWarrantyID)
                    sqMyCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = drRow(FieldNameLeadTimeID)
                    sqMyCommand.Parameters.Add("@ItemIsTaxable", SqlDbType.Bit).Value = drRow(FieldNameItemIsTaxable)
                    sqMyCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = drRow(FieldNameItemTypeID)
                    sqMyCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = drRow(FieldNameItemImage)
                    sqMyCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = drRow(FieldNameItemBrochureLink)

                    ' Actually execute the sql statement
                    sqMyCommand.ExecuteNonQuery()
                End Using
                ' As in the typed overload, an ItemID that matches no row is not reported.
                scMyConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.Update: Error updating record in table ""qItem"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates a row in the database. The primary key may 
    ''' not be edited.
    ''' </summary>
    ''' <remarks>
    ''' This form of update allows you to provide the values to 
    ''' update as SqlParameters. The parameter names MUST match
    ''' the field names in the database and start with an "@"
    ''' character.
    ''' </remarks>
    ''' <param name="lngItemID">The ItemID to be updated</param>
    ''' <param name="aspParams">One or more SqlParameter objects that define the
    ''' action to take</param>
    Friend Shared Sub Update(ByVal lngItemID As Long, ByVal ParamArray aspParams() As SqlParameter)

        ' Unlike the other methods, the SQL text here is assembled at run time, because the set of
        ' columns depends on the parameters passed.
        Dim strSQL As String
        ' Holds one "[Column] = @Column" fragment per parameter, in the order the parameters were
        ' passed.
        Dim lstFields As New List(Of String)

        ' Updates only the columns named by aspParams. Each parameter's name without its "@" is
        ' used verbatim as the column name, so names must match qItem columns exactly. The
        ' caller's SqlParameter objects are added to the command unchanged, carrying their own
        ' types and values.
        Try

            ' Loop through each parameter supplied, adding to our
            ' set clause along the way.
            For Each prmParam As SqlParameter In aspParams

                ' Validation check to ensure parameter name
                ' is formatted properly
                If Not prmParam.ParameterName.StartsWith("@") Then
                    ' This throw happens inside the Try, so the general catch below wraps it
                    ' again. For a parameter named "ItemPrice", the caller sees
                    ' "clsDbqItem.Update: Error updating record in table "qItem": Parameter name
                    ' missing leading '@'. Parameter: ItemPrice", with this exception as
                    ' InnerException, and no connection has been opened yet.
                    Throw New ApplicationException(
                        "Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName
                    )
                End If

                ' For example, "@ItemNote" and "@ItemIsActive" yield "[ItemNote] = @ItemNote" and
                ' "[ItemIsActive] = @ItemIsActive". Joined, these give "UPDATE [qItem] SET
                ' [ItemNote] = @ItemNote, [ItemIsActive] = @ItemIsActive WHERE [ItemID] =
                ' @ItemID".
                lstFields.Add("[" & prmParam.ParameterName.TrimStart("@"c) & "] = " & prmParam.ParameterName)

            Next

            ' Build the sql statement
            strSQL = "UPDATE [qItem] SET " & _
                String.Join(", ", lstFields.ToArray()) & _
                " WHERE [ItemID] = @ItemID"

            ' With an empty aspParams, the join yields nothing and the statement becomes "UPDATE
            ' [qItem] SET  WHERE [ItemID] = @ItemID". The server rejects that as a syntax error,
            ' so at least one parameter is required.
            Using scMyConnection As New SqlConnection(g_strConnectionString)
                scMyConnection.Open()
                ' strSQL refers by name to every parameter in aspParams plus @ItemID, so each must
                ' be present in the command's collection before it executes.
                Using sqMyCommand As New SqlCommand(strSQL, scMyConnection)
                    sqMyCommand.CommandTimeout = 30

                    'Add parameters for each of the values being updated
                    sqMyCommand.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = lngItemID
                    ' AddRange inserts the caller's own SqlParameter objects, and SqlClient throws
                    ' if any of them already belongs to another command's collection, so fresh
                    ' objects are needed for each call. A caller parameter named "@ItemID" would
                    ' duplicate the key parameter added just above and would also put ItemID into
                    ' the SET clause.
                    sqMyCommand.Parameters.AddRange(aspParams)

                    ' Actually execute the sql statement
                    sqMyCommand.ExecuteNonQuery()
                End Using
                ' Here too the affected-row count is ignored, so an unknown ItemID changes nothing
                ' and raises no error.
                scMyConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.Update: Error updating record in table ""qItem"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
