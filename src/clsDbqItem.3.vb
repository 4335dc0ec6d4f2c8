' Reads and writes rows of the qItem table through ADO.NET. The Update overloads come in pairs,
' one plain and one enlisted in a caller's SqlTransaction, and each pair has three forms: all
' columns from typed arguments, all columns from a clsDrqItem row, or only the columns named by
' caller-built SqlParameters. Every Update targets one ItemID and runs on a connection the caller
' has already opened. The read functions open their own connection from g_strConnectionString and
' fill a clsDtqItem with all thirteen columns. They return either the first row (Nothing when
' there is none) or the whole table. Every method rethrows ThreadAbortException unchanged and
' wraps any other error in an ApplicationException that names the method and keeps the original
' exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqItem

    ''' <summary>
    ''' Overwrites all twelve non-key columns of the qItem row whose ItemID equals lngItemID. It
    ''' uses the caller's connection, which must already be open because this method never opens or
    ''' closes it. If no row has that ID, the statement affects zero rows and no error is raised.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngItemID As Long,
        ByVal strItemCode As String, ByVal strItemDescription As String, ByVal decItemPrice As Decimal, ByVal strItemNote As String, ByVal blnItemIsActive As Boolean,
        ByVal lngCompanyID As Long, ByVal lngWarrantyID As Long, ByVal lngLeadTimeID As Long, ByVal blnItemIsTaxable As Boolean, ByVal lngItemTypeID As Long?,
        ByVal abytItemImage() As Byte, ByVal strItemBrochureLink As String)

        Try
            ' The SET list names every column except ItemID, so each call rewrites the whole row.
            ' To change only some columns, use the ParamArray overload.
            Const strSQL As String = _
                "UPDATE [qItem] SET [ItemCode] = @ItemCode, [ItemDescription] = @ItemDescription, [ItemPrice] = @ItemPrice, " & _
                "[ItemNote] = @ItemNote, [ItemIsActive] = @ItemIsActive, [CompanyID] = @CompanyID, [WarrantyID] = @WarrantyID, [LeadTimeID] = @LeadTimeID, " & _
                "[ItemIsTaxable] = @ItemIsTaxable, [ItemTypeID] = @ItemTypeID, [ItemImage] = @ItemImage, [ItemBrochureLink] = @ItemBrochureLink" & _
                " WHERE [ItemID] = @ItemID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds. A statement running longer than 30 seconds fails with
                ' a SqlException, which the catch below wraps.
                scCommand.CommandTimeout = 30

                ' Each parameter gets an explicit SqlDbType rather than an inferred one, so the
                ' price is sent as Money and the two flags as Bit whatever the .NET type.
                scCommand.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = lngItemID
                scCommand.Parameters.Add("@ItemCode", SqlDbType.VarChar).Value = strItemCode
                scCommand.Parameters.Add("@ItemDescription", SqlDbType.VarChar).Value = strItemDescription
                scCommand.Parameters.Add("@ItemPrice", SqlDbType.Money).Value = decItemPrice
                scCommand.Parameters.Add("@ItemNote", SqlDbType.VarChar).Value = strItemNote
                scCommand.Parameters.Add("@ItemIsActive", SqlDbType.Bit).Value = blnItemIsActive
                scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = lngWarrantyID
                scCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = lngLeadTimeID
                scCommand.Parameters.Add("@ItemIsTaxable", SqlDbType.Bit).Value = blnItemIsTaxable
                ' Only ItemTypeID, ItemImage and ItemBrochureLink have an explicit path to SQL
                ' NULL. An empty Long?, a Nothing byte array or a Nothing string becomes
                ' DBNull.Value; anything else is sent as given.
                If Not lngItemTypeID.HasValue Then
                    scCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = lngItemTypeID
                End If
                If abytItemImage Is Nothing Then
                    scCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = abytItemImage
                End If
                If strItemBrochureLink Is Nothing Then
                    scCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = strItemBrochureLink
                End If

                scCommand.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' A bare Throw keeps the abort a ThreadAbortException. Without this handler, the
            ' general catch below would turn it into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other failure, from a closed connection to a constraint violation, is wrapped
            ' with the method name and table in the message, and the original is kept as
            ' InnerException.
            Throw New ApplicationException("clsDbqItem.Update: Error updating record in table ""qItem"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Performs the same full-row update as the typed overload, but every value, ItemID included,
    ''' is read from the row by the clsDbqItem field-name constants. Whatever the row holds in a
    ''' column, including DBNull, is passed straight to the parameter.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrqItem)
        Try
            Const strSQL As String = _
                "UPDATE [qItem] SET [ItemCode] = @ItemCode, [ItemDescription] = @ItemDescription, [ItemPrice] = @ItemPrice, " & _
                "[ItemNote] = @ItemNote, [ItemIsActive] = @ItemIsActive, [CompanyID] = @CompanyID, [WarrantyID] = @WarrantyID, [LeadTimeID] = @LeadTimeID, " & _
                "[ItemIsTaxable] = @ItemIsTaxable, [ItemTypeID] = @ItemTypeID, [ItemImage] = @ItemImage, [ItemBrochureLink] = @ItemBrochureLink" & _
                " WHERE [ItemID] = @ItemID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' The row's own ItemID selects the target. Changing that column in the row before
                ' the call redirects the update to a different record.
                scCommand.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = drRow(clsDbqItem.FieldNameItemID)
                scCommand.Parameters.Add("@ItemCode", SqlDbType.VarChar).Value = drRow(clsDbqItem.FieldNameItemCode)
                scCommand.Parameters.Add("@ItemDescription", SqlDbType.VarChar).Value = drRow(clsDbqItem.FieldNameItemDescription)
                scCommand.Parameters.Add("@ItemPrice", SqlDbType.Money).Value = drRow(clsDbqItem.FieldNameItemPrice)
                scCommand.Parameters.Add("@ItemNote", SqlDbType.VarChar).Value = drRow(clsDbqItem.FieldNameItemNote)
                scCommand.Parameters.Add("@ItemIsActive", SqlDbType.Bit).Value = drRow(clsDbqItem.FieldNameItemIsActive)
                scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(clsDbqItem.FieldNameCompanyID)
                scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = drRow(clsDbqItem.FieldNameWarrantyID)
                scCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = drRow(clsDbqItem.FieldNameLeadTimeID)
                scCommand.Parameters.Add("@ItemIsTaxable", SqlDbType.Bit).Value = drRow(clsDbqItem.FieldNameItemIsTaxable)
                scCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = drRow(clsDbqItem.FieldNameItemTypeID)
                scCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = drRow(clsDbqItem.FieldNameItemImage)
                scCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = drRow(clsDbqItem.FieldNameItemBrochureLink)

                scCommand.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.Update: Error updating record in table ""qItem"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngItemID As Long, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim asFields As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                ' The '@' check runs before any SQL is built, so a malformed name fails with its
                ' own message (then wrapped by the catch below) instead of producing broken SQL.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With an empty aspParams the SET list is empty. The server rejects the resulting text
            ' "UPDATE [qItem] SET  WHERE ...", and the error surfaces as the wrapped
            ' ApplicationException.
            strSQL = "UPDATE [qItem] SET " & String.Join(", ", asFields.ToArray()) & " WHERE [ItemID] = @ItemID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' ItemID is added separately from the caller's parameters and fixed to BigInt. The
                ' caller's parameters keep whatever types and values they were built with.
                scCommand.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = lngItemID
                ' The caller's SqlParameter objects themselves are attached to this command. Their
                ' names match the SET placeholders because those placeholders were generated from
                ' the same names in the loop above.
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.Update: Error updating record in table ""qItem"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional counterpart of the first typed overload, with identical SQL and NULL handling.
    ''' The command is enlisted in stTransaction, which must belong to scConnection, so the change
    ''' commits or rolls back with it.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngItemID As Long,
        ByVal strItemCode As String, ByVal strItemDescription As String, ByVal decItemPrice As Decimal, ByVal strItemNote As String, ByVal blnItemIsActive As Boolean,
        ByVal lngCompanyID As Long, ByVal lngWarrantyID As Long, ByVal lngLeadTimeID As Long, ByVal blnItemIsTaxable As Boolean, ByVal lngItemTypeID As Long?,
        ByVal abytItemImage() As Byte, ByVal strItemBrochureLink As String)
        Try
            Const strSQL As String = _
                "UPDATE [qItem] SET [ItemCode] = @ItemCode, [ItemDescription] = @ItemDescription, [ItemPrice] = @ItemPrice, " & _
                "[ItemNote] = @ItemNote, [ItemIsActive] = @ItemIsActive, [CompanyID] = @CompanyID, [WarrantyID] = @WarrantyID, [LeadTimeID] = @LeadTimeID, " & _
                "[ItemIsTaxable] = @ItemIsTaxable, [ItemTypeID] = @ItemTypeID, [ItemImage] = @ItemImage, [ItemBrochureLink] = @ItemBrochureLink" & _
                " WHERE [ItemID] = @ItemID"

            ' ADO.NET refuses to run a command on a connection with a pending local transaction
            ' unless the command carries that transaction. That is why stTransaction is passed to
            ' the constructor.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = lngItemID
                scCommand.Parameters.Add("@ItemCode", SqlDbType.VarChar).Value = strItemCode
                scCommand.Parameters.Add("@ItemDescription", SqlDbType.VarChar).Value = strItemDescription
                scCommand.Parameters.Add("@ItemPrice", SqlDbType.Money).Value = decItemPrice
                scCommand.Parameters.Add("@ItemNote", SqlDbType.VarChar).Value = strItemNote
                scCommand.Parameters.Add("@ItemIsActive", SqlDbType.Bit).Value = blnItemIsActive
                scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = lngWarrantyID
                scCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = lngLeadTimeID
                scCommand.Parameters.Add("@ItemIsTaxable", SqlDbType.Bit).Value = blnItemIsTaxable
                ' ItemTypeID, ItemImage and ItemBrochureLink map empty or Nothing to DBNull.Value,
                ' the same way as in the non-transactional overload.
                If Not lngItemTypeID.HasValue Then
                    scCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = lngItemTypeID
                End If
                If abytItemImage Is Nothing Then
                    scCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = abytItemImage
                End If
                If strItemBrochureLink Is Nothing Then
                    scCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = strItemBrochureLink
                End If

                ' The change becomes durable only when the caller commits stTransaction; a
                ' rollback undoes it.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.Update: Error updating record in table ""qItem"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update inside the caller's transaction. Values, including the target ItemID, are
    ''' read from the row by the field-name constants exactly as in the non-transactional row
    ''' overload.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrqItem)
        Try
            Const strSQL As String = _
                "UPDATE [qItem] SET [ItemCode] = @ItemCode, [ItemDescription] = @ItemDescription, [ItemPrice] = @ItemPrice, " & _
                "[ItemNote] = @ItemNote, [ItemIsActive] = @ItemIsActive, [CompanyID] = @CompanyID, [WarrantyID] = @WarrantyID, [LeadTimeID] = @LeadTimeID, " & _
                "[ItemIsTaxable] = @ItemIsTaxable, [ItemTypeID] = @ItemTypeID, [ItemImage] = @ItemImage, [ItemBrochureLink] = @ItemBrochureLink" & _
                " WHERE [ItemID] = @ItemID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = drRow(clsDbqItem.FieldNameItemID)
                scCommand.Parameters.Add("@ItemCode", SqlDbType.VarChar).Value = drRow(clsDbqItem.FieldNameItemCode)
                scCommand.Parameters.Add("@ItemDescription", SqlDbType.VarChar).Value = drRow(clsDbqItem.FieldNameItemDescription)
                scCommand.Parameters.Add("@ItemPrice", SqlDbType.Money).Value = drRow(clsDbqItem.FieldNameItemPrice)
                scCommand.Parameters.Add("@ItemNote", SqlDbType.VarChar).Value = drRow(clsDbqItem.FieldNameItemNote)
                scCommand.Parameters.Add("@ItemIsActive", SqlDbType.Bit).Value = drRow(clsDbqItem.FieldNameItemIsActive)
                scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(clsDbqItem.FieldNameCompanyID)
                scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = drRow(clsDbqItem.FieldNameWarrantyID)
                scCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = drRow(clsDbqItem.FieldNameLeadTimeID)
                scCommand.Parameters.Add("@ItemIsTaxable", SqlDbType.Bit).Value = drRow(clsDbqItem.FieldNameItemIsTaxable)
                scCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = drRow(clsDbqItem.FieldNameItemTypeID)
                scCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = drRow(clsDbqItem.FieldNameItemImage)
                scCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = drRow(clsDbqItem.FieldNameItemBrochureLink)

                scCommand.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.Update: Error updating record in table ""qItem"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Partial-column update inside the caller's transaction. It builds its SET list from parameter
    ''' names the same way as the non-transactional ParamArray overload.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngItemID As Long, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim asFields As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Parameters "@ItemNote" and "@ItemIsActive" produce "[ItemNote] = @ItemNote,
                ' [ItemIsActive] = @ItemIsActive". TrimStart strips '@' only from the front of the
                ' name.
                asFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            strSQL = "UPDATE [qItem] SET " & String.Join(", ", asFields.ToArray()) & " WHERE [ItemID] = @ItemID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@ItemID", SqlDbType.BigInt).Value = lngItemID
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.Update: Error updating record in table ""qItem"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row of an unfiltered SELECT over the whole table, or Nothing when qItem
    ''' has no rows. With no ORDER BY, SQL Server does not define which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrqItem
        Dim drReturn As clsDrqItem = Nothing

        Try
            Const strSQL As String = _
                "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], " & _
                "[ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink]" & _
                " FROM [qItem]"

            ' The read functions own their connection, unlike the Update overloads. They open one
            ' from g_strConnectionString, and the Using block disposes it even when an exception
            ' escapes.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtqItem
                            ' Fill loads every row the query returns into the typed table; only
                            ' the first is kept.
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drReturn = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataRow: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrqItem
        Dim drReturn As clsDrqItem = Nothing

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim asFields As New List(Of String)

            strSQL = _
                "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], " & _
                "[ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink]" & _
                " FROM [qItem]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends of the name to form the column name.
                asFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Join is the Visual Basic string function, taking the array first and the delimiter
            ' second. Conditions are combined with AND, so a row must satisfy all of them.
            If asFields.Count > 0 Then strSQL &= " WHERE " & Join(asFields.ToArray, " AND ")

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The parameters are bound before Fill executes the command, supplying a value
                    ' for each placeholder in the WHERE clause.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtqItem
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drReturn = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataRow: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrqItem
        Dim drReturn As clsDrqItem = Nothing

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim asFields As New List(Of String)

            strSQL = _
                "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], " & _
                "[ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink]" & _
                " FROM [qItem]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TypeOf tests the runtime value. Nothing and DBNull.Value are not String, so they
                ' fall to the equality branch, as do numbers and booleans.
                If TypeOf (spParam.Value) Is String Then
                    asFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If asFields.Count > 0 Then strSQL &= " WHERE " & Join(asFields.ToArray, " AND ")

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtqItem
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drReturn = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataRow: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' Fetches the row whose ItemID equals lngItemID, or Nothing when none matches. If several rows
    ''' matched, only the first would be returned.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngItemID As Long) As clsDrqItem
        Dim drReturn As clsDrqItem = Nothing

        Try
            Const strSQL As String = _
                "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], " & _
                "[ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink]" & _
                " FROM [qItem]" & _
                " WHERE [ItemID] = @ItemID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the Long argument, which maps to
                    ' BigInt. This matches the explicit type the Update overloads give @ItemID.
                    scCommand.Parameters.AddWithValue("@ItemID", lngItemID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtqItem
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drReturn = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataRow: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' Returns every row of qItem in a new typed table. When qItem has no rows the table is empty
    ''' rather than Nothing; an error throws instead of returning.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtqItem
        Dim dtReturn As clsDtqItem

        Try
            Const strSQL As String = _
                "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], " & _
                "[ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink]" & _
                " FROM [qItem]"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' The table is created inside the Using blocks but is not itself disposed,
                        ' because it is the return value and the caller takes it over.
                        dtReturn = New clsDtqItem
                        sdaAdapter.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns all rows ordered by strOrderBy. ORDER BY cannot take its column list as a SQL
    ''' parameter, so the clause is concatenated into the text, and the regex check limits what may
    ''' appear there.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtqItem
        Dim dtReturn As clsDtqItem

        Try
            Dim strSQL As String
            ' One sort term: one of the thirteen column names, optionally in square brackets,
            ' optionally followed by whitespace and ASC or DESC.
            Const strSortColumn As String = _
                "\[?(ItemID|ItemCode|ItemDescription|ItemPrice|ItemNote|ItemIsActive|CompanyID|WarrantyID|LeadTimeID|ItemIsTaxable|ItemTypeID|ItemImage|ItemBrochureLink)\]?(\s+(ASC|DESC))?"

            ' The anchored pattern accepts one or more terms separated by commas, with optional
            ' surrounding whitespace, and ignores case. "itemprice desc, [ItemCode]" passes. An
            ' empty string fails because at least one term is required, and "ItemPrice DESC NULLS"
            ' fails because nothing else may follow a term.
            If Not Regex.IsMatch(strOrderBy, "^\s*" & strSortColumn & "(\s*,\s*" & strSortColumn & ")*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' strOrderBy is appended verbatim, so the accepted casing and brackets reach the
            ' server unchanged.
            strSQL = _
                "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], " & _
                "[ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink]" & _
                " FROM [qItem] ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dtReturn = New clsDtqItem
                        sdaAdapter.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapped message carries the original exception text and keeps the exception
            ' itself as InnerException.
            Throw New ApplicationException("clsDbqItem.GetDataTable: Error retrieving data from table ""qItem"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

End Class
