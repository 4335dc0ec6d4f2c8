' Writes rows into the SQL Server table qQuoteSection with parameterized INSERT commands, in four
' forms: values passed one by one with the new identity returned, an explicit QuoteSectionID
' passed in, values read from a data row with the new identity written back into that row, and a
' data row whose QuoteSectionID is used as given. The first group opens and closes its own
' connection from g_strConnectionString. The second group runs on a caller's connection, and the
' third adds the caller's transaction to the two value-passing forms. Where a new ID is needed,
' SELECT @@Identity runs on the same connection straight after the INSERT, so those two commands
' must stay in that order on one connection. Every method wraps failures other than
' ThreadAbortException in an ApplicationException that names the method and table.
Option Strict On
Option Explicit On

Partial Friend NotInheritable Class clsDbqQuoteSection

	''' <summary>
	''' Column names and SQL types for qQuoteSection, one Name/Type pair per column. The data-row
	''' methods use the Name constants as keys to read and write the row. The parameter code below
	''' writes its SqlDbType values out literally instead of using the Type constants, so a change
	''' to a column type has to be made in both places.
	''' </summary>
	Public Const FieldNameQuoteSectionID As String = "QuoteSectionID"
	Public Const FieldTypeQuoteSectionID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNameQuoteID As String = "QuoteID"
	Public Const FieldTypeQuoteID As SqlDbType = SqlDbType.BigInt

	Public Const FieldNameQuoteSectionDesc As String = "QuoteSectionDesc"
	Public Const FieldTypeQuoteSectionDesc As SqlDbType = SqlDbType.VarChar

	Public Const FieldNameQuoteSectionSubTotal As String = "QuoteSectionSubTotal"
	''' <summary>
	''' Decimal subtotals are sent as SQL money, so they are stored at the four-decimal scale of
	''' that type.
	''' </summary>
	Public Const FieldTypeQuoteSectionSubTotal As SqlDbType = SqlDbType.Money

	Public Const FieldNameQuoteSectionCode As String = "QuoteSectionCode"
	''' <summary>
	''' A fixed-length Unicode column: the server pads a shorter code with trailing spaces, so a
	''' value read back can be longer than the string that was inserted.
	''' </summary>
	Public Const FieldTypeQuoteSectionCode As SqlDbType = SqlDbType.NChar

	Public Const FieldNameHideQuoteItemPrice As String = "HideQuoteItemPrice"
	Public Const FieldTypeHideQuoteItemPrice As SqlDbType = SqlDbType.Bit

    '--
    '-- Insert row into table "qQuoteSection", returning the new AutoNumber ID
    '--
	Friend Shared Function Insert(ByVal lngQuoteID As Long?, ByVal strQuoteSectionDesc As String, ByVal decQuoteSectionSubTotal As Decimal?, ByVal strQuoteSectionCode As String, ByVal blnHideQuoteItemPrice As Boolean) As Long
		' Stays 0 only until the identity query assigns it. Any failure leaves through the Catch,
		' so 0 is never returned for a failed insert.
		Dim lngQuoteSectionID As Long
		Try
			Const strCmd As String = "INSERT INTO [qQuoteSection] ([QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice]) " _
          & "VALUES (@QuoteID, @QuoteSectionDesc, @QuoteSectionSubTotal, @QuoteSectionCode, @HideQuoteItemPrice)"
			' Opens a fresh connection for each call. The INSERT and the @@Identity query must
			' share it, because @@Identity reports the last identity value generated in that
			' connection's session.
			Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
				cnConnection.Open()
				Using com As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCmd, cnConnection)
					' Timeout in seconds for each command. A statement that runs longer raises a
					' SqlException, which the Catch below wraps.
					com.CommandTimeout = 30
					' An argument with no value is sent as DBNull.Value, which the server stores
					' as NULL; a Value left as Nothing would make SqlClient treat the parameter as
					' not supplied. Example: Insert(Nothing, "Labour", 125.5D, Nothing, True)
					' sends QuoteID NULL, QuoteSectionDesc 'Labour', QuoteSectionSubTotal 125.5,
					' QuoteSectionCode NULL and HideQuoteItemPrice 1.
					If (Not lngQuoteID.HasValue) Then
						com.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = DBNull.Value
					Else
						com.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
					End If
					If (strQuoteSectionDesc Is Nothing) Then
						com.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = DBNull.Value
					Else
						com.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = strQuoteSectionDesc
					End If
					If (Not decQuoteSectionSubTotal.HasValue) Then
						com.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = DBNull.Value
					Else
						com.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = decQuoteSectionSubTotal
					End If
					If (strQuoteSectionCode Is Nothing) Then
						com.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = DBNull.Value
					Else
						com.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = strQuoteSectionCode
					End If
					' The Boolean has no null form in this signature, so the column always
					' receives 1 or 0.
					com.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = blnHideQuoteItemPrice
					com.ExecuteNonQuery()
				End Using
				' Must run after the INSERT has finished and on the same connection, or the value
				' read will not belong to this row.
				Using com As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", cnConnection)
					com.CommandTimeout = 30
					' ExecuteScalar returns the identity as a boxed number, and CType converts it
					' to Long. If no identity was generated in the session the result is DBNull,
					' the cast throws, and the Catch wraps that error.
					lngQuoteSectionID = CType(com.ExecuteScalar(), Long)
				End Using
				' The Using block disposes the connection even when an exception skips this Close.
				cnConnection.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			' Rethrown as is, so an aborting thread is not reported as a database error.
			Throw
		Catch exp As Exception
			' Every other error, such as a SqlException from the server or a failure to open the
			' connection, is wrapped with the method name and table, and the original is kept as
			' InnerException.
			Throw New ApplicationException("clsDbqQuoteSection.Insert: Error inserting record to table ""qQuoteSection"": " & exp.Message, exp)
		End Try
		Return lngQuoteSectionID
	End Function

    '--
    '-- Insert row into table "qQuoteSection", using all the manual keys passed in
    '--
	Friend Shared Sub Insert( _
	 ByVal lngQuoteSectionID As Long, _
	 ByVal lngQuoteID As Long?, _
	 ByVal strQuoteSectionDesc As String, _
	 ByVal decQuoteSectionSubTotal As Decimal?, _
	 ByVal strQuoteSectionCode As String, _
	 ByVal blnHideQuoteItemPrice As Boolean)
		Try
			' QuoteSectionID is an identity column, so the server accepts an explicit value only
			' while IDENTITY_INSERT is ON for the table. This single batch turns it on, inserts
			' and turns it off again in the same session. SQL Server allows the setting on only
			' one table per session at a time.
			Const strCmd As String = "SET IDENTITY_INSERT [qQuoteSection] ON; INSERT INTO [qQuoteSection] ([QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice]) " _
			 & "VALUES (@QuoteSectionID, @QuoteID, @QuoteSectionDesc, @QuoteSectionSubTotal, @QuoteSectionCode, @HideQuoteItemPrice); SET IDENTITY_INSERT [qQuoteSection] OFF"
			Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
				cnConnection.Open()
				Using com As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCmd, cnConnection)
					com.CommandTimeout = 30
					' The caller supplies the key as a plain Long, so no null check is needed, and
					' nothing is read back because the caller already knows the ID.
					com.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = lngQuoteSectionID
					If (Not lngQuoteID.HasValue) Then
						com.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = DBNull.Value
					Else
						com.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
					End If
					If (strQuoteSectionDesc Is Nothing) Then
						com.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = DBNull.Value
					Else
						com.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = strQuoteSectionDesc
					End If
					If (Not decQuoteSectionSubTotal.HasValue) Then
						com.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = DBNull.Value
					Else
						com.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = decQuoteSectionSubTotal
					End If
					If (strQuoteSectionCode Is Nothing) Then
						com.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = DBNull.Value
					Else
						com.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = strQuoteSectionCode
					End If
					com.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = blnHideQuoteItemPrice
					com.ExecuteNonQuery()
				End Using
				cnConnection.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteSection.Insert: Error inserting record to table ""qQuoteSection"": " & exp.Message, exp)
		End Try
	End Sub

    '--
    '-- Insert row into table "qQuoteSection", using the AutoNumber keys from the Data Row
    '--
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrqQuoteSection)
		Try
			' The same INSERT as the value-passing Insert: QuoteSectionID is left out so that the
			' server generates it.
			Const strCmd As String = "INSERT INTO [qQuoteSection] ([QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice]) " _
			 & "VALUES (@QuoteID, @QuoteSectionDesc, @QuoteSectionSubTotal, @QuoteSectionCode, @HideQuoteItemPrice)"
			Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
				cnConnection.Open()
				Using com As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCmd, cnConnection)
					com.CommandTimeout = 30
					' Each value is passed exactly as drRow.Item returns it for that column name,
					' with no Nothing-to-DBNull step. Null handling therefore depends on what the
					' row holds. A value that cannot be converted to the declared parameter type
					' fails at ExecuteNonQuery and is wrapped by the Catch.
					com.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow.Item(FieldNameQuoteID)
					com.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteSectionDesc)
					com.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = drRow.Item(FieldNameQuoteSectionSubTotal)
					com.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = drRow.Item(FieldNameQuoteSectionCode)
					com.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = drRow.Item(FieldNameHideQuoteItemPrice)
					com.ExecuteNonQuery()
				End Using
				Using com As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", cnConnection)
					com.CommandTimeout = 30
					' Writes the new identity back into the row's QuoteSectionID column as the
					' object that ExecuteScalar returned, without converting it to Long. The
					' caller reads the generated key from the row after the call.
					drRow.Item(FieldNameQuoteSectionID) = com.ExecuteScalar()
				End Using
				cnConnection.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteSection.InsertAutoKeys: Error inserting record to table ""qQuoteSection"": " & exp.Message, exp)
		End Try
	End Sub

    '--
    '-- Insert row into table "qQuoteSection", using the primary key from the Data Row
    '--
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrqQuoteSection)
		Try
			' The same IDENTITY_INSERT batch as the manual-key Insert, but the key comes from the
			' row's QuoteSectionID column instead of an argument.
			Const strCmd As String = "SET IDENTITY_INSERT [qQuoteSection] ON; INSERT INTO [qQuoteSection] ([QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice]) " _
			 & "VALUES (@QuoteSectionID, @QuoteID, @QuoteSectionDesc, @QuoteSectionSubTotal, @QuoteSectionCode, @HideQuoteItemPrice); SET IDENTITY_INSERT [qQuoteSection] OFF"
			Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)
				cnConnection.Open()
				Using com As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCmd, cnConnection)
					com.CommandTimeout = 30
					' The row must already hold the key to be stored. Nothing is read back after
					' the insert.
					com.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = drRow.Item(FieldNameQuoteSectionID)
					com.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow.Item(FieldNameQuoteID)
					com.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteSectionDesc)
					com.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = drRow.Item(FieldNameQuoteSectionSubTotal)
					com.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = drRow.Item(FieldNameQuoteSectionCode)
					com.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = drRow.Item(FieldNameHideQuoteItemPrice)
					com.ExecuteNonQuery()
				End Using
				cnConnection.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteSection.Insert: Error inserting record to table ""qQuoteSection"": " & exp.Message, exp)
		End Try
	End Sub

	' -- "Overloads" (ie: variants) for each of the Insert functions, to support using a passed-in connection/transaction
    '--
    '-- Insert row into table "qQuoteSection", returning the new AutoNumber ID
    '--
	Friend Shared Function Insert( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal lngQuoteID As Long?, _
	 ByVal strQuoteSectionDesc As String, _
	 ByVal decQuoteSectionSubTotal As Decimal?, _
	 ByVal strQuoteSectionCode As String, _
	 ByVal blnHideQuoteItemPrice As Boolean) As Long
		' Stays 0 only until the identity query assigns it, as in the self-connecting version.
		Dim lngQuoteSectionID As Long
		Try
			Const strCmd As String = "INSERT INTO [qQuoteSection] ([QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice]) " _
			 & "VALUES (@QuoteID, @QuoteSectionDesc, @QuoteSectionSubTotal, @QuoteSectionCode, @HideQuoteItemPrice)"
			' scConnection belongs to the caller. It must already be open, because no Open is
			' called here, and it is neither closed nor disposed, so it remains usable after the
			' call.
			Using com As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCmd, scConnection)
				com.CommandTimeout = 30
				If (Not lngQuoteID.HasValue) Then
					com.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = DBNull.Value
				Else
					com.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
				End If
				If (strQuoteSectionDesc Is Nothing) Then
					com.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = DBNull.Value
				Else
					com.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = strQuoteSectionDesc
				End If
				If (Not decQuoteSectionSubTotal.HasValue) Then
					com.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = DBNull.Value
				Else
					com.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = decQuoteSectionSubTotal
				End If
				If (strQuoteSectionCode Is Nothing) Then
					com.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = DBNull.Value
				Else
					com.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = strQuoteSectionCode
				End If
				com.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = blnHideQuoteItemPrice
				com.ExecuteNonQuery()
			End Using
			' Runs on the caller's connection straight after the INSERT. Any other command that
			' generates an identity on that connection in between would change the value
			' @@Identity reports.
			Using com As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				com.CommandTimeout = 30
				' A DBNull result makes this cast throw, and the Catch wraps that error like any
				' other failure.
				lngQuoteSectionID = CType(com.ExecuteScalar(), Long)
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteSection.Insert: Error inserting record to table ""qQuoteSection"": " & exp.Message, exp)
		End Try
		Return lngQuoteSectionID
	End Function

    '--
    '-- Insert row into table "qQuoteSection", using all the manual keys passed in
    '--
	Friend Shared Sub Insert( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal lngQuoteSectionID As Long, _
	 ByVal lngQuoteID As Long?, _
	 ByVal strQuoteSectionDesc As String, _
	 ByVal decQuoteSectionSubTotal As Decimal?, _
	 ByVal strQuoteSectionCode As String, _
	 ByVal blnHideQuoteItemPrice As Boolean)
		Try
			' Unlike the self-connecting manual-key Insert, this command does not turn
			' IDENTITY_INSERT on. The caller must already have set it ON for qQuoteSection on this
			' connection, or the server rejects the explicit QuoteSectionID.
			Const strCmd As String = "INSERT INTO [qQuoteSection] ([QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice]) " _
			 & "VALUES (@QuoteSectionID, @QuoteID, @QuoteSectionDesc, @QuoteSectionSubTotal, @QuoteSectionCode, @HideQuoteItemPrice)"
			Using com As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCmd, scConnection)
				com.CommandTimeout = 30
				' The supplied key is sent as given, and no ID is read back.
				com.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = lngQuoteSectionID
				If (Not lngQuoteID.HasValue) Then
					com.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = DBNull.Value
				Else
					com.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
				End If
				If (strQuoteSectionDesc Is Nothing) Then
					com.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = DBNull.Value
				Else
					com.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = strQuoteSectionDesc
				End If
				If (Not decQuoteSectionSubTotal.HasValue) Then
					com.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = DBNull.Value
				Else
					com.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = decQuoteSectionSubTotal
				End If
				If (strQuoteSectionCode Is Nothing) Then
					com.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = DBNull.Value
				Else
					com.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = strQuoteSectionCode
				End If
				com.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = blnHideQuoteItemPrice
				com.ExecuteNonQuery()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteSection.Insert: Error inserting record to table ""qQuoteSection"": " & exp.Message, exp)
		End Try
	End Sub

    '--
    '-- Insert row into table "qQuoteSection", using the AutoNumber keys from the Data Row
    '--
	Friend Shared Sub InsertAutoKeys( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal drRow As clsDrqQuoteSection)
		Try
			Const strCmd As String = "INSERT INTO [qQuoteSection] ([QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice]) " _
			 & "VALUES (@QuoteID, @QuoteSectionDesc, @QuoteSectionSubTotal, @QuoteSectionCode, @HideQuoteItemPrice)"
			' The command runs on the caller's open connection, which is left open afterwards.
			Using com As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCmd, scConnection)
				com.CommandTimeout = 30
				' Row values are passed through unchanged, as in the self-connecting
				' InsertAutoKeys, so the row must hold DBNull.Value wherever NULL is wanted.
				com.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow.Item(FieldNameQuoteID)
				com.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteSectionDesc)
				com.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = drRow.Item(FieldNameQuoteSectionSubTotal)
				com.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = drRow.Item(FieldNameQuoteSectionCode)
				com.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = drRow.Item(FieldNameHideQuoteItemPrice)
				com.ExecuteNonQuery()
			End Using
			Using com As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				com.CommandTimeout = 30
				' The generated key goes back into the row as the raw object from ExecuteScalar.
				' It is read on the caller's connection right after the insert, so nothing else
				' that creates an identity may run there in between.
				drRow.Item(FieldNameQuoteSectionID) = com.ExecuteScalar()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteSection.InsertAutoKeys: Error inserting record to table ""qQuoteSection"": " & exp.Message, exp)
		End Try
	End Sub

    '--
    '-- Insert row into table "qQuoteSection", using the primary key from the Data Row
    '--
	Friend Shared Sub InsertManualKeys( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal drRow As clsDrqQuoteSection)
		Try
			' The same precondition as the connection-based manual-key Insert applies:
			' IDENTITY_INSERT must already be ON for qQuoteSection on scConnection, since this
			' command does not set it.
			Const strCmd As String = "INSERT INTO [qQuoteSection] ([QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice]) " _
			 & "VALUES (@QuoteSectionID, @QuoteID, @QuoteSectionDesc, @QuoteSectionSubTotal, @QuoteSectionCode, @HideQuoteItemPrice)"
			Using com As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCmd, scConnection)
				com.CommandTimeout = 30
				' The key is taken from the row as it stands, so the caller must have filled
				' QuoteSectionID before the call.
				com.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = drRow.Item(FieldNameQuoteSectionID)
				com.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = drRow.Item(FieldNameQuoteID)
				com.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = drRow.Item(FieldNameQuoteSectionDesc)
				com.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = drRow.Item(FieldNameQuoteSectionSubTotal)
				com.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = drRow.Item(FieldNameQuoteSectionCode)
				com.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = drRow.Item(FieldNameHideQuoteItemPrice)
				com.ExecuteNonQuery()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteSection.Insert: Error inserting record to table ""qQuoteSection"": " & exp.Message, exp)
		End Try
	End Sub

	' -- "Overloads" (ie: variants) for each of the Insert functions, to support using a passed-in connection/transaction
    '--
    '-- Insert row into table "qQuoteSection", returning the new AutoNumber ID
    '--
	Friend Shared Function Insert( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal lngQuoteID As Long?, _
	 ByVal strQuoteSectionDesc As String, _
	 ByVal decQuoteSectionSubTotal As Decimal?, _
	 ByVal strQuoteSectionCode As String, _
	 ByVal blnHideQuoteItemPrice As Boolean) As Long
		Dim lngQuoteSectionID As Long
		Try
			Const strCmd As String = "INSERT INTO [qQuoteSection] ([QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice]) " _
			 & "VALUES (@QuoteID, @QuoteSectionDesc, @QuoteSectionSubTotal, @QuoteSectionCode, @HideQuoteItemPrice)"
			' The command is enlisted in stTransaction. SqlClient rejects a command on a
			' connection with a pending local transaction unless the command's Transaction is set,
			' and the insert is committed or rolled back only when the caller ends that
			' transaction.
			Using com As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCmd, scConnection, stTransaction)
				com.CommandTimeout = 30
				If (Not lngQuoteID.HasValue) Then
					com.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = DBNull.Value
				Else
					com.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
				End If
				If (strQuoteSectionDesc Is Nothing) Then
					com.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = DBNull.Value
				Else
					com.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = strQuoteSectionDesc
				End If
				If (Not decQuoteSectionSubTotal.HasValue) Then
					com.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = DBNull.Value
				Else
					com.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = decQuoteSectionSubTotal
				End If
				If (strQuoteSectionCode Is Nothing) Then
					com.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = DBNull.Value
				Else
					com.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = strQuoteSectionCode
				End If
				com.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = blnHideQuoteItemPrice
				com.ExecuteNonQuery()
			End Using
			' The identity query is enlisted for the same reason. It reports the ID produced by
			' the uncommitted insert. If the caller later rolls back, that ID has already been
			' returned, but no row keeps it.
			Using com As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				com.CommandTimeout = 30
				' Converted to Long for the caller. A DBNull result makes the cast throw, and the
				' Catch wraps that error.
				lngQuoteSectionID = CType(com.ExecuteScalar(), Long)
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteSection.Insert: Error inserting record to table ""qQuoteSection"": " & exp.Message, exp)
		End Try
		' Reached only after both commands have succeeded inside the caller's transaction.
		Return lngQuoteSectionID
	End Function

    '--
    '-- Insert row into table "qQuoteSection", using all the manual keys passed in
    '--
	Friend Shared Sub Insert( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal lngQuoteSectionID As Long, _
	 ByVal lngQuoteID As Long?, _
	 ByVal strQuoteSectionDesc As String, _
	 ByVal decQuoteSectionSubTotal As Decimal?, _
	 ByVal strQuoteSectionCode As String, _
	 ByVal blnHideQuoteItemPrice As Boolean)
		Try
			' As with the other connection-based manual-key Insert, IDENTITY_INSERT must already
			' be ON for qQuoteSection on this connection, since the command does not set it. The
			' setting belongs to the session, not to the transaction.
			Const strCmd As String = "INSERT INTO [qQuoteSection] ([QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice]) " _
			 & "VALUES (@QuoteSectionID, @QuoteID, @QuoteSectionDesc, @QuoteSectionSubTotal, @QuoteSectionCode, @HideQuoteItemPrice)"
			' Enlisted in the caller's transaction, so the row becomes permanent only when that
			' transaction commits.
			Using com As SqlClient.SqlCommand = New SqlClient.SqlCommand(strCmd, scConnection, stTransaction)
				com.CommandTimeout = 30
				' The explicit key is sent as given, and no identity is read back.
				com.Parameters.Add("@QuoteSectionID", SqlDbType.BigInt).Value = lngQuoteSectionID
				If (Not lngQuoteID.HasValue) Then
					com.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = DBNull.Value
				Else
					com.Parameters.Add("@QuoteID", SqlDbType.BigInt).Value = lngQuoteID
				End If
				If (strQuoteSectionDesc Is Nothing) Then
					com.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = DBNull.Value
				Else
					com.Parameters.Add("@QuoteSectionDesc", SqlDbType.VarChar).Value = strQuoteSectionDesc
				End If
				If (Not decQuoteSectionSubTotal.HasValue) Then
					com.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = DBNull.Value
				Else
					com.Parameters.Add("@QuoteSectionSubTotal", SqlDbType.Money).Value = decQuoteSectionSubTotal
				End If
				If (strQuoteSectionCode Is Nothing) Then
					com.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = DBNull.Value
				Else
					com.Parameters.Add("@QuoteSectionCode", SqlDbType.NChar).Value = strQuoteSectionCode
				End If
				com.Parameters.Add("@HideQuoteItemPrice", SqlDbType.Bit).Value = blnHideQuoteItemPrice
				com.ExecuteNonQuery()
			End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbqQuoteSection.Insert: Error inserting record to table ""qQuoteSection"": " & exp.Message, exp)
		End Try
	End Sub

End Class
