' Writes rows into the qItem table with parameterised INSERT commands, in two families: overloads
' that open and close their own SqlConnection from g_strConnectionString, and overloads that run
' on a connection the caller passes in and leaves open. Values arrive either as separate arguments
' or from a clsDrqItem row, read through the column-name constants below. The key is either left
' to the table's identity and read back with SELECT @@Identity on the same connection, or supplied
' explicitly. Every method wraps failures in an ApplicationException naming the method and the
' table, except ThreadAbortException, which is rethrown unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqItem

	''' <summary>
	''' Each qItem column has a name constant and a matching SqlDbType constant. The row-based
	''' methods index clsDrqItem by the name constants, but the command parameters spell their
	''' SqlDbType out literally rather than using the type constants, so a column type change has to
	''' be made in both places.
	''' </summary>
	Public Const FieldNameItemID As String = "ItemID"
	Public Const FieldTypeItemID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNameItemCode As String = "ItemCode"
	Public Const FieldTypeItemCode As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameItemDescription As String = "ItemDescription"
	Public Const FieldTypeItemDescription As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameItemPrice As String = "ItemPrice"
	''' <summary>
	''' SQL Server money keeps four decimal places and travels as a .NET Decimal, which is why
	''' decItemPrice is a Decimal and not a Double.
	''' </summary>
	Public Const FieldTypeItemPrice As SqlDbType = SqlDbType.Money
	Public Const FieldNameItemNote As String = "ItemNote"
	Public Const FieldTypeItemNote As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameItemIsActive As String = "ItemIsActive"
	Public Const FieldTypeItemIsActive As SqlDbType = SqlDbType.Bit
	Public Const FieldNameCompanyID As String = "CompanyID"
	Public Const FieldTypeCompanyID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNameWarrantyID As String = "WarrantyID"
	Public Const FieldTypeWarrantyID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNameLeadTimeID As String = "LeadTimeID"
	Public Const FieldTypeLeadTimeID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNameItemIsTaxable As String = "ItemIsTaxable"
	Public Const FieldTypeItemIsTaxable As SqlDbType = SqlDbType.Bit
	Public Const FieldNameItemTypeID As String = "ItemTypeID"
	Public Const FieldTypeItemTypeID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNameItemImage As String = "ItemImage"
	''' <summary>
	''' The image column receives a Byte array; the argument-based overloads send Nothing as SQL
	''' NULL.
	''' </summary>
	Public Const FieldTypeItemImage As SqlDbType = SqlDbType.Image
	Public Const FieldNameItemBrochureLink As String = "ItemBrochureLink"
	Public Const FieldTypeItemBrochureLink As SqlDbType = SqlDbType.NVarChar

	' Default constructor.
	Public Sub New()

	End Sub

	''' <summary>
	''' Inserts one row whose key the database generates, then returns that key. It opens and
	''' disposes its own connection, so it needs nothing from the caller beyond the column values.
	''' </summary>
	Friend Shared Function Insert(ByVal strItemCode As String, ByVal strItemDescription As String, ByVal decItemPrice As Decimal, ByVal strItemNote As String, ByVal blnItemIsActive As Boolean, ByVal lngCompanyID As Long, ByVal lngWarrantyID As Long, ByVal lngLeadTimeID As Long, ByVal blnItemIsTaxable As Boolean, ByVal lngItemTypeID As Long?, ByVal abytItemImage() As Byte, ByVal strItemBrochureLink As String) As Long

		' Assigned only from the identity query below; every failure path throws, so the Return at
		' the end hands back that value or is not reached.
		Dim lngItemID As Long

		Try

			' ItemID is left out of the column list so the table's identity generates it; the
			' statement and the parameter list must name the same twelve columns.
			Const strSQL As String = _
				"INSERT INTO [qItem] " & _
				"([ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink]) " & _
				"VALUES " & _
				"(@ItemCode, @ItemDescription, @ItemPrice, @ItemNote, @ItemIsActive, @CompanyID, @WarrantyID, @LeadTimeID, @ItemIsTaxable, @ItemTypeID, @ItemImage, @ItemBrochureLink)"


			' One connection carries both the INSERT and the identity query, because @@Identity is
			' scoped to the session and would not see the new key from a different connection.
			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)

					' Each command waits at most 30 seconds before the client raises a timeout,
					' which the general catch then wraps.
					scCommand.CommandTimeout = 30
					' The string arguments are assigned as given; unlike the three optional values
					' further down, a Nothing string is not turned into DBNull here.
					scCommand.Parameters.Add("@ItemCode", SqlDbType.VarChar).Value = strItemCode
					scCommand.Parameters.Add("@ItemDescription", SqlDbType.VarChar).Value = strItemDescription
					scCommand.Parameters.Add("@ItemPrice", SqlDbType.Money).Value = decItemPrice
					scCommand.Parameters.Add("@ItemNote", SqlDbType.VarChar).Value = strItemNote
					scCommand.Parameters.Add("@ItemIsActive", SqlDbType.Bit).Value = blnItemIsActive
					scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
					scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = lngWarrantyID
					scCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = lngLeadTimeID
					scCommand.Parameters.Add("@ItemIsTaxable", SqlDbType.Bit).Value = blnItemIsTaxable
					' Long? lets the caller omit the item type: Nothing becomes DBNull so the
					' column is stored as NULL, and any other value is sent as a BigInt.
					If lngItemTypeID Is Nothing Then
						scCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = lngItemTypeID
					End If

					' A Nothing array is stored as NULL; an array of length zero is not Nothing,
					' so it is sent as an empty binary value instead.
					If abytItemImage Is Nothing Then
						scCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = abytItemImage
					End If

					' The brochure link is the only NVarChar column, so it keeps Unicode text;
					' Nothing becomes NULL in the same way as the image.
					If strItemBrochureLink Is Nothing Then
						scCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = strItemBrochureLink
					End If

					' The INSERT has to complete before the identity query runs; swapping the two
					' would read whatever identity the session produced earlier, or NULL if there
					' was none.
					scCommand.ExecuteNonQuery()

				End Using

				' @@Identity comes back as numeric(38,0), so ExecuteScalar yields a Decimal that
				' CLng narrows to Long; for example 1057D becomes 1057L. If the session had
				' produced no identity the result is DBNull, CLng throws, and the general catch
				' wraps that error.
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 30
					lngItemID = CLng(scCommand.ExecuteScalar)
				End Using

				' Closing here hands the connection back before the Using block disposes it; if an
				' exception skips this line, the disposal at End Using still closes it.
				scConnection.Close()

			End Using


		Catch exThreadAbort As Threading.ThreadAbortException

			' This clause comes before the general one because Exception also matches
			' ThreadAbortException; in the other order an abort would be wrapped like an ordinary
			' error.
			Throw

		Catch exError As Exception

			' The wrapper prefixes the method and table name to the original message and keeps the
			' original as InnerException, so the first stack trace is still available.
			Throw New ApplicationException("clsDbqItem.Insert: Error inserting record to table ""qItem"": " + exError.Message, exError)

		End Try

		Return lngItemID

	End Function

	''' <summary>
	''' Inserts a row with a caller-chosen ItemID on its own connection, so nothing is returned; the
	''' caller already holds the key.
	''' </summary>
	Friend Shared Sub Insert(ByVal lngItemID As Long, ByVal strItemCode As String, ByVal strItemDescription As String, ByVal decItemPrice As Decimal, ByVal strItemNote As String, ByVal blnItemIsActive As Boolean, ByVal lngCompanyID As Long, ByVal lngWarrantyID As Long, ByVal lngLeadTimeID As Long, ByVal blnItemIsTaxable As Boolean, ByVal lngItemTypeID As Long?, ByVal abytItemImage() As Byte, ByVal strItemBrochureLink As String)

		Try

			' SQL Server accepts an explicit value for an identity column only while
			' IDENTITY_INSERT is ON for that table in the session. The ON, the INSERT and the OFF
			' therefore travel as one batch on one connection, and switching it OFF afterwards
			' lets later inserts in the session generate keys again.
			Const strSQL As String = _
				"SET IDENTITY_INSERT [qItem] ON; INSERT INTO [qItem] " & _
				"([ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink]) " & _
				"VALUES " & _
				"(@ItemID, @ItemCode, @ItemDescription, @ItemPrice, @ItemNote, @ItemIsActive, @CompanyID, @WarrantyID, @LeadTimeID, @ItemIsTaxable, @ItemTypeID, @ItemImage, @ItemBrochureLink); SET IDENTITY_INSERT [qItem] OFF"


			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30
					' lngItemID is written verbatim into the identity column; no identity readback
					' follows because the key is already known.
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
					If lngItemTypeID Is Nothing Then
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

					' ExecuteNonQuery runs all three statements of the batch in order on the
					' connection opened above.
					scCommand.ExecuteNonQuery()

				End Using

				scConnection.Close()

			End Using


		Catch exThreadAbort As Threading.ThreadAbortException

			Throw

		Catch exError As Exception

			Throw New ApplicationException("clsDbqItem.Insert: Error inserting record to table ""qItem"": " + exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Row-based form of the generated-key insert: it reads the column values from drRow and, after
	''' the INSERT, writes the new key back into the same row, so the caller sees the key through
	''' the object it passed in.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrqItem)

		Try

			Const strSQL As String = _
				"INSERT INTO [qItem] " & _
				"([ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink]) " & _
				"VALUES " & _
				"(@ItemCode, @ItemDescription, @ItemPrice, @ItemNote, @ItemIsActive, @CompanyID, @WarrantyID, @LeadTimeID, @ItemIsTaxable, @ItemTypeID, @ItemImage, @ItemBrochureLink)"


			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30
					' Values read from drRow are passed through unchanged, so whatever the row
					' holds for a column, including a database null, goes straight into the
					' parameter; there is no Nothing-to-DBNull step as in the argument overloads.
					scCommand.Parameters.Add("@ItemCode", SqlDbType.VarChar).Value = drRow(clsDbqItem.FieldNameItemCode)
					scCommand.Parameters.Add("@ItemDescription", SqlDbType.VarChar).Value = drRow(clsDbqItem.FieldNameItemDescription)
					scCommand.Parameters.Add("@ItemPrice", SqlDbType.Money).Value = drRow(clsDbqItem.FieldNameItemPrice)
					scCommand.Parameters.Add("@ItemNote", SqlDbType.VarChar).Value = drRow(clsDbqItem.FieldNameItemNote)
					scCommand.Parameters.Add("@ItemIsActive", SqlDbType.Bit).Value = drRow(clsDbqItem.FieldNameItemIsActive)
					scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(clsDbqItem.FieldNameCompanyID)
					scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = drRow(clsDbqItem.FieldNameWarrantyID)
					scCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = drRow(clsDbqItem.FieldNameLeadTimeID)
					scCommand.Parameters.Add("@ItemIsTaxable", SqlDbType.Bit).Value = drRow(clsDbqItem.FieldNameItemIsTaxable)
					' ItemTypeID, ItemImage and ItemBrochureLink are copied from the row as they
					' stand, so the row itself has to hold the null marker for a missing value.
					scCommand.Parameters.Add("@ItemTypeID", SqlDbType.BigInt).Value = drRow(clsDbqItem.FieldNameItemTypeID)
					scCommand.Parameters.Add("@ItemImage", SqlDbType.Image).Value = drRow(clsDbqItem.FieldNameItemImage)
					scCommand.Parameters.Add("@ItemBrochureLink", SqlDbType.NVarChar).Value = drRow(clsDbqItem.FieldNameItemBrochureLink)
					scCommand.ExecuteNonQuery()

				End Using

				' The identity is read on the same open connection as the INSERT, for the same
				' session reason as in Insert.
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 30
					' The Decimal from ExecuteScalar is stored without CLng, so any conversion to
					' the row's ItemID type is left to drRow's indexer.
					drRow(clsDbqItem.FieldNameItemID) = scCommand.ExecuteScalar()
				End Using

				scConnection.Close()

			End Using


		Catch exThreadAbort As Threading.ThreadAbortException

			Throw

		Catch exError As Exception

			Throw New ApplicationException("clsDbqItem.InsertAutoKeys: Error inserting record to table ""qItem"": " + exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Row-based form of the explicit-key insert on its own connection, taking ItemID from drRow as
	''' well. Its error text names clsDbqItem.Insert, so log lines from this method read like those
	''' of the explicit-key Insert overloads.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrqItem)

		Try

			' Same ON, INSERT, OFF batch as the explicit-key Insert, so the identity column
			' accepts the row's ItemID only within this one round trip.
			Const strSQL As String = _
				"SET IDENTITY_INSERT [qItem] ON; INSERT INTO [qItem] " & _
				"([ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink]) " & _
				"VALUES " & _
				"(@ItemID, @ItemCode, @ItemDescription, @ItemPrice, @ItemNote, @ItemIsActive, @CompanyID, @WarrantyID, @LeadTimeID, @ItemIsTaxable, @ItemTypeID, @ItemImage, @ItemBrochureLink); SET IDENTITY_INSERT [qItem] OFF"


			Using scConnection As New SqlConnection(g_strConnectionString)

				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30
					' ItemID comes from the row like every other column, so the row must already
					' carry the intended key before the call.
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

				scConnection.Close()

			End Using


		Catch exThreadAbort As Threading.ThreadAbortException

			Throw

		Catch exError As Exception

			Throw New ApplicationException("clsDbqItem.Insert: Error inserting record to table ""qItem"": " + exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Generated-key insert on a connection owned by the caller. The connection must already be
	''' open, because this method neither opens nor closes it, and the commands are created without
	''' a Transaction assigned.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strItemCode As String, ByVal strItemDescription As String, ByVal decItemPrice As Decimal, ByVal strItemNote As String, ByVal blnItemIsActive As Boolean, ByVal lngCompanyID As Long, ByVal lngWarrantyID As Long, ByVal lngLeadTimeID As Long, ByVal blnItemIsTaxable As Boolean, ByVal lngItemTypeID As Long?, ByVal abytItemImage() As Byte, ByVal strItemBrochureLink As String) As Long

		Dim lngItemID As Long

		Try

			Const strSQL As String = _
				"INSERT INTO [qItem] " & _
				"([ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink]) " & _
				"VALUES " & _
				"(@ItemCode, @ItemDescription, @ItemPrice, @ItemNote, @ItemIsActive, @CompanyID, @WarrantyID, @LeadTimeID, @ItemIsTaxable, @ItemTypeID, @ItemImage, @ItemBrochureLink)"


			' Only the command is disposed here; the connection stays open for the identity query
			' below and for the caller afterwards.
			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@ItemCode", SqlDbType.VarChar).Value = strItemCode
				scCommand.Parameters.Add("@ItemDescription", SqlDbType.VarChar).Value = strItemDescription
				scCommand.Parameters.Add("@ItemPrice", SqlDbType.Money).Value = decItemPrice
				scCommand.Parameters.Add("@ItemNote", SqlDbType.VarChar).Value = strItemNote
				scCommand.Parameters.Add("@ItemIsActive", SqlDbType.Bit).Value = blnItemIsActive
				scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
				scCommand.Parameters.Add("@WarrantyID", SqlDbType.BigInt).Value = lngWarrantyID
				scCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = lngLeadTimeID
				scCommand.Parameters.Add("@ItemIsTaxable", SqlDbType.Bit).Value = blnItemIsTaxable
				If lngItemTypeID Is Nothing Then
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

			' Runs on the caller's connection right after the INSERT, so @@Identity reflects this
			' insert as long as nothing else runs on that connection in between.
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30
				lngItemID = CLng(scCommand.ExecuteScalar)
			End Using


		Catch exThreadAbort As Threading.ThreadAbortException

			' Rethrown first, as in the other methods, so an abort is not converted into an
			' ApplicationException.
			Throw

		Catch exError As Exception

			Throw New ApplicationException("clsDbqItem.Insert: Error inserting record to table ""qItem"": " + exError.Message, exError)

		End Try

		Return lngItemID

	End Function

	''' <summary>
	''' Explicit-key insert on the caller's connection. Unlike the overload that opens its own
	''' connection, this statement does not switch IDENTITY_INSERT, so the caller's session must
	''' already have it ON for qItem for the explicit ItemID to be accepted.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngItemID As Long, ByVal strItemCode As String, ByVal strItemDescription As String, ByVal decItemPrice As Decimal, ByVal strItemNote As String, ByVal blnItemIsActive As Boolean, ByVal lngCompanyID As Long, ByVal lngWarrantyID As Long, ByVal lngLeadTimeID As Long, ByVal blnItemIsTaxable As Boolean, ByVal lngItemTypeID As Long?, ByVal abytItemImage() As Byte, ByVal strItemBrochureLink As String)

		Try

			' The column list includes ItemID, so the INSERT depends on the identity-insert
			' setting already in force on the session.
			Const strSQL As String = _
				"INSERT INTO [qItem] " & _
				"([ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink]) " & _
				"VALUES " & _
				"(@ItemID, @ItemCode, @ItemDescription, @ItemPrice, @ItemNote, @ItemIsActive, @CompanyID, @WarrantyID, @LeadTimeID, @ItemIsTaxable, @ItemTypeID, @ItemImage, @ItemBrochureLink)"


			Using scCommand As New SqlCommand(strSQL, scConnection)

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
				If lngItemTypeID Is Nothing Then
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
				' Nothing is read back afterwards; the caller supplied the key and keeps the
				' connection open.
				scCommand.ExecuteNonQuery()

			End Using


		Catch exThreadAbort As Threading.ThreadAbortException

			Throw

		Catch exError As Exception

			Throw New ApplicationException("clsDbqItem.Insert: Error inserting record to table ""qItem"": " + exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Row-based generated-key insert on the caller's open connection, writing the new key back
	''' into drRow as the self-connecting InsertAutoKeys does.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrqItem)

		Try

			Const strSQL As String = _
				"INSERT INTO [qItem] " & _
				"([ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink]) " & _
				"VALUES " & _
				"(@ItemCode, @ItemDescription, @ItemPrice, @ItemNote, @ItemIsActive, @CompanyID, @WarrantyID, @LeadTimeID, @ItemIsTaxable, @ItemTypeID, @ItemImage, @ItemBrochureLink)"


			' The INSERT and the identity query share the caller's connection, so the key read
			' below belongs to this insert's session.
			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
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

			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30
				' The raw Decimal identity is stored in the row's ItemID column as returned,
				' without narrowing to Long.
				drRow(clsDbqItem.FieldNameItemID) = scCommand.ExecuteScalar()
			End Using


		Catch exThreadAbort As Threading.ThreadAbortException

			Throw

		Catch exError As Exception

			' The message names InsertAutoKeys and keeps the original exception as InnerException,
			' matching the other overloads' wrapping.
			Throw New ApplicationException("clsDbqItem.InsertAutoKeys: Error inserting record to table ""qItem"": " + exError.Message, exError)

		End Try

	End Sub


End Class
