' Writes new rows into the xContacts SQL Server table, one INSERT per call, through parameterized
' commands whose column lists, placeholder names and SqlDbType choices are kept in step with the
' field constants at the top. There are three shapes of call. One takes loose parameters and opens
' its own connection. One takes a clsDrxContacts row, read and written through the field name
' constants. One takes loose parameters and runs on a connection the caller owns. The key is
' either left to the table and read back with SELECT @@Identity on the same connection, or
' supplied by the caller, which two of the three explicit-key methods wrap in a same-batch
' IDENTITY_INSERT ON/OFF pair. Every failure other than a thread abort reaches the caller as an
' ApplicationException naming the class and table, with the original exception as InnerException.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxContacts

    ' Field Name and Field Type Constants:
    Public Const FieldNameContactID As String = "ContactID"
    ''' <summary>
    ''' Each column of xContacts has a name constant and a matching SqlDbType constant. The
    ''' row-based methods index drRow by the name constants, but the SQL text and the Parameters.Add
    ''' calls repeat the names and types as literals. Renaming or retyping a column therefore means
    ''' changing the constant pair, every column list, every placeholder and every Parameters.Add
    ''' line together.
    ''' </summary>
    Public Const FieldTypeContactID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNameContactCode As String = "ContactCode"
    Public Const FieldTypeContactCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameContactPosition As String = "ContactPosition"
    Public Const FieldTypeContactPosition As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameContactFirstName As String = "ContactFirstName"
    Public Const FieldTypeContactFirstName As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameContactLastName As String = "ContactLastName"
    Public Const FieldTypeContactLastName As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameContactInitials As String = "ContactInitials"
    Public Const FieldTypeContactInitials As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameContactPhone1 As String = "ContactPhone1"
    Public Const FieldTypeContactPhone1 As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameContactPhone2 As String = "ContactPhone2"
    Public Const FieldTypeContactPhone2 As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameContactMobile As String = "ContactMobile"
    Public Const FieldTypeContactMobile As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameContactFax As String = "ContactFax"
    Public Const FieldTypeContactFax As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameContactEmail As String = "ContactEmail"
    Public Const FieldTypeContactEmail As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameContactNote As String = "ContactNote"
    Public Const FieldTypeContactNote As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameContactIsActive As String = "ContactIsActive"
    ''' <summary>
    ''' Bit is the only flag column; a Boolean True is sent as 1 and False as 0.
    ''' </summary>
    Public Const FieldTypeContactIsActive As SqlDbType = SqlDbType.Bit
    Public Const FieldNameSalutationID As String = "SalutationID"
    Public Const FieldTypeSalutationID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNameCompanyID As String = "CompanyID"
    Public Const FieldTypeCompanyID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNameDepartmentID As String = "DepartmentID"
    Public Const FieldTypeDepartmentID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNameContactPicture As String = "ContactPicture"
    ''' <summary>
    ''' Image carries the picture as raw bytes. It is the only column that the loose-parameter
    ''' methods turn into DBNull when no value is given.
    ''' </summary>
    Public Const FieldTypeContactPicture As SqlDbType = SqlDbType.Image

    Friend Shared Function Insert(ByVal strContactCode As String, _
                                  ByVal strContactPosition As String, _
                                  ByVal strContactFirstName As String, _
                                  ByVal strContactLastName As String, _
                                  ByVal strContactInitials As String, _
                                  ByVal strContactPhone1 As String, _
                                  ByVal strContactPhone2 As String, _
                                  ByVal strContactMobile As String, _
                                  ByVal strContactFax As String, _
                                  ByVal strContactEmail As String, _
                                  ByVal strContactNote As String, _
                                  ByVal blnContactIsActive As Boolean, _
                                  ByVal lngSalutationID As Long, _
                                  ByVal lngCompanyID As Long, _
                                  ByVal lngDepartmentID As Long, _
                                  ByVal abytContactPicture() As Byte) As Long

        ' Purpose : This function inserts a row into the xContacts table.
        '           The input parameters provide the field values that are saved.

        ' Assume failure.
        Insert = 00000

        ' Any failure from here on, including opening the connection, is handled by the catch
        ' blocks below.
        Try
            Dim strSQL As String

            ' The column list and the VALUES list are matched by position, not by name, so a
            ' column added to one list must go in the same place in the other. ContactID is left
            ' out, and the value the table gives it is read back below.
            strSQL = "INSERT INTO [xContacts] " & _
                                "(" & _
                                "[ContactCode]" & _
                                ", [ContactPosition]" & _
                                ", [ContactFirstName]" & _
                                ", [ContactLastName]" & _
                                ", [ContactInitials]" & _
                                ", [ContactPhone1]" & _
                                ", [ContactPhone2]" & _
                                ", [ContactMobile]" & _
                                ", [ContactFax]" & _
                                ", [ContactEmail]" & _
                                ", [ContactNote]" & _
                                ", [ContactIsActive]" & _
                                ", [SalutationID]" & _
                                ", [CompanyID]" & _
                                ", [DepartmentID]" & _
                                ", [ContactPicture]" & _
                                ")" & _
                                " VALUES " & _
                                "(" & _
                                "@ContactCode" & _
                                ", @ContactPosition" & _
                                ", @ContactFirstName" & _
                                ", @ContactLastName" & _
                                ", @ContactInitials" & _
                                ", @ContactPhone1" & _
                                ", @ContactPhone2" & _
                                ", @ContactMobile" & _
                                ", @ContactFax" & _
                                ", @ContactEmail" & _
                                ", @ContactNote" & _
                                ", @ContactIsActive" & _
                                ", @SalutationID" & _
                                ", @CompanyID" & _
                                ", @DepartmentID" & _
                                ", @ContactPicture" & _
                                ")"

            ' A fresh connection is built for each call from g_strConnectionString. The Using
            ' block disposes it even when a command throws.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    ' The limit is 30 seconds per command. A slower insert raises a SqlException,
                    ' which the general catch wraps.
                    cmdCommand.CommandTimeout = 30

                    ' Placeholder names must match the @ names in strSQL exactly. VarChar is given
                    ' with no size, so SqlClient sizes each parameter from the string passed. A
                    ' Nothing string leaves the parameter value null, which SqlClient does not
                    ' send, so the command fails and comes back as the wrapped
                    ' ApplicationException. Only the picture is mapped to DBNull.
                    cmdCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = strContactCode
                    cmdCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = strContactPosition
                    cmdCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = strContactFirstName
                    cmdCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = strContactLastName
                    cmdCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = strContactInitials
                    cmdCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = strContactPhone1
                    cmdCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = strContactPhone2
                    cmdCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = strContactMobile
                    cmdCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = strContactFax
                    cmdCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = strContactEmail
                    cmdCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = strContactNote
                    cmdCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
                    ' The three Long IDs go out as BigInt with no range check. A 0 is sent as 0,
                    ' not as NULL, so whether a zero is accepted is up to the table.
                    cmdCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
                    cmdCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                    cmdCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
                    ' Nothing means no picture and stores NULL. An empty array is not Nothing, so
                    ' New Byte() {} takes the Else branch and stores a zero-length value instead
                    ' of NULL.
                    If abytContactPicture Is Nothing Then
                        cmdCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
                    Else
                        cmdCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
                    End If

                    ' The affected-row count is ignored; a failed insert shows up only as an
                    ' exception.
                    cmdCommand.ExecuteNonQuery()
                End Using

                ' This runs on the same still-open connection, after the insert command is
                ' disposed. @@Identity reports the last identity made in that session in any
                ' scope, so a trigger that inserts into another table with an identity column
                ' would change the value read here.
                Using cmdCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    cmdCommand.CommandTimeout = 30
                    ' @@Identity comes back as a decimal, which CType narrows to Long. If the
                    ' session has made no identity value, the scalar is DBNull, the cast throws
                    ' InvalidCastException, and the caller gets it wrapped in
                    ' ApplicationException.
                    Insert = CType(cmdCommand.ExecuteScalar(), Long)
                End Using

                ' This is only the normal path; on an exception the Using block still closes the
                ' connection when it disposes it.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ExecuteReader is currently blocked by a ThreadAbortException.
            Throw

        Catch ex As Exception
            ' Any other failure, from opening the connection to reading the identity, is rethrown
            ' as ApplicationException with the original kept as InnerException. Callers that catch
            ' SqlException directly will not see it. The ThreadAbortException clause must stay
            ' above this one, since catch clauses are tried in order.
            Throw New ApplicationException("clsDbxContacts.Insert: Error inserting record to table ""xContacts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same insert as the function above, except the caller chooses ContactID and nothing is
    ''' returned. It opens its own connection, so the IDENTITY_INSERT switch it turns on is set on
    ''' that connection's session, not on any connection the caller holds.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngContactID As Long, _
                             ByVal strContactCode As String, _
                             ByVal strContactPosition As String, _
                             ByVal strContactFirstName As String, _
                             ByVal strContactLastName As String, _
                             ByVal strContactInitials As String, _
                             ByVal strContactPhone1 As String, _
                             ByVal strContactPhone2 As String, _
                             ByVal strContactMobile As String, _
                             ByVal strContactFax As String, _
                             ByVal strContactEmail As String, _
                             ByVal strContactNote As String, _
                             ByVal blnContactIsActive As Boolean, _
                             ByVal lngSalutationID As Long, _
                             ByVal lngCompanyID As Long, _
                             ByVal lngDepartmentID As Long, _
                             ByVal abytContactPicture() As Byte)

        ' Purpose : This function inserts a row into the xContacts table.
        '           The input parameters provide the field values that are saved.

        Try
            Dim strSQL As String

            ' IDENTITY_INSERT ON, the INSERT and IDENTITY_INSERT OFF travel as one batch on one
            ' session. The setting is per session, and SQL Server lets only one table per session
            ' have it ON at a time. Without the ON, an explicit value for the table's identity
            ' column is refused. ContactID leads both lists here.
            strSQL = "SET IDENTITY_INSERT [xContacts] ON; INSERT INTO [xContacts] " & _
                                "(" & _
                                   "[ContactID]" & _
                                ", [ContactCode]" & _
                                ", [ContactPosition]" & _
                                ", [ContactFirstName]" & _
                                ", [ContactLastName]" & _
                                ", [ContactInitials]" & _
                                ", [ContactPhone1]" & _
                                ", [ContactPhone2]" & _
                                ", [ContactMobile]" & _
                                ", [ContactFax]" & _
                                ", [ContactEmail]" & _
                                ", [ContactNote]" & _
                                ", [ContactIsActive]" & _
                                ", [SalutationID]" & _
                                ", [CompanyID]" & _
                                ", [DepartmentID]" & _
                                ", [ContactPicture]" & _
                                ")" & _
                                " VALUES " & _
                                "(" & _
                                   "@ContactID" & _
                                ", @ContactCode" & _
                                ", @ContactPosition" & _
                                ", @ContactFirstName" & _
                                ", @ContactLastName" & _
                                ", @ContactInitials" & _
                                ", @ContactPhone1" & _
                                ", @ContactPhone2" & _
                                ", @ContactMobile" & _
                                ", @ContactFax" & _
                                ", @ContactEmail" & _
                                ", @ContactNote" & _
                                ", @ContactIsActive" & _
                                ", @SalutationID" & _
                                ", @CompanyID" & _
                                ", @DepartmentID" & _
                                ", @ContactPicture" & _
                                "); SET IDENTITY_INSERT [xContacts] OFF"

            ' Own connection, as in the key-returning overload. No identity is read back because
            ' the key is already known.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 30

                    ' The caller's key is sent as BigInt. Whether a duplicate key is refused
                    ' depends on the table's constraints; if it is, the failure surfaces as the
                    ' wrapped ApplicationException.
                    cmdCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                    cmdCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = strContactCode
                    cmdCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = strContactPosition
                    cmdCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = strContactFirstName
                    cmdCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = strContactLastName
                    cmdCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = strContactInitials
                    cmdCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = strContactPhone1
                    cmdCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = strContactPhone2
                    cmdCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = strContactMobile
                    cmdCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = strContactFax
                    cmdCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = strContactEmail
                    cmdCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = strContactNote
                    cmdCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
                    cmdCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
                    cmdCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                    cmdCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
                    ' Same picture rule as above: Nothing stores NULL, while a zero-length array
                    ' stores an empty value.
                    If abytContactPicture Is Nothing Then
                        cmdCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
                    Else
                        cmdCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
                    End If

                    ' This one ExecuteNonQuery runs all three statements of the batch.
                    cmdCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ExecuteReader is currently blocked by a ThreadAbortException.
            Throw

        Catch ex As Exception
            ' Wrapped the same way as the key-returning overload. The message names Insert for
            ' both overloads, so the stack trace, not the text, tells them apart.
            Throw New ApplicationException("clsDbxContacts.Insert: Error inserting record to table ""xContacts"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based counterpart of the key-returning Insert. Every value is read from drRow through
    ''' the field name constants. The generated key is written back into the row's ContactID field
    ''' instead of being returned, so the caller finds the new key on the same object it passed in.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrxContacts)

        ' Purpose : This function inserts a row into the xContacts table.
        '           The input parameters provide the field values that are saved.

        Try
            Dim strSQL As String

            ' Same column and placeholder lists as the first Insert, again without ContactID.
            strSQL = "INSERT INTO [xContacts] " & _
                                "(" & _
                                "[ContactCode]" & _
                                ", [ContactPosition]" & _
                                ", [ContactFirstName]" & _
                                ", [ContactLastName]" & _
                                ", [ContactInitials]" & _
                                ", [ContactPhone1]" & _
                                ", [ContactPhone2]" & _
                                ", [ContactMobile]" & _
                                ", [ContactFax]" & _
                                ", [ContactEmail]" & _
                                ", [ContactNote]" & _
                                ", [ContactIsActive]" & _
                                ", [SalutationID]" & _
                                ", [CompanyID]" & _
                                ", [DepartmentID]" & _
                                ", [ContactPicture]" & _
                                ")" & _
                                " VALUES " & _
                                "(" & _
                                "@ContactCode" & _
                                ", @ContactPosition" & _
                                ", @ContactFirstName" & _
                                ", @ContactLastName" & _
                                ", @ContactInitials" & _
                                ", @ContactPhone1" & _
                                ", @ContactPhone2" & _
                                ", @ContactMobile" & _
                                ", @ContactFax" & _
                                ", @ContactEmail" & _
                                ", @ContactNote" & _
                                ", @ContactIsActive" & _
                                ", @SalutationID" & _
                                ", @CompanyID" & _
                                ", @DepartmentID" & _
                                ", @ContactPicture" & _
                                ")"

            ' A private connection again, so the @@Identity read below sees only this session's
            ' insert.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 30

                    ' Values are taken from drRow as they are, with no conversion or Nothing
                    ' check. Each is paired with the SqlDbType literal that matches its FieldType
                    ' constant. SqlClient converts the object to that type when the command runs,
                    ' so a value that does not fit fails at ExecuteNonQuery.
                    cmdCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = drRow(FieldNameContactCode)
                    cmdCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = drRow(FieldNameContactPosition)
                    cmdCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = drRow(FieldNameContactFirstName)
                    cmdCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = drRow(FieldNameContactLastName)
                    cmdCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = drRow(FieldNameContactInitials)
                    cmdCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = drRow(FieldNameContactPhone1)
                    cmdCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = drRow(FieldNameContactPhone2)
                    cmdCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = drRow(FieldNameContactMobile)
                    cmdCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = drRow(FieldNameContactFax)
                    cmdCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = drRow(FieldNameContactEmail)
                    cmdCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = drRow(FieldNameContactNote)
                    cmdCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = drRow(FieldNameContactIsActive)
                    cmdCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = drRow(FieldNameSalutationID)
                    cmdCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
                    cmdCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = drRow(FieldNameDepartmentID)
                    ' Unlike the loose-parameter methods, the picture is passed through unchanged.
                    ' Whether an absent picture becomes NULL depends on what drRow returns for it.
                    cmdCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = drRow(FieldNameContactPicture)

                    ' This must finish before the identity query, which reads the value this
                    ' statement generated.
                    cmdCommand.ExecuteNonQuery()
                End Using

                ' Same session rule as in Insert: the read has to share this connection and follow
                ' the insert.
                Using cmdCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    cmdCommand.CommandTimeout = 30
                    ' The raw scalar is handed to the row's indexer without a cast to Long.
                    ' @@Identity yields a decimal, so any conversion to the ContactID field's type
                    ' happens in that setter.
                    drRow(FieldNameContactID) = cmdCommand.ExecuteScalar()
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ExecuteReader is currently blocked by a ThreadAbortException.
            Throw

        Catch ex As Exception
            ' Failures are wrapped with the method's own name in the message and the original as
            ' InnerException.
            Throw New ApplicationException("clsDbxContacts.InsertAutoKeys: Error inserting record to table ""xContacts"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based counterpart of the explicit-key Insert. ContactID is read from drRow along with
    ''' every other field and inserted under the same IDENTITY_INSERT bracket. Nothing is written
    ''' back to the row.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrxContacts)

        ' Purpose : This function inserts a row into the xContacts table.
        '           The input parameters provide the field values that are saved.

        Try
            Dim strSQL As String

            ' The IDENTITY_INSERT ON/OFF pair is part of the same batch and runs on this method's
            ' own connection; ContactID leads both lists.
            strSQL = "SET IDENTITY_INSERT [xContacts] ON; INSERT INTO [xContacts] " & _
                                "(" & _
                                   "[ContactID]" & _
                                ", [ContactCode]" & _
                                ", [ContactPosition]" & _
                                ", [ContactFirstName]" & _
                                ", [ContactLastName]" & _
                                ", [ContactInitials]" & _
                                ", [ContactPhone1]" & _
                                ", [ContactPhone2]" & _
                                ", [ContactMobile]" & _
                                ", [ContactFax]" & _
                                ", [ContactEmail]" & _
                                ", [ContactNote]" & _
                                ", [ContactIsActive]" & _
                                ", [SalutationID]" & _
                                ", [CompanyID]" & _
                                ", [DepartmentID]" & _
                                ", [ContactPicture]" & _
                                ")" & _
                                " VALUES " & _
                                "(" & _
                                   "@ContactID" & _
                                ", @ContactCode" & _
                                ", @ContactPosition" & _
                                ", @ContactFirstName" & _
                                ", @ContactLastName" & _
                                ", @ContactInitials" & _
                                ", @ContactPhone1" & _
                                ", @ContactPhone2" & _
                                ", @ContactMobile" & _
                                ", @ContactFax" & _
                                ", @ContactEmail" & _
                                ", @ContactNote" & _
                                ", @ContactIsActive" & _
                                ", @SalutationID" & _
                                ", @CompanyID" & _
                                ", @DepartmentID" & _
                                ", @ContactPicture" & _
                                "); SET IDENTITY_INSERT [xContacts] OFF"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 30

                    ' ContactID is taken from the row. A value that does not convert to BigInt, or
                    ' a null the column refuses, fails the whole batch.
                    cmdCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = drRow(FieldNameContactID)
                    cmdCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = drRow(FieldNameContactCode)
                    cmdCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = drRow(FieldNameContactPosition)
                    cmdCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = drRow(FieldNameContactFirstName)
                    cmdCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = drRow(FieldNameContactLastName)
                    cmdCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = drRow(FieldNameContactInitials)
                    cmdCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = drRow(FieldNameContactPhone1)
                    cmdCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = drRow(FieldNameContactPhone2)
                    cmdCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = drRow(FieldNameContactMobile)
                    cmdCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = drRow(FieldNameContactFax)
                    cmdCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = drRow(FieldNameContactEmail)
                    cmdCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = drRow(FieldNameContactNote)
                    cmdCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = drRow(FieldNameContactIsActive)
                    cmdCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = drRow(FieldNameSalutationID)
                    cmdCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
                    cmdCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = drRow(FieldNameDepartmentID)
                    ' No DBNull mapping here either; whatever the row holds for the picture is
                    ' sent.
                    cmdCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = drRow(FieldNameContactPicture)

                    ' All three statements run in this single call. No key is read back because
                    ' the row already holds it.
                    cmdCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ExecuteReader is currently blocked by a ThreadAbortException.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.Insert: Error inserting record to table ""xContacts"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
                                  ByVal strContactCode As String, _
                                  ByVal strContactPosition As String, _
                                  ByVal strContactFirstName As String, _
                                  ByVal strContactLastName As String, _
                                  ByVal strContactInitials As String, _
                                  ByVal strContactPhone1 As String, _
                                  ByVal strContactPhone2 As String, _
                                  ByVal strContactMobile As String, _
                                  ByVal strContactFax As String, _
                                  ByVal strContactEmail As String, _
                                  ByVal strContactNote As String, _
                                  ByVal blnContactIsActive As Boolean, _
                                  ByVal lngSalutationID As Long, _
                                  ByVal lngCompanyID As Long, _
                                  ByVal lngDepartmentID As Long, _
                                  ByVal abytContactPicture() As Byte) As Long

        ' Purpose : This function inserts a row into the xContacts table.
        '           The input parameters provide the field values that are saved.

        ' Assume failure.
        Insert = 00000

        ' There is no Using block around the connection here, since disposing scConnection would
        ' close the caller's connection.
        Try
            Dim strSQL As String

            strSQL = "INSERT INTO [xContacts] " & _
                                "(" & _
                                "[ContactCode]" & _
                                ", [ContactPosition]" & _
                                ", [ContactFirstName]" & _
                                ", [ContactLastName]" & _
                                ", [ContactInitials]" & _
                                ", [ContactPhone1]" & _
                                ", [ContactPhone2]" & _
                                ", [ContactMobile]" & _
                                ", [ContactFax]" & _
                                ", [ContactEmail]" & _
                                ", [ContactNote]" & _
                                ", [ContactIsActive]" & _
                                ", [SalutationID]" & _
                                ", [CompanyID]" & _
                                ", [DepartmentID]" & _
                                ", [ContactPicture]" & _
                                ")" & _
                                " VALUES " & _
                                "(" & _
                                "@ContactCode" & _
                                ", @ContactPosition" & _
                                ", @ContactFirstName" & _
                                ", @ContactLastName" & _
                                ", @ContactInitials" & _
                                ", @ContactPhone1" & _
                                ", @ContactPhone2" & _
                                ", @ContactMobile" & _
                                ", @ContactFax" & _
                                ", @ContactEmail" & _
                                ", @ContactNote" & _
                                ", @ContactIsActive" & _
                                ", @SalutationID" & _
                                ", @CompanyID" & _
                                ", @DepartmentID" & _
                                ", @ContactPicture" & _
                                ")"

            ' Only the command is disposed, and scConnection is left in whatever state the caller
            ' gave it. A closed connection makes ExecuteNonQuery throw InvalidOperationException,
            ' which is then wrapped.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                ' Parameter handling matches the connection-owning overload, including the
                ' Nothing-string and picture rules.
                cmdCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = strContactCode
                cmdCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = strContactPosition
                cmdCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = strContactFirstName
                cmdCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = strContactLastName
                cmdCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = strContactInitials
                cmdCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = strContactPhone1
                cmdCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = strContactPhone2
                cmdCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = strContactMobile
                cmdCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = strContactFax
                cmdCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = strContactEmail
                cmdCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = strContactNote
                cmdCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
                cmdCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
                cmdCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                cmdCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
                If abytContactPicture Is Nothing Then
                    cmdCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
                End If

                cmdCommand.ExecuteNonQuery()
            End Using

            ' This runs on the caller's connection straight after the insert, so it reads the
            ' identity that insert made in that session.
            Using cmdCommand As New SqlCommand("SELECT @@Identity", scConnection)
                cmdCommand.CommandTimeout = 30
                ' Same decimal-to-Long cast as the first overload; a DBNull here also ends in a
                ' wrapped InvalidCastException.
                Insert = CType(cmdCommand.ExecuteScalar(), Long)
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ExecuteReader is currently blocked by a ThreadAbortException.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.Insert: Error inserting record to table ""xContacts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Explicit-key insert on the caller's open connection, returning nothing. Like the function
    ''' above, it neither opens nor closes scConnection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                             ByVal lngContactID As Long, _
                             ByVal strContactCode As String, _
                             ByVal strContactPosition As String, _
                             ByVal strContactFirstName As String, _
                             ByVal strContactLastName As String, _
                             ByVal strContactInitials As String, _
                             ByVal strContactPhone1 As String, _
                             ByVal strContactPhone2 As String, _
                             ByVal strContactMobile As String, _
                             ByVal strContactFax As String, _
                             ByVal strContactEmail As String, _
                             ByVal strContactNote As String, _
                             ByVal blnContactIsActive As Boolean, _
                             ByVal lngSalutationID As Long, _
                             ByVal lngCompanyID As Long, _
                             ByVal lngDepartmentID As Long, _
                             ByVal abytContactPicture() As Byte)

        ' Purpose : This function inserts a row into the xContacts table.
        '           The input parameters provide the field values that are saved.

        Try
            Dim strSQL As String

            ' This statement carries no IDENTITY_INSERT ON/OFF pair, unlike the other explicit-key
            ' methods. Whether an explicit ContactID is accepted rests on the table and on the
            ' session settings of the caller's connection. A caller that has already run SET
            ' IDENTITY_INSERT [xContacts] ON on this connection gets the same effect as the
            ' bracketed methods.
            strSQL = "INSERT INTO [xContacts] " & _
                                "(" & _
                                   "[ContactID]" & _
                                ", [ContactCode]" & _
                                ", [ContactPosition]" & _
                                ", [ContactFirstName]" & _
                                ", [ContactLastName]" & _
                                ", [ContactInitials]" & _
                                ", [ContactPhone1]" & _
                                ", [ContactPhone2]" & _
                                ", [ContactMobile]" & _
                                ", [ContactFax]" & _
                                ", [ContactEmail]" & _
                                ", [ContactNote]" & _
                                ", [ContactIsActive]" & _
                                ", [SalutationID]" & _
                                ", [CompanyID]" & _
                                ", [DepartmentID]" & _
                                ", [ContactPicture]" & _
                                ")" & _
                                " VALUES " & _
                                "(" & _
                                   "@ContactID" & _
                                ", @ContactCode" & _
                                ", @ContactPosition" & _
                                ", @ContactFirstName" & _
                                ", @ContactLastName" & _
                                ", @ContactInitials" & _
                                ", @ContactPhone1" & _
                                ", @ContactPhone2" & _
                                ", @ContactMobile" & _
                                ", @ContactFax" & _
                                ", @ContactEmail" & _
                                ", @ContactNote" & _
                                ", @ContactIsActive" & _
                                ", @SalutationID" & _
                                ", @CompanyID" & _
                                ", @DepartmentID" & _
                                ", @ContactPicture" & _
                                ")"

            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30

                ' The caller's key is sent as BigInt in the first position, to match the column
                ' list.
                cmdCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                cmdCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = strContactCode
                cmdCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = strContactPosition
                cmdCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = strContactFirstName
                cmdCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = strContactLastName
                cmdCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = strContactInitials
                cmdCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = strContactPhone1
                cmdCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = strContactPhone2
                cmdCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = strContactMobile
                cmdCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = strContactFax
                cmdCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = strContactEmail
                cmdCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = strContactNote
                cmdCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
                cmdCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
                cmdCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                cmdCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
                If abytContactPicture Is Nothing Then
                    cmdCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
                End If

                ' A single statement; no identity is read because the key was supplied.
                cmdCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ExecuteReader is currently blocked by a ThreadAbortException.
            Throw

        Catch ex As Exception
            ' Failures are wrapped as in the other methods, and this method does not close the
            ' caller's connection on failure either.
            Throw New ApplicationException("clsDbxContacts.Insert: Error inserting record to table ""xContacts"": " & ex.Message, ex)
        End Try

    End Sub

End Class
