' Inserts rows into the xContacts table through parameterized ADO.NET commands, using six methods
' that differ on three points: whether ContactID is left for the database to generate or supplied
' by the caller, whether values come from a clsDrxContacts row or from separate arguments, and
' whether the commands join a caller's SqlTransaction. The auto-key methods run the INSERT and
' then, on the same connection and transaction, read SELECT @@Identity to get the new key, which
' they either write back into the row or return. The caller owns the connection and any
' transaction: nothing here opens, closes, commits or rolls back. Any failure other than a thread
' abort leaves as an ApplicationException that carries the original exception as InnerException.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbxContacts

#Region "TableFields"
#End Region


#Region "InsertRowFromDataRow"
  ''' <summary>
  ''' Inserts the row's sixteen non-key columns without a transaction and writes the generated
  ''' ContactID back into drRow. scConnection must already be open, and because the commands get no
  ''' Transaction, the connection must have no pending local transaction or SqlClient rejects the
  ''' command; use the overload taking stTransaction in that case. Each value is passed from drRow
  ''' exactly as stored, so a DBNull in the row becomes SQL NULL.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, drRow As clsDrxContacts)
    'Make the insert query
    Dim strQuery As String = "INSERT INTO [xContacts] ([ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]) VALUES (@ContactCode, @ContactPosition, @ContactFirstName, @ContactLastName, @ContactInitials, @ContactPhone1, @ContactPhone2, @ContactMobile, @ContactFax, @ContactEmail, @ContactNote, @ContactIsActive, @SalutationID, @CompanyID, @DepartmentID, @ContactPicture)"
    'Prepare the command to insert
    Try
      ' The Using block disposes the command as soon as the INSERT has run, while the connection
      ' stays open for the identity query that follows.
      Using scmCommand As New SqlCommand(strQuery, scConnection)
        ' Thirty seconds per command; the identity query below sets its own limit separately, so
        ' changing one timeout means changing both.
        scmCommand.CommandTimeout = 30
        'Give the parameter the value from field
        scmCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactCode)
        ' VarChar parameters get no explicit size, so SqlClient infers each size from the length
        ' of the value supplied.
        scmCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactPosition)
        scmCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactFirstName)
        scmCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactLastName)
        scmCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactInitials)
        scmCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactPhone1)
        scmCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactPhone2)
        scmCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactMobile)
        scmCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactFax)
        scmCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactEmail)
        scmCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactNote)
        ' The active flag is typed as Bit, the three foreign-key IDs as BigInt and the picture as
        ' Image, so the row's values must convert to those types when the command runs.
        scmCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameContactIsActive)
        scmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = drRow.Item(FieldNameSalutationID)
        scmCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow.Item(FieldNameCompanyID)
        scmCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = drRow.Item(FieldNameDepartmentID)
        ' The picture comes straight from the row, so the row must hold a byte array or DBNull;
        ' the argument-based Insert overloads instead turn Nothing into DBNull themselves.
        scmCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = drRow.Item(FieldNameContactPicture)

        'Execute the insert command
        scmCommand.ExecuteNonQuery()
      End Using
      'Get last value
      Using scmCommand As New SqlCommand("SELECT @@Identity", scConnection)
        scmCommand.CommandTimeout = 30
        ' @@Identity is scoped to the session, which is why this query must run on the same
        ' connection as the INSERT. SQL Server returns it as numeric(38,0), so ExecuteScalar
        ' yields a Decimal; a new row given key 42 puts Decimal 42 into the row's ContactID field
        ' as it comes.
        drRow.Item(FieldNameContactID) = scmCommand.ExecuteScalar
      End Using
    Catch exError As System.Threading.ThreadAbortException
      'If the thread is aborted, we don't need any warning and will quit immediatelly
      Throw

    Catch exError As Exception
      ' The ThreadAbortException handler must stay before this one, because Exception would
      ' otherwise catch the abort and wrap it. Every other error, including a SqlException from
      ' either command, is wrapped with the method and table name. If the INSERT succeeds and only
      ' the identity query fails, the new row stays in the table while drRow keeps its old
      ' ContactID.
      Throw New ApplicationException("clsDbxContacts.InsertAutoKeys: " + "Error inserting record to table ""xContacts"": " + exError.Message, exError)

    End Try
  End Sub

  ''' <summary>
  ''' Inserts all seventeen columns, ContactID included, taking the key from drRow instead of
  ''' letting the database assign one. It uses no transaction, so the open-connection precondition
  ''' of InsertAutoKeys applies. No identity query follows because the key is already known. If
  ''' ContactID is an identity column, as the auto-key methods rely on, SQL Server accepts an
  ''' explicit value only while IDENTITY_INSERT is on for xContacts in this session, and this method
  ''' does not set it.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, drRow As clsDrxContacts)
    'Make the insert query
    Dim strQuery As String = "INSERT INTO [xContacts] ([ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]) VALUES (@ContactID, @ContactCode, @ContactPosition, @ContactFirstName, @ContactLastName, @ContactInitials, @ContactPhone1, @ContactPhone2, @ContactMobile, @ContactFax, @ContactEmail, @ContactNote, @ContactIsActive, @SalutationID, @CompanyID, @DepartmentID, @ContactPicture)"
    'Prepare the command to insert
    Try
      ' Same command shape as InsertAutoKeys, with the ContactID parameter first to match the
      ' column list; SqlClient binds values by parameter name, not by position.
      Using scmCommand As New SqlCommand(strQuery, scConnection)
        scmCommand.CommandTimeout = 30
        'Give the parameter the value from field
        scmCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameContactID)
        scmCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactCode)
        scmCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactPosition)
        scmCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactFirstName)
        scmCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactLastName)
        scmCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactInitials)
        scmCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactPhone1)
        scmCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactPhone2)
        scmCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactMobile)
        scmCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactFax)
        scmCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactEmail)
        scmCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactNote)
        scmCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameContactIsActive)
        scmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = drRow.Item(FieldNameSalutationID)
        scmCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow.Item(FieldNameCompanyID)
        scmCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = drRow.Item(FieldNameDepartmentID)
        ' As in InsertAutoKeys, the picture passes through unchanged, so a missing picture must
        ' already be DBNull in the row.
        scmCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = drRow.Item(FieldNameContactPicture)
        'Execute the insert command
        scmCommand.ExecuteNonQuery()
      End Using
    Catch exError As System.Threading.ThreadAbortException
      'If the thread is aborted, we don't need any warning and will quit immediatelly
      Throw

    Catch exError As Exception
      ' The original exception stays reachable as InnerException, so callers can still read the
      ' SQL error details of a rejected insert, such as a constraint violation.
      Throw New ApplicationException("clsDbxContacts.Insert: " + "Error inserting record to table ""xContacts"": " + exError.Message, exError)

    End Try
  End Sub
#End Region


#Region "InsertRowFromFields"
  ''' <summary>
  ''' Inserts one contact from separate arguments inside the caller's transaction and returns the
  ''' ContactID the database generated. The flag and the three IDs are value types and always carry
  ''' a value, so this overload can never set those columns to NULL; only the picture has a NULL
  ''' path. The key is returned and stored nowhere else, so the caller must keep it.
  ''' </summary>
  Friend Shared Function Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, strContactCode As String, strContactPosition As String, strContactFirstName As String, strContactLastName As String, strContactInitials As String, strContactPhone1 As String, strContactPhone2 As String, strContactMobile As String, strContactFax As String, strContactEmail As String, strContactNote As String, blnContactIsActive As Boolean, lngSalutationID As Long, lngCompanyID As Long, lngDepartmentID As Long, abytContactPicture As Byte()) As Long
    ' Stays 0 until the identity query succeeds; any failure throws before the Return, so a
    ' returned value always comes from the database.
    Dim lngContactID As Long
    'Make the insert query
    Dim strQuery As String = "INSERT INTO [xContacts] ([ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]) VALUES (@ContactCode, @ContactPosition, @ContactFirstName, @ContactLastName, @ContactInitials, @ContactPhone1, @ContactPhone2, @ContactMobile, @ContactFax, @ContactEmail, @ContactNote, @ContactIsActive, @SalutationID, @CompanyID, @DepartmentID, @ContactPicture)"
    'Prepare the command to insert
    Try
      ' Passing stTransaction binds the command to the caller's transaction, which SqlClient
      ' requires whenever the connection has a pending local transaction; the row becomes
      ' permanent only when the caller commits. stTransaction may be Nothing only when no
      ' transaction is open on the connection.
      Using scmCommand As New SqlCommand(strQuery, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        'Give the parameter the value from field
        scmCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = strContactCode
        scmCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = strContactPosition
        scmCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = strContactFirstName
        scmCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = strContactLastName
        scmCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = strContactInitials
        scmCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = strContactPhone1
        scmCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = strContactPhone2
        scmCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = strContactMobile
        scmCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = strContactFax
        scmCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = strContactEmail
        scmCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = strContactNote
        ' The Boolean maps to Bit, so True is stored as 1 and False as 0.
        scmCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
        scmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
        scmCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
        scmCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
        ' A Nothing array becomes DBNull, so the column is stored as SQL NULL; an empty array is
        ' not Nothing and goes through as zero-length binary data.
        If abytContactPicture Is Nothing Then
          scmCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
        Else
          scmCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
        End If

        'Execute the insert command
        scmCommand.ExecuteNonQuery()
      End Using
      'Set the key for new created record
      Using scmCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        ' The identity query joins the same transaction and session, so it sees the row just
        ' inserted. CLng converts the Decimal that @@Identity returns, for example 42D becomes 42;
        ' a value beyond the Long range would raise OverflowException, which the general handler
        ' wraps.
        lngContactID = CLng(scmCommand.ExecuteScalar)
      End Using

    Catch exError As System.Threading.ThreadAbortException
      'If the thread is aborted, we don't need any warning and will quit immediatelly
      Throw

    Catch exError As Exception
      ' Nothing has been committed by this method, so whether an already inserted row survives
      ' depends on what the caller then does with stTransaction.
      Throw New ApplicationException("clsDbxContacts.Insert: " + "Error inserting record to table ""xContacts"": " + exError.Message, exError)

    End Try

    ' Reached only when both the INSERT and the identity query succeeded.
    Return lngContactID
  End Function

  ''' <summary>
  ''' Overload of Insert that takes ContactID as its first value argument and returns nothing,
  ''' writing the caller's key instead of reading one back. It shares the transaction binding and
  ''' the Nothing-picture handling of the Function overload. The same IDENTITY_INSERT condition as
  ''' InsertManualKeys applies if ContactID is an identity column.
  ''' </summary>
  Friend Shared Sub Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, lngContactID As Long, strContactCode As String, strContactPosition As String, strContactFirstName As String, strContactLastName As String, strContactInitials As String, strContactPhone1 As String, strContactPhone2 As String, strContactMobile As String, strContactFax As String, strContactEmail As String, strContactNote As String, blnContactIsActive As Boolean, lngSalutationID As Long, lngCompanyID As Long, lngDepartmentID As Long, abytContactPicture As Byte())
    'Make the insert query
    Dim strQuery As String = "INSERT INTO [xContacts] ([ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]) VALUES (@ContactID, @ContactCode, @ContactPosition, @ContactFirstName, @ContactLastName, @ContactInitials, @ContactPhone1, @ContactPhone2, @ContactMobile, @ContactFax, @ContactEmail, @ContactNote, @ContactIsActive, @SalutationID, @CompanyID, @DepartmentID, @ContactPicture)"
    'Prepare the command to insert
    Try
      ' Same transaction rules as the generating overload: the connection must be open, and
      ' stTransaction must be the transaction pending on it, if there is one.
      Using scmCommand As New SqlCommand(strQuery, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        'Give the parameter the value from field
        scmCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
        scmCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = strContactCode
        scmCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = strContactPosition
        scmCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = strContactFirstName
        scmCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = strContactLastName
        scmCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = strContactInitials
        scmCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = strContactPhone1
        scmCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = strContactPhone2
        scmCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = strContactMobile
        scmCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = strContactFax
        scmCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = strContactEmail
        scmCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = strContactNote
        scmCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
        scmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
        scmCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
        scmCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
        ' Same NULL mapping as the generating overload: Nothing gives SQL NULL and an empty array
        ' gives zero-length data.
        If abytContactPicture Is Nothing Then
          scmCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
        Else
          scmCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
        End If

        'Execute the insert command
        scmCommand.ExecuteNonQuery()
      End Using

    Catch exError As System.Threading.ThreadAbortException
      'If the thread is aborted, we don't need any warning and will quit immediatelly
      Throw

    Catch exError As Exception
      ' Only the INSERT can fail here, because this overload runs no identity query.
      Throw New ApplicationException("clsDbxContacts.Insert: " + "Error inserting record to table ""xContacts"": " + exError.Message, exError)

    End Try
  End Sub
#End Region


#Region "InsertRowInTransactionFromDataRow"
  ''' <summary>
  ''' Transactional counterpart of the first InsertAutoKeys, with the same column list and
  ''' row-to-parameter mapping but with both commands bound to stTransaction. The generated key is
  ''' written back into drRow before the caller commits. If the caller later rolls back, drRow still
  ''' holds a ContactID that no stored row has.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrxContacts)
    'Make the insert query
    Dim strQuery As String = "INSERT INTO [xContacts] ([ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]) VALUES (@ContactCode, @ContactPosition, @ContactFirstName, @ContactLastName, @ContactInitials, @ContactPhone1, @ContactPhone2, @ContactMobile, @ContactFax, @ContactEmail, @ContactNote, @ContactIsActive, @SalutationID, @CompanyID, @DepartmentID, @ContactPicture)"
    'Prepare the command to insert
    Try
      ' The INSERT joins the caller's transaction; without that binding, SqlClient throws when the
      ' connection has a pending local transaction.
      Using scmCommand As New SqlCommand(strQuery, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        'Give the parameter the value from field
        scmCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactCode)
        scmCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactPosition)
        scmCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactFirstName)
        scmCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactLastName)
        scmCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactInitials)
        scmCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactPhone1)
        scmCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactPhone2)
        scmCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactMobile)
        scmCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactFax)
        scmCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactEmail)
        scmCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactNote)
        scmCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameContactIsActive)
        scmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = drRow.Item(FieldNameSalutationID)
        scmCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow.Item(FieldNameCompanyID)
        scmCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = drRow.Item(FieldNameDepartmentID)
        scmCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = drRow.Item(FieldNameContactPicture)

        'Execute the insert command
        scmCommand.ExecuteNonQuery()
      End Using
      'Get last value
      Using scmCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        ' Bound to the same transaction, so the query runs in the same session right after the
        ' INSERT, and the Decimal result is stored in drRow as returned.
        drRow.Item(FieldNameContactID) = scmCommand.ExecuteScalar
      End Using

    Catch exError As System.Threading.ThreadAbortException
      'If the thread is aborted, we don't need any warning and will quit immediatelly
      Throw

    Catch exError As Exception
      ' If the identity query fails after the INSERT succeeded, the row exists only inside the
      ' open transaction: a rollback by the caller removes it, while a commit keeps it even though
      ' drRow got no new key.
      Throw New ApplicationException("clsDbxContacts.InsertAutoKeys: " + "Error inserting record to table ""xContacts"": " + exError.Message, exError)

    End Try
  End Sub

  ''' <summary>
  ''' Transactional counterpart of the first InsertManualKeys: ContactID comes from drRow, and the
  ''' key and the other sixteen columns are written within stTransaction, with no identity query
  ''' afterwards.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrxContacts)
    'Make the insert query
    Dim strQuery As String = "INSERT INTO [xContacts] ([ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture]) VALUES (@ContactID, @ContactCode, @ContactPosition, @ContactFirstName, @ContactLastName, @ContactInitials, @ContactPhone1, @ContactPhone2, @ContactMobile, @ContactFax, @ContactEmail, @ContactNote, @ContactIsActive, @SalutationID, @CompanyID, @DepartmentID, @ContactPicture)"
    'Prepare the command to insert
    Try
      ' Bound to stTransaction for the same reason as in the auto-key method above.
      Using scmCommand As New SqlCommand(strQuery, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        'Give the parameter the value from field
        scmCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = drRow.Item(FieldNameContactID)
        scmCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactCode)
        scmCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactPosition)
        scmCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactFirstName)
        scmCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactLastName)
        scmCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactInitials)
        scmCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactPhone1)
        scmCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactPhone2)
        scmCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactMobile)
        scmCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactFax)
        scmCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactEmail)
        scmCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = drRow.Item(FieldNameContactNote)
        scmCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameContactIsActive)
        scmCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = drRow.Item(FieldNameSalutationID)
        scmCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow.Item(FieldNameCompanyID)
        scmCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = drRow.Item(FieldNameDepartmentID)
        ' The picture goes through unchanged from the row, as in every row-based method, so it
        ' must be a byte array or DBNull.
        scmCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = drRow.Item(FieldNameContactPicture)
        'Execute the insert command
        scmCommand.ExecuteNonQuery()
      End Using
    Catch exError As System.Threading.ThreadAbortException
      'If the thread is aborted, we don't need any warning and will quit immediatelly
      Throw

    Catch exError As Exception
      ' The wrapped exception leaves stTransaction open; the caller decides whether to commit or
      ' roll back.
      Throw New ApplicationException("clsDbxContacts.Insert: " + "Error inserting record to table ""xContacts"": " + exError.Message, exError)
    End Try
  End Sub
#End Region

End Class
