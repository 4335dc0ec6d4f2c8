' Reads and writes rows of the qQuoteSection table with parameterized SqlClient commands, using
' the same column names, SQL types and 30-second command timeout in every method. The inserts and
' several update overloads take the caller's connection, and sometimes its transaction, so they
' can run inside a larger unit of work. The other updates and GetDataRow open and dispose a
' connection of their own from g_strConnectionString. Row-based overloads copy values straight out
' of a clsDrqQuoteSection, whose null columns arrive as DBNull, while value-based overloads turn
' Nothing into DBNull themselves. Every method lets a thread abort pass through unchanged and
' wraps any other failure in an ApplicationException that names the method and table and keeps the
' original as InnerException.
Option Explicit On
Option Strict On

Partial Friend NotInheritable Class clsDbqQuoteSection

#Region "Field Name Constants"
#End Region

#Region "Insert Data"
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrqQuoteSection)
        '##########################################################################
        '# Insert record into table
        '##########################################################################
        Try

            '## Compose query string
            Const strQuery As String = "INSERT INTO [qQuoteSection] " & _
                                       "([QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice]" & _
                                       ") VALUES (" & _
                                       "@QuoteID, @QuoteSectionDesc, @QuoteSectionSubTotal, @QuoteSectionCode, @HideQuoteItemPrice" & _
                                       ")"
            '## Create command object
            Using objCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
                '## Set command timeout
                objCommand.CommandTimeout = 30
                '## Add parameters
                objCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
                ' Values are read from the row as Objects, so a null column reaches the parameter
                ' as DBNull.Value and is stored as NULL; no Nothing check is needed here.
                objCommand.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = drRow(FieldNameQuoteSectionDesc)
                ' The parameter is declared as Money, which keeps four places after the decimal
                ' point, so values with more places are not stored exactly.
                objCommand.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = drRow(FieldNameQuoteSectionSubTotal)
                ' No Size is set on this NChar parameter, so SqlClient infers the length from the
                ' value passed.
                objCommand.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = drRow(FieldNameQuoteSectionCode)
                ' The row's Boolean is sent as a Bit: True is stored as 1 and False as 0.
                objCommand.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = drRow(FieldNameHideQuoteItemPrice)
                '## Execute command
                objCommand.ExecuteNonQuery()
            End Using

            '## Get identity
            Using objCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                '## Set command timeout
                objCommand.CommandTimeout = 30
                '## Execute query
                drRow(FieldNameQuoteSectionID) = objCommand.ExecuteScalar()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Caught before the general handler so a ThreadAbortException keeps its own type
            ' instead of being wrapped in an ApplicationException.
            Throw

        Catch exError As Exception
            '## Throw error
            Throw New ApplicationException("clsDbqQuoteSection.InsertAutoKeys: Error inserting record to table ""qQuoteSection"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a row using the QuoteSectionID already held in drRow instead of a server-generated
    ''' key, so the caller must supply a key that is not already in use. Nothing is read back
    ''' afterwards. Runs on the caller's open connection within its transaction.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrqQuoteSection)
        '##########################################################################
        '# Insert record into table
        '##########################################################################
        Try

            '## Compose query string
            Const strQuery As String = "INSERT INTO [qQuoteSection] " & _
                                       "([QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice]" & _
                                       ") VALUES (" & _
                                       "@QuoteSectionID, @QuoteID, @QuoteSectionDesc, @QuoteSectionSubTotal, @QuoteSectionCode, @HideQuoteItemPrice" & _
                                       ")"
            '## Create command object
            Using objCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
                '## Set command timeout
                objCommand.CommandTimeout = 30
                '## Add parameters
                objCommand.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteSectionID)
                ' Parameters are bound by name, so the order of these Add calls does not have to
                ' follow the column list in the INSERT text.
                objCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
                objCommand.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = drRow(FieldNameQuoteSectionDesc)
                objCommand.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = drRow(FieldNameQuoteSectionSubTotal)
                objCommand.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = drRow(FieldNameQuoteSectionCode)
                ' As with the other columns, a null in the row is passed on as DBNull and becomes
                ' NULL in the table.
                objCommand.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = drRow(FieldNameHideQuoteItemPrice)
                '## Execute command
                objCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped; any other error becomes an
            ' ApplicationException carrying the original as InnerException.
            Throw

        Catch exError As Exception
            '## Throw error
            Throw New ApplicationException("clsDbqQuoteSection.Insert: Error inserting record to table ""qQuoteSection"": " & exError.Message, exError)
        End Try
    End Sub
#End Region

#Region "Update Data"
    ''' <summary>
    ''' Overwrites every non-key column of the row identified by lngQuoteSectionID with the values
    ''' given. It opens and disposes its own connection, so it cannot take part in a caller's
    ''' transaction. If no row has that ID, the UPDATE affects zero rows and the method returns
    ''' normally, because the count from ExecuteNonQuery is discarded.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngQuoteSectionID As Long, ByVal lngQuoteID As Long?, ByVal strQuoteSectionDesc As String, ByVal decQuoteSectionSubTotal As Decimal?, ByVal strQuoteSectionCode As String, ByVal blnHideQuoteItemPrice As Boolean)
        '##########################################################################
        '# Update record
        '##########################################################################
        Try

            '## Compose query string
            Const strQuery As String = "UPDATE [qQuoteSection] SET " & _
                                       "[QuoteID] = @QuoteID, [QuoteSectionDesc] = @QuoteSectionDesc, [QuoteSectionSubTotal] = @QuoteSectionSubTotal, [QuoteSectionCode] = @QuoteSectionCode, [HideQuoteItemPrice] = @HideQuoteItemPrice" & _
                                       " WHERE [QuoteSectionID] = @QuoteSectionID"
            '## Create connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                '## Open connection
                scConnection.Open()
                '## Create command object
                Using objCommand As New SqlClient.SqlCommand(strQuery, scConnection)
                    '## Set command timeout
                    objCommand.CommandTimeout = 30
                    '## Add parameters
                    objCommand.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = lngQuoteSectionID
                    ' A parameter whose Value is Nothing is not sent to the server at all, and the
                    ' statement then fails for a missing parameter. Mapping Nothing to
                    ' DBNull.Value sends an explicit NULL instead.
                    If lngQuoteID Is Nothing Then
                        objCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        ' Assigning the Long? boxes its underlying Long, because a nullable that
                        ' has a value boxes as the plain value type.
                        objCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
                    End If
                    ' An empty string is not Nothing and is stored as an empty string; only
                    ' Nothing produces NULL.
                    If strQuoteSectionDesc Is Nothing Then
                        objCommand.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        objCommand.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = strQuoteSectionDesc
                    End If
                    ' For example, Nothing stores NULL while 0D stores a zero subtotal, so a
                    ' caller clearing the value must pass Nothing rather than zero.
                    If decQuoteSectionSubTotal Is Nothing Then
                        objCommand.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = DBNull.Value
                    Else
                        objCommand.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = decQuoteSectionSubTotal
                    End If
                    ' The same Nothing-to-NULL rule applies to the section code, which is sent as
                    ' NChar.
                    If strQuoteSectionCode Is Nothing Then
                        objCommand.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = DBNull.Value
                    Else
                        objCommand.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = strQuoteSectionCode
                    End If
                    ' The Boolean is not nullable, so this column always receives 0 or 1 and
                    ' cannot be set to NULL through this overload.
                    objCommand.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = blnHideQuoteItemPrice
                    '## Execute command
                    objCommand.ExecuteNonQuery()
                End Using
                '## Close connection
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Re-raised unchanged, as in the other methods, so an abort is never reported as an
            ' update error.
            Throw

        Catch exError As Exception
            '## Throw error
            Throw New ApplicationException("clsDbqQuoteSection.Update: Error updating record in table ""qQuoteSection"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same full-column UPDATE as the value-based overload, but reads every value from
    ''' drRow, including the key used in the WHERE clause. It opens its own connection, so it runs
    ''' outside any caller transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrqQuoteSection)
        '##########################################################################
        '# Update record
        '##########################################################################
        Try

            '## Compose query string
            Const strQuery As String = "UPDATE [qQuoteSection] SET " & _
                                       "[QuoteID] = @QuoteID, [QuoteSectionDesc] = @QuoteSectionDesc, [QuoteSectionSubTotal] = @QuoteSectionSubTotal, [QuoteSectionCode] = @QuoteSectionCode, [HideQuoteItemPrice] = @HideQuoteItemPrice" & _
                                       " WHERE [QuoteSectionID] = @QuoteSectionID"
            '## Create connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                '## Open connection
                scConnection.Open()
                '## Create command object
                Using objCommand As New SqlClient.SqlCommand(strQuery, scConnection)
                    '## Set command timeout
                    objCommand.CommandTimeout = 30
                    '## Add parameters
                    objCommand.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteSectionID)
                    ' Null columns in the row already read back as DBNull.Value, so values pass
                    ' straight through without the Nothing checks the value-based overloads need.
                    objCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
                    objCommand.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = drRow(FieldNameQuoteSectionDesc)
                    objCommand.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = drRow(FieldNameQuoteSectionSubTotal)
                    objCommand.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = drRow(FieldNameQuoteSectionCode)
                    ' The row's Boolean column is copied as is; if it holds DBNull, NULL is
                    ' written, unlike the value-based overloads.
                    objCommand.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = drRow(FieldNameHideQuoteItemPrice)
                    '## Execute command
                    objCommand.ExecuteNonQuery()
                End Using
                '## Close connection
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts propagate unwrapped; other failures are wrapped with the method and
            ' table name.
            Throw

        Catch exError As Exception
            '## Throw error
            Throw New ApplicationException("clsDbqQuoteSection.Update: Error updating record in table ""qQuoteSection"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the columns named by the supplied parameters, using its own connection. Each
    ''' parameter name without its leading @ must equal a column name, because that name serves as
    ''' both the SET target and the value placeholder.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngQuoteSectionID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        '##########################################################################
        '# Update record
        '##########################################################################
        Try

            '## Validate and build fields
            Dim aFields As New List(Of String)
            ' Example: parameters "@QuoteSectionDesc" and "@HideQuoteItemPrice" give UPDATE
            ' [qQuoteSection] SET [QuoteSectionDesc] = @QuoteSectionDesc, [HideQuoteItemPrice] =
            ' @HideQuoteItemPrice WHERE [QuoteSectionID] = @QuoteSectionID.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Checked before any SQL is built or a connection is opened, so a badly named
                ' parameter fails before anything reaches the server; the exception is then caught
                ' below and wrapped with the method name.
                If Not spParam.ParameterName.StartsWith("@") Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                ' TrimStart removes every leading @ character, not just one. The bracketed name is
                ' copied verbatim from the parameter name, so it must match an existing column
                ' exactly.
                aFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            '## Compose query string
            Dim strQuery As String = "UPDATE [qQuoteSection] SET " & String.Join(", ", aFields.ToArray) & " WHERE [QuoteSectionID] = @QuoteSectionID"
            '## Create connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                '## Open connection
                scConnection.Open()
                '## Create command object
                Using objCommand As New SqlClient.SqlCommand(strQuery, scConnection)
                    '## Set command timeout
                    objCommand.CommandTimeout = 30
                    '## Add parameters
                    objCommand.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = lngQuoteSectionID
                    ' The caller's parameter objects are added themselves, not copies. SqlClient
                    ' rejects a SqlParameter that already belongs to another command's collection,
                    ' so each call needs newly created parameters.
                    objCommand.Parameters.AddRange(aspParams)
                    '## Execute command
                    objCommand.ExecuteNonQuery()
                End Using
                '## Close connection
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Aborts pass through; anything else, including the name-check exception above, is
            ' wrapped.
            Throw

        Catch exError As Exception
            '## Throw error
            Throw New ApplicationException("clsDbqQuoteSection.Update: Error updating record in table ""qQuoteSection"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Value-based full update on a connection the caller supplies, which must already be open; the
    ''' method neither opens nor closes it, so several calls can share one connection. No
    ''' transaction is assigned, so if the connection has a pending local transaction SqlClient
    ''' refuses to run the command; the overload that takes stTransaction covers that case.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngQuoteSectionID As Long, ByVal lngQuoteID As Long?, ByVal strQuoteSectionDesc As String, ByVal decQuoteSectionSubTotal As Decimal?, ByVal strQuoteSectionCode As String, ByVal blnHideQuoteItemPrice As Boolean)
        '##########################################################################
        '# Update record
        '##########################################################################
        Try

            '## Compose query string
            Const strQuery As String = "UPDATE [qQuoteSection] SET " & _
                                       "[QuoteID] = @QuoteID, [QuoteSectionDesc] = @QuoteSectionDesc, [QuoteSectionSubTotal] = @QuoteSectionSubTotal, [QuoteSectionCode] = @QuoteSectionCode, [HideQuoteItemPrice] = @HideQuoteItemPrice" & _
                                       " WHERE [QuoteSectionID] = @QuoteSectionID"
            '## Create command object
            Using objCommand As New SqlClient.SqlCommand(strQuery, scConnection)
                '## Set command timeout
                objCommand.CommandTimeout = 30
                '## Add parameters
                objCommand.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = lngQuoteSectionID
                ' Nothing becomes DBNull.Value here for the same reason as in the
                ' connection-owning overload: a parameter left at Nothing is not sent at all.
                If lngQuoteID Is Nothing Then
                    objCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    objCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
                End If
                If strQuoteSectionDesc Is Nothing Then
                    objCommand.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    objCommand.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = strQuoteSectionDesc
                End If
                ' A Decimal? with a value boxes as a plain Decimal, which the Money parameter
                ' accepts.
                If decQuoteSectionSubTotal Is Nothing Then
                    objCommand.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = DBNull.Value
                Else
                    objCommand.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = decQuoteSectionSubTotal
                End If
                If strQuoteSectionCode Is Nothing Then
                    objCommand.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = DBNull.Value
                Else
                    objCommand.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = strQuoteSectionCode
                End If
                ' Always written as 0 or 1, because the argument cannot be Nothing.
                objCommand.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = blnHideQuoteItemPrice
                '## Execute command
                objCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Unwrapped rethrow keeps abort handling consistent with the other methods.
            Throw

        Catch exError As Exception
            '## Throw error
            Throw New ApplicationException("clsDbqQuoteSection.Update: Error updating record in table ""qQuoteSection"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based full update on the caller's open connection without a transaction; the connection
    ''' stays open afterwards for the caller to reuse or close.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrqQuoteSection)
        '##########################################################################
        '# Update record
        '##########################################################################
        Try

            '## Compose query string
            Const strQuery As String = "UPDATE [qQuoteSection] SET " & _
                                       "[QuoteID] = @QuoteID, [QuoteSectionDesc] = @QuoteSectionDesc, [QuoteSectionSubTotal] = @QuoteSectionSubTotal, [QuoteSectionCode] = @QuoteSectionCode, [HideQuoteItemPrice] = @HideQuoteItemPrice" & _
                                       " WHERE [QuoteSectionID] = @QuoteSectionID"
            '## Create command object
            Using objCommand As New SqlClient.SqlCommand(strQuery, scConnection)
                '## Set command timeout
                objCommand.CommandTimeout = 30
                '## Add parameters
                objCommand.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteSectionID)
                ' Row values, DBNull included, are passed through as read.
                objCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
                objCommand.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = drRow(FieldNameQuoteSectionDesc)
                objCommand.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = drRow(FieldNameQuoteSectionSubTotal)
                objCommand.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = drRow(FieldNameQuoteSectionCode)
                objCommand.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = drRow(FieldNameHideQuoteItemPrice)
                '## Execute command
                objCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Aborts propagate unchanged; other errors are wrapped with context.
            Throw

        Catch exError As Exception
            '## Throw error
            Throw New ApplicationException("clsDbqQuoteSection.Update: Error updating record in table ""qQuoteSection"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Partial update on the caller's open connection, building the SET list the same way as the
    ''' connection-owning partial overload and leaving unnamed columns at their stored values.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngQuoteSectionID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        '##########################################################################
        '# Update record
        '##########################################################################
        Try

            '## Validate and build fields
            Dim aFields As New List(Of String)
            ' Every parameter is checked before the command exists, so one bad name cancels the
            ' whole update and nothing is sent.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                ' Example: "@QuoteSectionSubTotal" gives "[QuoteSectionSubTotal] =
                ' @QuoteSectionSubTotal"; the pieces are then joined with ", ".
                aFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            '## Compose query string
            Dim strQuery As String = "UPDATE [qQuoteSection] SET " & String.Join(", ", aFields.ToArray) & " WHERE [QuoteSectionID] = @QuoteSectionID"
            '## Create command object
            Using objCommand As New SqlClient.SqlCommand(strQuery, scConnection)
                '## Set command timeout
                objCommand.CommandTimeout = 30
                '## Add parameters
                objCommand.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = lngQuoteSectionID
                ' @QuoteSectionID is added before the caller's parameters, so the WHERE
                ' placeholder is bound to lngQuoteSectionID.
                objCommand.Parameters.AddRange(aspParams)
                '## Execute command
                objCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts are not wrapped.
            Throw

        Catch exError As Exception
            '## Throw error
            Throw New ApplicationException("clsDbqQuoteSection.Update: Error updating record in table ""qQuoteSection"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Value-based full update that joins the caller's transaction, so the change is committed or
    ''' rolled back with the rest of that transaction. stTransaction must belong to scConnection,
    ''' and the connection must be open.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngQuoteSectionID As Long, ByVal lngQuoteID As Long?, ByVal strQuoteSectionDesc As String, ByVal decQuoteSectionSubTotal As Decimal?, ByVal strQuoteSectionCode As String, ByVal blnHideQuoteItemPrice As Boolean)
        '##########################################################################
        '# Update record
        '##########################################################################
        Try

            '## Compose query string
            Const strQuery As String = "UPDATE [qQuoteSection] SET " & _
                                       "[QuoteID] = @QuoteID, [QuoteSectionDesc] = @QuoteSectionDesc, [QuoteSectionSubTotal] = @QuoteSectionSubTotal, [QuoteSectionCode] = @QuoteSectionCode, [HideQuoteItemPrice] = @HideQuoteItemPrice" & _
                                       " WHERE [QuoteSectionID] = @QuoteSectionID"
            '## Create command object
            Using objCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
                '## Set command timeout
                objCommand.CommandTimeout = 30
                '## Add parameters
                objCommand.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = lngQuoteSectionID
                ' A missing QuoteID is sent as an explicit NULL rather than omitted.
                If lngQuoteID Is Nothing Then
                    objCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    objCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
                End If
                ' Only Nothing yields NULL; an empty description is stored as an empty string.
                If strQuoteSectionDesc Is Nothing Then
                    objCommand.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    objCommand.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = strQuoteSectionDesc
                End If
                ' Nothing clears the subtotal to NULL, while zero stores 0.
                If decQuoteSectionSubTotal Is Nothing Then
                    objCommand.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = DBNull.Value
                Else
                    objCommand.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = decQuoteSectionSubTotal
                End If
                ' The code follows the same Nothing-to-DBNull mapping as the other nullable
                ' arguments.
                If strQuoteSectionCode Is Nothing Then
                    objCommand.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = DBNull.Value
                Else
                    objCommand.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = strQuoteSectionCode
                End If
                ' Non-nullable, so this column always gets 0 or 1.
                objCommand.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = blnHideQuoteItemPrice
                '## Execute command
                objCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Aborts pass through; the caller stays responsible for rolling back the transaction
            ' after any error.
            Throw

        Catch exError As Exception
            '## Throw error
            Throw New ApplicationException("clsDbqQuoteSection.Update: Error updating record in table ""qQuoteSection"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based full update inside the caller's transaction. A row filled in by InsertAutoKeys
    ''' already holds its generated key in FieldNameQuoteSectionID, so it can be updated here within
    ''' the same transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrqQuoteSection)
        '##########################################################################
        '# Update record
        '##########################################################################
        Try

            '## Compose query string
            Const strQuery As String = "UPDATE [qQuoteSection] SET " & _
                                       "[QuoteID] = @QuoteID, [QuoteSectionDesc] = @QuoteSectionDesc, [QuoteSectionSubTotal] = @QuoteSectionSubTotal, [QuoteSectionCode] = @QuoteSectionCode, [HideQuoteItemPrice] = @HideQuoteItemPrice" & _
                                       " WHERE [QuoteSectionID] = @QuoteSectionID"
            '## Create command object
            Using objCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
                '## Set command timeout
                objCommand.CommandTimeout = 30
                '## Add parameters
                objCommand.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteSectionID)
                ' Values, including DBNull, are copied from the row as read.
                objCommand.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
                objCommand.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = drRow(FieldNameQuoteSectionDesc)
                objCommand.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = drRow(FieldNameQuoteSectionSubTotal)
                objCommand.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = drRow(FieldNameQuoteSectionCode)
                objCommand.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = drRow(FieldNameHideQuoteItemPrice)
                '## Execute command
                objCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Errors are wrapped but the transaction is left as is for the caller to roll back.
            Throw

        Catch exError As Exception
            '## Throw error
            Throw New ApplicationException("clsDbqQuoteSection.Update: Error updating record in table ""qQuoteSection"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Partial update inside the caller's transaction; only the named columns change and the rest
    ''' keep their stored values.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngQuoteSectionID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        '##########################################################################
        '# Update record
        '##########################################################################
        Try

            '## Validate and build fields
            Dim aFields As New List(Of String)
            ' Each parameter becomes one SET item, so two parameters produce two items separated
            ' by a comma.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName))
                aFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            '## Compose query string
            Dim strQuery As String = "UPDATE [qQuoteSection] SET " & String.Join(", ", aFields.ToArray) & " WHERE [QuoteSectionID] = @QuoteSectionID"
            '## Create command object
            Using objCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
                '## Set command timeout
                objCommand.CommandTimeout = 30
                '## Add parameters
                objCommand.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = lngQuoteSectionID
                ' These must be newly created parameter objects, because one held by an earlier
                ' command's collection is rejected.
                objCommand.Parameters.AddRange(aspParams)
                '## Execute command
                objCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Aborts propagate unchanged; the transaction's fate is left to the caller.
            Throw

        Catch exError As Exception
            '## Throw error
            Throw New ApplicationException("clsDbqQuoteSection.Update: Error updating record in table ""qQuoteSection"": " & exError.Message, exError)
        End Try
    End Sub
#End Region

#Region "Get Data"
    ''' <summary>
    ''' Returns the first row of a select over the whole qQuoteSection table as a typed
    ''' clsDrqQuoteSection, or Nothing when the table is empty. The query has no WHERE or ORDER BY,
    ''' so the first row is whichever the server returns first. The DirectCast succeeds because
    ''' clsDtqQuoteSection creates clsDrqQuoteSection rows when filled.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrqQuoteSection
        '##########################################################################
        '# Return data row
        '##########################################################################
        Dim drRow As clsDrqQuoteSection = Nothing
        ' drRow is declared outside the Try so it is still in scope for the Return after the
        ' handlers.
        Try
            '## Compose query string
            Const strQuery As String = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"
            '## Create connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                '## Open connection
                scConnection.Open()
                '## Create command object
                Using objCommand As New SqlClient.SqlCommand(strQuery, scConnection)
                    '## Set command timeout
                    objCommand.CommandTimeout = 30
                    '## Create data adapter object
                    Using daAdapter As New SqlClient.SqlDataAdapter(objCommand)
                        '## Create data table object
                        Using dtData As New clsDtqQuoteSection
                            '## Fill data table
                            daAdapter.Fill(dtData)
                            '## Set data row
                            If dtData.Rows.Count > 0 Then drRow = DirectCast(dtData.Rows(0), clsDrqQuoteSection)
                        End Using
                    End Using
                End Using
                '## Close connection
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            '## Throw error
            Throw New ApplicationException("clsDbqQuoteSection.GetDataRow: Error retrieving data from table ""qQuoteSection"": " & exError.Message, exError)
        End Try
        ' Still Nothing when the table had no rows; on any error this line is not reached, because
        ' both handlers rethrow.
        Return drRow
    End Function
#End Region

End Class
