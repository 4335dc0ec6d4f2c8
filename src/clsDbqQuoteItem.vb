' Writes rows into the qQuoteItem table on SQL Server through eight insert variants. They differ
' in three ways: whether column values come as arguments or as a clsDrqQuoteItem row read by the
' field-name constants, whether the database generates the QuoteItemID key or the caller supplies
' it, and whether the method opens its own connection from g_strConnectionString or uses one the
' caller passes in. Variants that let the database generate the key run the INSERT and then SELECT
' @@Identity on the same connection. They either return the new key or write it back into the row.
' Every variant wraps failures other than thread aborts in an ApplicationException that names the
' method and keeps the original exception as the inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuoteItem

#Region " Parameters "
    ''' <summary>
    ''' Each column has a name constant and a matching SqlDbType constant. The row-based methods use
    ''' the name constants as keys into a clsDrqQuoteItem, but the SQL text spells the column names
    ''' out separately, so renaming a column means changing both places.
    ''' </summary>
    Public Const FieldNameQuoteItemID As String = "QuoteItemID"
    ''' <summary>
    ''' The SqlDbType constants record each column's type; the commands below also write these types
    ''' inline when they add parameters, so a type change has to be made in both places.
    ''' </summary>
    Public Const FieldTypeQuoteItemID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNameQuoteItemDescription As String = "QuoteItemDescription"
    Public Const FieldTypeQuoteItemDescription As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameQuoteItemPrice As String = "QuoteItemPrice"
    ''' <summary>
    ''' Prices travel as SQL money, a fixed-point type with four decimal places, which maps to
    ''' Decimal on the .NET side.
    ''' </summary>
    Public Const FieldTypeQuoteItemPrice As SqlDbType = SqlDbType.Money

    Public Const FieldNameQuoteItemQty As String = "QuoteItemQty"
    Public Const FieldTypeQuoteItemQty As SqlDbType = SqlDbType.Int

    Public Const FieldNameItemID As String = "ItemID"
    Public Const FieldTypeItemID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNameQuoteID As String = "QuoteID"
    Public Const FieldTypeQuoteID As SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' QuoteSectionID and qLeadLeadTimeID are the two key columns that the argument-based methods
    ''' take as Nullable(Of Int64), so either can be stored as NULL.
    ''' </summary>
    Public Const FieldNameQuoteSectionID As String = "QuoteSectionID"
    Public Const FieldTypeQuoteSectionID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNameqLeadLeadTimeID As String = "qLeadLeadTimeID"
    Public Const FieldTypeqLeadLeadTimeID As SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' Notes is the only string column for which the argument-based methods turn Nothing into
    ''' DBNull; QuoteItemDescription is bound exactly as passed.
    ''' </summary>
    Public Const FieldNameNotes As String = "Notes"
    Public Const FieldTypeNotes As SqlDbType = SqlDbType.VarChar
#End Region ' Parameters


#Region " CRUD Methods "
    Friend Shared Function Insert( _
            ByVal strQuoteItemDescription As String, _
            ByVal decQuoteItemPrice As Decimal, _
            ByVal intQuoteItemQty As Int32, _
            ByVal lngItemID As Int64, _
            ByVal lngQuoteID As Int64, _
            ByVal lngQuoteSectionID As System.Nullable(Of Int64), _
            ByVal lngqLeadLeadTimeID As System.Nullable(Of Int64), _
            ByVal strNotes As String) As Int64

        Try

            Dim lngQuoteItemID As Int64

            ' QuoteItemID is left out of the column list, so the database assigns it.
            Const strINSERT As String = "INSERT INTO [qQuoteItem] ([QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes]) VALUES (@QuoteItemDescription, @QuoteItemPrice, @QuoteItemQty, @ItemID, @QuoteID, @QuoteSectionID, @qLeadLeadTimeID, @Notes)"

            ' The Using disposes the connection even when a command throws, before the Catch below
            ' wraps the error.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strINSERT, scConnection)
                    ' A command that runs longer than 30 seconds is cancelled with a SqlException,
                    ' which the Catch wraps like any other failure.
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.Add("@QuoteItemDescription", System.Data.SqlDbType.VarChar).Value = strQuoteItemDescription
                    scCommand.Parameters.Add("@QuoteItemPrice", System.Data.SqlDbType.Money).Value = decQuoteItemPrice
                    scCommand.Parameters.Add("@QuoteItemQty", System.Data.SqlDbType.Int).Value = intQuoteItemQty
                    scCommand.Parameters.Add("@ItemID", System.Data.SqlDbType.BigInt).Value = lngItemID
                    scCommand.Parameters.Add("@QuoteID", System.Data.SqlDbType.BigInt).Value = lngQuoteID
                    ' A Nullable with no value is bound as DBNull.Value, which is sent as SQL
                    ' NULL. For example, Nothing stores NULL in QuoteSectionID, while a value of 7
                    ' stores 7.
                    If lngQuoteSectionID Is Nothing Then
                        scCommand.Parameters.Add("@QuoteSectionID", System.Data.SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@QuoteSectionID", System.Data.SqlDbType.BigInt).Value = lngQuoteSectionID
                    End If
                    If lngqLeadLeadTimeID Is Nothing Then
                        scCommand.Parameters.Add("@qLeadLeadTimeID", System.Data.SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@qLeadLeadTimeID", System.Data.SqlDbType.BigInt).Value = lngqLeadLeadTimeID
                    End If
                    ' A Nothing note is bound as DBNull.Value so the column receives NULL instead
                    ' of a parameter with no value.
                    If strNotes Is Nothing Then
                        scCommand.Parameters.Add("@Notes", System.Data.SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Notes", System.Data.SqlDbType.VarChar).Value = strNotes
                    End If

                    scCommand.ExecuteNonQuery()

                End Using

                ' @@Identity returns the last identity value generated in the current session, so
                ' this query must run on the same connection and after the INSERT has finished. A
                ' fresh connection would not see this insert's key.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30

                    ' SQL Server returns @@Identity as a numeric value, which arrives as a boxed
                    ' Decimal; if the insert generated 42, CLng turns it into the Int64 42. A NULL
                    ' result would come back as DBNull, make CLng throw, and be wrapped by the
                    ' Catch.
                    lngQuoteItemID = CLng(scCommand.ExecuteScalar())

                End Using

                scConnection.Close()
            End Using

            Return lngQuoteItemID

        Catch exError As Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so they are not hidden inside an
            ' ApplicationException.
            Throw

        Catch exError As Exception
            ' Every other error is wrapped with the method and table names, and the original is
            ' kept as InnerException for diagnosis.
            Throw New ApplicationException("clsDbqQuoteItem.Insert: Error inserting record to table ""qQuoteItem"": " & exError.Message, exError)

        End Try

    End Function ' Insert

    ''' <summary>
    ''' Inserts a row with a QuoteItemID chosen by the caller, on its own connection. It returns
    ''' nothing because the caller already knows the key.
    ''' </summary>
    Friend Shared Sub Insert( _
            ByVal lngQuoteItemID As Int64, _
            ByVal strQuoteItemDescription As String, _
            ByVal decQuoteItemPrice As Decimal, _
            ByVal intQuoteItemQty As Int32, _
            ByVal lngItemID As Int64, _
            ByVal lngQuoteID As Int64, _
            ByVal lngQuoteSectionID As System.Nullable(Of Int64), _
            ByVal lngqLeadLeadTimeID As System.Nullable(Of Int64), _
            ByVal strNotes As String)

        Try

            ' The batch turns IDENTITY_INSERT on for qQuoteItem, inserts with the explicit key and
            ' turns it off again. All three statements run as one command so they share one
            ' session; without the ON, SQL Server rejects an explicit value for the identity
            ' column.
            Const strINSERT As String = "SET IDENTITY_INSERT [qQuoteItem] ON; INSERT INTO [qQuoteItem] ([QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes]) VALUES (@QuoteItemID, @QuoteItemDescription, @QuoteItemPrice, @QuoteItemQty, @ItemID, @QuoteID, @QuoteSectionID, @qLeadLeadTimeID, @Notes); SET IDENTITY_INSERT [qQuoteItem] OFF"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strINSERT, scConnection)
                    scCommand.CommandTimeout = 30

                    ' SqlClient matches parameters by name, so the order they are added here does
                    ' not have to follow the column list.
                    scCommand.Parameters.Add("@QuoteItemID", System.Data.SqlDbType.BigInt).Value = lngQuoteItemID
                    scCommand.Parameters.Add("@QuoteItemDescription", System.Data.SqlDbType.VarChar).Value = strQuoteItemDescription
                    scCommand.Parameters.Add("@QuoteItemPrice", System.Data.SqlDbType.Money).Value = decQuoteItemPrice
                    scCommand.Parameters.Add("@QuoteItemQty", System.Data.SqlDbType.Int).Value = intQuoteItemQty
                    scCommand.Parameters.Add("@ItemID", System.Data.SqlDbType.BigInt).Value = lngItemID
                    scCommand.Parameters.Add("@QuoteID", System.Data.SqlDbType.BigInt).Value = lngQuoteID
                    If lngQuoteSectionID Is Nothing Then
                        scCommand.Parameters.Add("@QuoteSectionID", System.Data.SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@QuoteSectionID", System.Data.SqlDbType.BigInt).Value = lngQuoteSectionID
                    End If
                    If lngqLeadLeadTimeID Is Nothing Then
                        scCommand.Parameters.Add("@qLeadLeadTimeID", System.Data.SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@qLeadLeadTimeID", System.Data.SqlDbType.BigInt).Value = lngqLeadLeadTimeID
                    End If
                    If strNotes Is Nothing Then
                        scCommand.Parameters.Add("@Notes", System.Data.SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Notes", System.Data.SqlDbType.VarChar).Value = strNotes
                    End If

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Insert: Error inserting record to table ""qQuoteItem"": " & exError.Message, exError)

        End Try

    End Sub ' Insert

    ''' <summary>
    ''' Row-based counterpart of the key-generating Insert. It reads values from drRow through the
    ''' field-name constants and writes the generated key into the row's QuoteItemID field instead
    ''' of returning it, so the caller finds the key on the object it passed in.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
            ByVal drRow As clsDrqQuoteItem)

        Try

            Const strINSERT As String = "INSERT INTO [qQuoteItem] ([QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes]) VALUES (@QuoteItemDescription, @QuoteItemPrice, @QuoteItemQty, @ItemID, @QuoteID, @QuoteSectionID, @qLeadLeadTimeID, @Notes)"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strINSERT, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Row values are bound as they are, without the Nothing-to-DBNull mapping of
                    ' the argument-based overloads, so whatever the row holds for a field,
                    ' including DBNull.Value, is sent unchanged.
                    scCommand.Parameters.Add("@QuoteItemDescription", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameQuoteItemDescription)
                    scCommand.Parameters.Add("@QuoteItemPrice", System.Data.SqlDbType.Money).Value = drRow(FieldNameQuoteItemPrice)
                    scCommand.Parameters.Add("@QuoteItemQty", System.Data.SqlDbType.Int).Value = drRow(FieldNameQuoteItemQty)
                    scCommand.Parameters.Add("@ItemID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameItemID)
                    scCommand.Parameters.Add("@QuoteID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
                    scCommand.Parameters.Add("@QuoteSectionID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameQuoteSectionID)
                    scCommand.Parameters.Add("@qLeadLeadTimeID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameqLeadLeadTimeID)
                    scCommand.Parameters.Add("@Notes", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameNotes)

                    scCommand.ExecuteNonQuery()

                End Using

                ' This runs on the same open connection as the INSERT above, which is what ties
                ' the identity value to this row.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30

                    ' ExecuteScalar's result is stored as returned, without the CLng conversion
                    ' used by the Function overloads, so the row receives the boxed numeric value.
                    drRow(FieldNameQuoteItemID) = scCommand.ExecuteScalar()

                End Using

                scConnection.Close()
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.InsertAutoKeys: Error inserting record to table ""qQuoteItem"": " & exError.Message, exError)

        End Try

    End Sub ' InsertAutoKeys

    ''' <summary>
    ''' Row-based counterpart of the explicit-key Insert. It sends the row's own QuoteItemID inside
    ''' the same IDENTITY_INSERT ON/OFF batch and leaves the row unchanged.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
            ByVal drRow As clsDrqQuoteItem)

        Try

            Const strINSERT As String = "SET IDENTITY_INSERT [qQuoteItem] ON; INSERT INTO [qQuoteItem] ([QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes]) VALUES (@QuoteItemID, @QuoteItemDescription, @QuoteItemPrice, @QuoteItemQty, @ItemID, @QuoteID, @QuoteSectionID, @qLeadLeadTimeID, @Notes); SET IDENTITY_INSERT [qQuoteItem] OFF"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strINSERT, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.Add("@QuoteItemID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameQuoteItemID)
                    scCommand.Parameters.Add("@QuoteItemDescription", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameQuoteItemDescription)
                    scCommand.Parameters.Add("@QuoteItemPrice", System.Data.SqlDbType.Money).Value = drRow(FieldNameQuoteItemPrice)
                    scCommand.Parameters.Add("@QuoteItemQty", System.Data.SqlDbType.Int).Value = drRow(FieldNameQuoteItemQty)
                    scCommand.Parameters.Add("@ItemID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameItemID)
                    scCommand.Parameters.Add("@QuoteID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
                    scCommand.Parameters.Add("@QuoteSectionID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameQuoteSectionID)
                    scCommand.Parameters.Add("@qLeadLeadTimeID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameqLeadLeadTimeID)
                    scCommand.Parameters.Add("@Notes", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameNotes)

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Insert: Error inserting record to table ""qQuoteItem"": " & exError.Message, exError)

        End Try

    End Sub ' InsertManualKeys


    ''' <summary>
    ''' Same as the first Insert, but on a connection the caller supplies, which must already be
    ''' open. The method neither opens nor closes that connection, so several inserts can share it.
    ''' </summary>
    Friend Shared Function Insert( _
            ByVal scConnection As System.Data.SqlClient.SqlConnection, _
            ByVal strQuoteItemDescription As String, _
            ByVal decQuoteItemPrice As Decimal, _
            ByVal intQuoteItemQty As Int32, _
            ByVal lngItemID As Int64, _
            ByVal lngQuoteID As Int64, _
            ByVal lngQuoteSectionID As System.Nullable(Of Int64), _
            ByVal lngqLeadLeadTimeID As System.Nullable(Of Int64), _
            ByVal strNotes As String) As Int64

        Try

            Dim lngQuoteItemID As Int64

            Const strINSERT As String = "INSERT INTO [qQuoteItem] ([QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes]) VALUES (@QuoteItemDescription, @QuoteItemPrice, @QuoteItemQty, @ItemID, @QuoteID, @QuoteSectionID, @qLeadLeadTimeID, @Notes)"

            ' The connection has no Using here because it belongs to the caller; disposing it
            ' would close it from under them.
            Using scCommand As New SqlCommand(strINSERT, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@QuoteItemDescription", System.Data.SqlDbType.VarChar).Value = strQuoteItemDescription
                scCommand.Parameters.Add("@QuoteItemPrice", System.Data.SqlDbType.Money).Value = decQuoteItemPrice
                scCommand.Parameters.Add("@QuoteItemQty", System.Data.SqlDbType.Int).Value = intQuoteItemQty
                scCommand.Parameters.Add("@ItemID", System.Data.SqlDbType.BigInt).Value = lngItemID
                scCommand.Parameters.Add("@QuoteID", System.Data.SqlDbType.BigInt).Value = lngQuoteID
                If lngQuoteSectionID Is Nothing Then
                    scCommand.Parameters.Add("@QuoteSectionID", System.Data.SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@QuoteSectionID", System.Data.SqlDbType.BigInt).Value = lngQuoteSectionID
                End If
                If lngqLeadLeadTimeID Is Nothing Then
                    scCommand.Parameters.Add("@qLeadLeadTimeID", System.Data.SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@qLeadLeadTimeID", System.Data.SqlDbType.BigInt).Value = lngqLeadLeadTimeID
                End If
                If strNotes Is Nothing Then
                    scCommand.Parameters.Add("@Notes", System.Data.SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Notes", System.Data.SqlDbType.VarChar).Value = strNotes
                End If

                scCommand.ExecuteNonQuery()

            End Using

            ' The caller's connection provides the session that @@Identity reads, so the key
            ' returned is the one this INSERT generated on that connection.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30

                ' The boxed numeric result is converted with CLng, as in the self-connecting
                ' overload; for example, 42 becomes the Int64 42.
                lngQuoteItemID = CLng(scCommand.ExecuteScalar())

            End Using

            Return lngQuoteItemID

        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Insert: Error inserting record to table ""qQuoteItem"": " & exError.Message, exError)

        End Try

    End Function ' Insert

    ''' <summary>
    ''' Explicit-key insert on the caller's connection. Unlike the self-connecting overload, this
    ''' SQL does not switch IDENTITY_INSERT, so the caller must already have turned it on for
    ''' qQuoteItem on this connection and must turn it off afterwards.
    ''' </summary>
    Friend Shared Sub Insert( _
            ByVal scConnection As System.Data.SqlClient.SqlConnection, _
            ByVal lngQuoteItemID As Int64, _
            ByVal strQuoteItemDescription As String, _
            ByVal decQuoteItemPrice As Decimal, _
            ByVal intQuoteItemQty As Int32, _
            ByVal lngItemID As Int64, _
            ByVal lngQuoteID As Int64, _
            ByVal lngQuoteSectionID As System.Nullable(Of Int64), _
            ByVal lngqLeadLeadTimeID As System.Nullable(Of Int64), _
            ByVal strNotes As String)

        Try

            ' With IDENTITY_INSERT already on in the session, a QuoteItemID of 1000, for example,
            ' is stored as 1000 instead of a generated value. With it off, the INSERT fails and is
            ' wrapped below.
            Const strINSERT As String = "INSERT INTO [qQuoteItem] ([QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes]) VALUES (@QuoteItemID, @QuoteItemDescription, @QuoteItemPrice, @QuoteItemQty, @ItemID, @QuoteID, @QuoteSectionID, @qLeadLeadTimeID, @Notes)"

            Using scCommand As New SqlCommand(strINSERT, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@QuoteItemID", System.Data.SqlDbType.BigInt).Value = lngQuoteItemID
                scCommand.Parameters.Add("@QuoteItemDescription", System.Data.SqlDbType.VarChar).Value = strQuoteItemDescription
                scCommand.Parameters.Add("@QuoteItemPrice", System.Data.SqlDbType.Money).Value = decQuoteItemPrice
                scCommand.Parameters.Add("@QuoteItemQty", System.Data.SqlDbType.Int).Value = intQuoteItemQty
                scCommand.Parameters.Add("@ItemID", System.Data.SqlDbType.BigInt).Value = lngItemID
                scCommand.Parameters.Add("@QuoteID", System.Data.SqlDbType.BigInt).Value = lngQuoteID
                If lngQuoteSectionID Is Nothing Then
                    scCommand.Parameters.Add("@QuoteSectionID", System.Data.SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@QuoteSectionID", System.Data.SqlDbType.BigInt).Value = lngQuoteSectionID
                End If
                If lngqLeadLeadTimeID Is Nothing Then
                    scCommand.Parameters.Add("@qLeadLeadTimeID", System.Data.SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@qLeadLeadTimeID", System.Data.SqlDbType.BigInt).Value = lngqLeadLeadTimeID
                End If
                If strNotes Is Nothing Then
                    scCommand.Parameters.Add("@Notes", System.Data.SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Notes", System.Data.SqlDbType.VarChar).Value = strNotes
                End If

                scCommand.ExecuteNonQuery()

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Insert: Error inserting record to table ""qQuoteItem"": " & exError.Message, exError)

        End Try

    End Sub ' Insert

    ''' <summary>
    ''' Row-based insert with a generated key, on the caller's open connection. The new key is
    ''' written into drRow as in the self-connecting version, and the connection stays open
    ''' afterwards.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
            ByVal scConnection As System.Data.SqlClient.SqlConnection, _
            ByVal drRow As clsDrqQuoteItem)

        Try

            Const strINSERT As String = "INSERT INTO [qQuoteItem] ([QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes]) VALUES (@QuoteItemDescription, @QuoteItemPrice, @QuoteItemQty, @ItemID, @QuoteID, @QuoteSectionID, @qLeadLeadTimeID, @Notes)"

            ' Parameters are read from drRow through the field-name constants, so each constant
            ' must match a field name that clsDrqQuoteItem accepts.
            Using scCommand As New SqlCommand(strINSERT, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@QuoteItemDescription", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameQuoteItemDescription)
                scCommand.Parameters.Add("@QuoteItemPrice", System.Data.SqlDbType.Money).Value = drRow(FieldNameQuoteItemPrice)
                scCommand.Parameters.Add("@QuoteItemQty", System.Data.SqlDbType.Int).Value = drRow(FieldNameQuoteItemQty)
                scCommand.Parameters.Add("@ItemID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameItemID)
                scCommand.Parameters.Add("@QuoteID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
                scCommand.Parameters.Add("@QuoteSectionID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameQuoteSectionID)
                scCommand.Parameters.Add("@qLeadLeadTimeID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameqLeadLeadTimeID)
                scCommand.Parameters.Add("@Notes", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameNotes)

                scCommand.ExecuteNonQuery()

            End Using

            ' This runs directly after the INSERT on the same connection, so @@Identity reflects
            ' the row just written.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30

                drRow(FieldNameQuoteItemID) = scCommand.ExecuteScalar()

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.InsertAutoKeys: Error inserting record to table ""qQuoteItem"": " & exError.Message, exError)

        End Try

    End Sub ' InsertAutoKeys

    ''' <summary>
    ''' Row-based explicit-key insert on the caller's connection. Like the argument-based connection
    ''' overload, it relies on IDENTITY_INSERT already being on for qQuoteItem in that session.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
            ByVal scConnection As System.Data.SqlClient.SqlConnection, _
            ByVal drRow As clsDrqQuoteItem)

        Try

            Const strINSERT As String = "INSERT INTO [qQuoteItem] ([QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes]) VALUES (@QuoteItemID, @QuoteItemDescription, @QuoteItemPrice, @QuoteItemQty, @ItemID, @QuoteID, @QuoteSectionID, @qLeadLeadTimeID, @Notes)"

            Using scCommand As New SqlCommand(strINSERT, scConnection)
                scCommand.CommandTimeout = 30

                ' The key comes from the row itself, so drRow must already hold the QuoteItemID to
                ' be stored.
                scCommand.Parameters.Add("@QuoteItemID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameQuoteItemID)
                scCommand.Parameters.Add("@QuoteItemDescription", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameQuoteItemDescription)
                scCommand.Parameters.Add("@QuoteItemPrice", System.Data.SqlDbType.Money).Value = drRow(FieldNameQuoteItemPrice)
                scCommand.Parameters.Add("@QuoteItemQty", System.Data.SqlDbType.Int).Value = drRow(FieldNameQuoteItemQty)
                scCommand.Parameters.Add("@ItemID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameItemID)
                scCommand.Parameters.Add("@QuoteID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameQuoteID)
                scCommand.Parameters.Add("@QuoteSectionID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameQuoteSectionID)
                scCommand.Parameters.Add("@qLeadLeadTimeID", System.Data.SqlDbType.BigInt).Value = drRow(FieldNameqLeadLeadTimeID)
                scCommand.Parameters.Add("@Notes", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameNotes)

                scCommand.ExecuteNonQuery()

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Insert: Error inserting record to table ""qQuoteItem"": " & exError.Message, exError)

        End Try

    End Sub ' InsertManualKeys

#End Region ' CRUD Methods

End Class ' clsDbqQuoteItem
