Imports System.Data.SqlClient

' ==========================================================================================
' 
'   File:           clsDbxCompanies.vb
'   Location:       Quote.Manager.vbproj
' 
'   Description:    This file was created by the Cyrofen Class Builder. This file is a
'                   code module and should NOT require modifications. If additional code
'                   is required, create a clsCompanies.vb file as a wrapper, add the
'                   necessary methods and properties there and modify your code to call
'                   this class instead. 
' 
' ==========================================================================================
Partial Friend NotInheritable Class clsDbxCompanies

#Region " Field Name and Type Constants "

    ' Field name constants. These constants exist so that if a table's
    ' structure changes, only the values of these constants need be
    '  modified, instead of every occurence of each field's name.
    Public Const FieldNameCompanyID As String = "CompanyID"
    ''' <summary>
    ''' The row-based inserts look up drRow.Item by these names, so each value must be a name
    ''' drRow.Item accepts as well as a column of xCompanies. The SQL text in every insert spells
    ''' the column names out, so changing a value here does not change those statements.
    ''' </summary>
    Public Const FieldNameCompanyCode As String = "CompanyCode"
    Public Const FieldNameCompanyName As String = "CompanyName"
    Public Const FieldNameCompanyABN As String = "CompanyABN"
    Public Const FieldNameCompanyDate As String = "CompanyDate"
    Public Const FieldNameCompanyIsActive As String = "CompanyIsActive"
    Public Const FieldNameCompanyNote As String = "CompanyNote"
    Public Const FieldNameCompanyTypeID As String = "CompanyTypeID"
    Public Const FieldNameCompanyWebsite As String = "CompanyWebsite"

    ' Field Type Constants
    ' These constants are provided as a convenience, allowing developers to specify the
    ' exact data type required when using, for example, the clsParameter class.
    ' Other values than those specified below should never be used with this table.
    Public Const FieldTypeCompanyID As SqlDbType = SqlDbType.BigInt
    ''' <summary>
    ''' The insert methods write their SqlDbType values out in each Parameters.Add call rather than
    ''' using these constants, so a type change here has to be repeated there by hand.
    ''' </summary>
    Public Const FieldTypeCompanyCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldTypeCompanyName As SqlDbType = SqlDbType.VarChar
    Public Const FieldTypeCompanyABN As SqlDbType = SqlDbType.VarChar
    ''' <summary>
    ''' SQL DateTime holds only 1753-01-01 to 9999-12-31 and rounds to steps of 1/300 second. Date's
    ''' default value, 0001-01-01, is outside that range and fails the insert. A time of
    ''' 12:00:00.001 is stored as 12:00:00.000.
    ''' </summary>
    Public Const FieldTypeCompanyDate As SqlDbType = SqlDbType.DateTime
    Public Const FieldTypeCompanyIsActive As SqlDbType = SqlDbType.Bit
    Public Const FieldTypeCompanyNote As SqlDbType = SqlDbType.VarChar
    Public Const FieldTypeCompanyTypeID As SqlDbType = SqlDbType.BigInt
    Public Const FieldTypeCompanyWebsite As SqlDbType = SqlDbType.VarChar

#End Region

#Region " Insert Methods "

    ''' <summary>
    ''' Opens its own connection, inserts one row and returns the ID the table generated. There is
    ''' no transaction, so the row is committed by ExecuteNonQuery. If reading the ID then fails,
    ''' the row stays in the table and the caller still gets an exception.
    ''' </summary>
    Friend Overloads Shared Function Insert( _
                ByVal strCompanyCode As String, _
                ByVal strCompanyName As String, _
                ByVal strCompanyABN As String, _
                ByVal dtCompanyDate As Date, _
                ByVal blnCompanyIsActive As Boolean, _
                ByVal strCompanyNote As String, _
                ByVal lngCompanyTypeID As Long, _
                ByVal strCompanyWebsite As String) As Long

        ' ----------------------------------------------------------------
        ' Procedure:    Insert
        ' Description:  Inserts a single row of data to table "xCompanies"
        ' 
        ' Parameters:   strCompanyCode (Field Type: VarChar)
        '               strCompanyName (Field Type: VarChar)
        '               strCompanyABN (Field Type: VarChar)
        '               dtCompanyDate (Field Type: DateTime)
        '               blnCompanyIsActive (Field Type: Bit)
        '               strCompanyNote (Field Type: VarChar)
        '               lngCompanyTypeID (Field Type: BigInt)
        '               strCompanyWebsite (Field Type: VarChar)
        ' ----------------------------------------------------------------
        Try
            ' CompanyID is left out so the table supplies it. The ID read below is only meaningful
            ' if CompanyID is an identity column.
            Dim strSql As String = "INSERT INTO [xCompanies] " & _
                    "([CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]) VALUES " & _
                    "(@CompanyCode, @CompanyName, @CompanyABN, @CompanyDate, @CompanyIsActive, @CompanyNote, @CompanyTypeID, @CompanyWebsite)"

            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()

                ' Do insert
                Using cmCommand As SqlCommand = New SqlCommand(strSql, cnConnection)
                    ' Thirty seconds. A timeout surfaces as a SqlException, which the catch below
                    ' wraps like any other error.
                    cmCommand.CommandTimeout = 30

                    ' Set parameters
                    cmCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
                    ' A string passed as Nothing leaves its parameter with no value. SqlClient
                    ' then treats it as not supplied, and SQL Server rejects the statement.
                    ' VarChar parameters are given no size, so the size is taken from each value.
                    cmCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
                    cmCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = strCompanyABN
                    ' dtCompanyDate must lie in the SQL DateTime range noted on
                    ' FieldTypeCompanyDate, or the insert fails before it reaches the table.
                    cmCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = dtCompanyDate
                    cmCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = blnCompanyIsActive
                    cmCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
                    cmCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = lngCompanyTypeID
                    cmCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite

                    ' Under autocommit the row is permanent as soon as this returns.
                    cmCommand.ExecuteNonQuery()
                End Using

                ' Get the new ID if the table has an Identity primary key
                Using cmCommand As New SqlCommand("SELECT @@Identity", cnConnection)
                    cmCommand.CommandTimeout = 30
                    ' @@Identity is the last identity value made on this connection's session in
                    ' any scope, including a trigger fired by this insert. It must run on the same
                    ' connection, after the insert and before Close. It comes back as numeric, a
                    ' Decimal, which CType narrows to Long. If the session made no identity value
                    ' it is NULL, ExecuteScalar gives DBNull, the cast throws, and the caller sees
                    ' an ApplicationException although the row was inserted.
                    Insert = CType(cmCommand.ExecuteScalar, Long)
                End Using

                ' The ID has already been read. End Using would also close the connection, so this
                ' Close only makes the order explicit.
                cnConnection.Close()

            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Rethrown as is so a thread abort reaches the caller unwrapped rather than as an
            ' ApplicationException.
            Throw
        Catch exError As Exception
            ' Every other failure, including SqlException, timeouts and cast errors, becomes an
            ' ApplicationException. Its message is the method name plus the original message, and
            ' the original is kept as InnerException. Callers that need the SQL error number must
            ' look there.
            Throw New ApplicationException("clsDbxCompanies.Insert: Error inserting record to table ""xCompanies"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Inserts with a CompanyID chosen by the caller and returns nothing. CompanyID is an
    ''' identity column, so the statement itself switches IDENTITY_INSERT ON for xCompanies
    ''' around the insert on the fresh connection this overload opens.
    ''' </summary>
    Friend Overloads Shared Sub Insert( _
                ByVal lngCompanyID As Long, _
                ByVal strCompanyCode As String, _
                ByVal strCompanyName As String, _
                ByVal strCompanyABN As String, _
                ByVal dtCompanyDate As Date, _
                ByVal blnCompanyIsActive As Boolean, _
                ByVal strCompanyNote As String, _
                ByVal lngCompanyTypeID As Long, _
                ByVal strCompanyWebsite As String)

        ' ----------------------------------------------------------------
        ' Procedure:    Insert
        ' Description:  Inserts a single row of data to table "xCompanies"
        ' 
        ' Parameters:   lngCompanyID (Field Type: BigInt)
        '               strCompanyCode (Field Type: VarChar)
        '               strCompanyName (Field Type: VarChar)
        '               strCompanyABN (Field Type: VarChar)
        '               dtCompanyDate (Field Type: DateTime)
        '               blnCompanyIsActive (Field Type: Bit)
        '               strCompanyNote (Field Type: VarChar)
        '               lngCompanyTypeID (Field Type: BigInt)
        '               strCompanyWebsite (Field Type: VarChar)
        ' ----------------------------------------------------------------
        Try
            ' CompanyID is in the column list here, unlike the overloads that return a generated
            ' ID.
            Dim strSql As String = "SET IDENTITY_INSERT [xCompanies] ON; INSERT INTO [xCompanies] " & _
                    "([CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]) VALUES " & _
                    "(@CompanyID, @CompanyCode, @CompanyName, @CompanyABN, @CompanyDate, @CompanyIsActive, @CompanyNote, @CompanyTypeID, @CompanyWebsite); SET IDENTITY_INSERT [xCompanies] OFF"

            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()

                ' Do insert
                Using cmCommand As SqlCommand = New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30

                    ' Set parameters
                    cmCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                    cmCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
                    cmCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
                    cmCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = strCompanyABN
                    cmCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = dtCompanyDate
                    cmCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = blnCompanyIsActive
                    cmCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
                    cmCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = lngCompanyTypeID
                    cmCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite

                    cmCommand.ExecuteNonQuery()
                End Using


                ' Nothing is read back, since the caller already holds the ID.
                cnConnection.Close()

            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.Insert: Error inserting record to table ""xCompanies"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the values held in drRow, then writes the generated ID back into drRow's CompanyID.
    ''' Any CompanyID already in the row is not sent. The row is committed before the ID is read, so
    ''' a failure at that point leaves the row in the table with drRow unchanged.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrxCompanies)

        ' ----------------------------------------------------------------
        ' Procedure:    InsertAutoKeys
        ' Description:  Updates the row with automatically generated keys
        '               for tables with manual and identity keys
        ' 
        ' Parameters:   drRow (The clsDrxCompanies to update).
        ' 
        ' Remarks:      Use this overload for tables with compound keys where
        '               one is an Identity and one is not. The identity key
        '               value will be passed back to the datarow after insert,
        '               but no value for the manual primary key will.
        ' ----------------------------------------------------------------
        Try
            Dim strSql As String = "INSERT INTO [xCompanies] " & _
                "([CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]) VALUES " & _
                "(@CompanyCode, @CompanyName, @CompanyABN, @CompanyDate, @CompanyIsActive, @CompanyNote, @CompanyTypeID, @CompanyWebsite)"

            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()

                ' Add the new record to the database
                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30

                    ' Values are passed as the objects drRow.Item returns. SqlClient converts them
                    ' to the declared types when the command runs, so a value that does not
                    ' convert fails at ExecuteNonQuery.
                    cmCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyCode)
                    cmCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyName)
                    cmCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyABN)
                    cmCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameCompanyDate)
                    cmCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyIsActive)
                    cmCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyNote)
                    cmCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = drRow.Item(FieldNameCompanyTypeID)
                    cmCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyWebsite)

                    cmCommand.ExecuteNonQuery()
                End Using

                ' Get the new ID if the table has an Identity primary key
                Using cmCommand As New SqlCommand("SELECT @@Identity", cnConnection)
                    cmCommand.CommandTimeout = 30
                    ' The value stored is the object ExecuteScalar returns: a Decimal for
                    ' @@Identity, or DBNull when the session made no identity value, not a Long.
                    drRow.Item(FieldNameCompanyID) = cmCommand.ExecuteScalar
                End Using

                cnConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.InsertAutoKeys: Error inserting record to table ""xCompanies"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts every value in drRow, including its CompanyID, and writes nothing back. As in the
    ''' explicit-ID Insert, the statement switches IDENTITY_INSERT on and off around the insert.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrxCompanies)

        ' ----------------------------------------------------------------
        ' Procedure:    InsertManualKeys
        ' Description:  Inserts the row with both manual keys (identity and
        '               manual)
        ' 
        ' Parameters:   drRow (The clsDrxCompanies to update).
        ' 
        ' Remarks:      Use this overload for tables with compound keys where
        '               one is an Identity and one is not. 
        ' ----------------------------------------------------------------
        Try
            Dim strSql As String = "SET IDENTITY_INSERT [xCompanies] ON; INSERT INTO [xCompanies] " & _
                "([CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]) VALUES " & _
                "(@CompanyID, @CompanyCode, @CompanyName, @CompanyABN, @CompanyDate, @CompanyIsActive, @CompanyNote, @CompanyTypeID, @CompanyWebsite); SET IDENTITY_INSERT [xCompanies] OFF"

            Using cnConnection As New SqlConnection(g_strConnectionString)
                cnConnection.Open()

                ' Add the new record to the database
                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30

                    ' The row's CompanyID is sent as it stands. A DBNull here asks for a NULL key.
                    cmCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow.Item(FieldNameCompanyID)
                    cmCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyCode)
                    cmCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyName)
                    cmCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyABN)
                    cmCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameCompanyDate)
                    cmCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyIsActive)
                    cmCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyNote)
                    cmCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = drRow.Item(FieldNameCompanyTypeID)
                    cmCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyWebsite)

                    cmCommand.ExecuteNonQuery()
                End Using


                cnConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.Insert: Error inserting record to table ""xCompanies"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open. It is neither opened, closed nor
    ''' disposed here, so it stays the caller's to manage. If that connection has a pending
    ''' transaction, SqlClient refuses these commands because they carry no transaction; use the
    ''' overload that takes one.
    ''' </summary>
    Friend Overloads Shared Function Insert( _
                ByVal scConnection As SqlConnection, _
                ByVal strCompanyCode As String, _
                ByVal strCompanyName As String, _
                ByVal strCompanyABN As String, _
                ByVal dtCompanyDate As Date, _
                ByVal blnCompanyIsActive As Boolean, _
                ByVal strCompanyNote As String, _
                ByVal lngCompanyTypeID As Long, _
                ByVal strCompanyWebsite As String) As Long

        ' ----------------------------------------------------------------
        ' Procedure:    Insert
        ' Description:  Inserts a single row of data to table "xCompanies"
        ' 
        ' Parameters:   scConnection (A pre-existing SqlConnection object)
        '               strCompanyCode (Field Type: VarChar)
        '               strCompanyName (Field Type: VarChar)
        '               strCompanyABN (Field Type: VarChar)
        '               dtCompanyDate (Field Type: DateTime)
        '               blnCompanyIsActive (Field Type: Bit)
        '               strCompanyNote (Field Type: VarChar)
        '               lngCompanyTypeID (Field Type: BigInt)
        '               strCompanyWebsite (Field Type: VarChar)
        ' ----------------------------------------------------------------
        Try
            Dim strSql As String = "INSERT INTO [xCompanies] " & _
                    "([CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]) VALUES " & _
                    "(@CompanyCode, @CompanyName, @CompanyABN, @CompanyDate, @CompanyIsActive, @CompanyNote, @CompanyTypeID, @CompanyWebsite)"

            ' Do insert
            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Thirty seconds, as in the other overloads.
                cmCommand.CommandTimeout = 30

                ' Set parameters
                cmCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
                cmCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
                cmCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = strCompanyABN
                cmCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = dtCompanyDate
                cmCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = blnCompanyIsActive
                cmCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
                cmCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = lngCompanyTypeID
                cmCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite

                cmCommand.ExecuteNonQuery()
            End Using


            ' Get the new ID if the table has an Identity primary key
            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection)
                cmCommand.CommandTimeout = 30
                ' Read on the caller's connection, because @@Identity belongs to the session that
                ' ran the insert. Any statement the caller runs in between on that connection does
                ' not matter here, since this read follows the insert directly.
                Insert = CType(cmCommand.ExecuteScalar, Long)
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.Insert: Error inserting record to table ""xCompanies"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Explicit-ID insert on the caller's connection. IDENTITY_INSERT is set per session, so a
    ''' caller that needs it can switch it on for xCompanies on this same connection before calling.
    ''' </summary>
    Friend Overloads Shared Sub Insert( _
                ByVal scConnection As SqlConnection, _
                ByVal lngCompanyID As Long, _
                ByVal strCompanyCode As String, _
                ByVal strCompanyName As String, _
                ByVal strCompanyABN As String, _
                ByVal dtCompanyDate As Date, _
                ByVal blnCompanyIsActive As Boolean, _
                ByVal strCompanyNote As String, _
                ByVal lngCompanyTypeID As Long, _
                ByVal strCompanyWebsite As String)

        ' ----------------------------------------------------------------
        ' Procedure:    Insert
        ' Description:  Inserts a single row of data to table "xCompanies"
        ' 
        ' Parameters:   scConnection (A pre-existing SqlConnection object)
        '               lngCompanyID (Field Type: BigInt)
        '               strCompanyCode (Field Type: VarChar)
        '               strCompanyName (Field Type: VarChar)
        '               strCompanyABN (Field Type: VarChar)
        '               dtCompanyDate (Field Type: DateTime)
        '               blnCompanyIsActive (Field Type: Bit)
        '               strCompanyNote (Field Type: VarChar)
        '               lngCompanyTypeID (Field Type: BigInt)
        '               strCompanyWebsite (Field Type: VarChar)
        ' ----------------------------------------------------------------
        Try
            Dim strSql As String = "INSERT INTO [xCompanies] " & _
                    "([CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]) VALUES " & _
                    "(@CompanyID, @CompanyCode, @CompanyName, @CompanyABN, @CompanyDate, @CompanyIsActive, @CompanyNote, @CompanyTypeID, @CompanyWebsite)"

            ' Do insert
            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30

                ' Set parameters
                cmCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                cmCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
                cmCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
                cmCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = strCompanyABN
                cmCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = dtCompanyDate
                cmCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = blnCompanyIsActive
                cmCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
                cmCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = lngCompanyTypeID
                cmCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite

                cmCommand.ExecuteNonQuery()
            End Using


        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.Insert: Error inserting record to table ""xCompanies"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' As the InsertAutoKeys above, but on the caller's open connection. The ID is read on that
    ''' same connection and written into drRow's CompanyID.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrxCompanies)

        ' ----------------------------------------------------------------
        ' Procedure:    InsertAutoKeys
        ' Description:  Updates the row with automatically generated keys
        '               for tables with manual and identity keys
        ' 
        ' Parameters:   scConnection (A pre-existing SqlConnection object)
        '               drRow (The clsDrxCompanies to update).
        ' 
        ' Remarks:      Use this overload for tables with compound keys where
        '               one is an Identity and one is not. The identity key
        '               value will be passed back to the datarow after insert,
        '               but no value for the manual primary key will.
        ' ----------------------------------------------------------------
        Try
            Dim strSql As String = "INSERT INTO [xCompanies] " & _
                "([CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]) VALUES " & _
                "(@CompanyCode, @CompanyName, @CompanyABN, @CompanyDate, @CompanyIsActive, @CompanyNote, @CompanyTypeID, @CompanyWebsite)"

            ' Add the new record to the database
            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyCode)
                cmCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyName)
                cmCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyABN)
                cmCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameCompanyDate)
                cmCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyIsActive)
                cmCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyNote)
                cmCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = drRow.Item(FieldNameCompanyTypeID)
                cmCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyWebsite)

                cmCommand.ExecuteNonQuery()
            End Using


            ' Get the new ID if the table has an Identity primary key
            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection)
                cmCommand.CommandTimeout = 30
                ' Decimal or DBNull, as in the InsertAutoKeys above.
                drRow.Item(FieldNameCompanyID) = cmCommand.ExecuteScalar
            End Using


        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.InsertAutoKeys: Error inserting record to table ""xCompanies"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' As the InsertManualKeys above, on the caller's open connection. A caller needing
    ''' IDENTITY_INSERT can set it on this connection beforehand.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrxCompanies)

        ' ----------------------------------------------------------------
        ' Procedure:    InsertManualKeys
        ' Description:  Inserts the row with both manual keys (identity and
        '               manual)
        ' 
        ' Parameters:   scConnection (A pre-existing SqlConnection object)
        '               drRow (The clsDrxCompanies to update).
        ' 
        ' Remarks:      Use this overload for tables with compound keys where
        '               one is an Identity and one is not. 
        ' ----------------------------------------------------------------
        Try
            Dim strSql As String = "INSERT INTO [xCompanies] " & _
                "([CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]) VALUES " & _
                "(@CompanyID, @CompanyCode, @CompanyName, @CompanyABN, @CompanyDate, @CompanyIsActive, @CompanyNote, @CompanyTypeID, @CompanyWebsite)"

            ' Add the new record to the database
            Using cmCommand As New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow.Item(FieldNameCompanyID)
                cmCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyCode)
                cmCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyName)
                cmCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyABN)
                cmCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = drRow.Item(FieldNameCompanyDate)
                cmCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyIsActive)
                cmCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyNote)
                cmCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = drRow.Item(FieldNameCompanyTypeID)
                cmCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyWebsite)

                cmCommand.ExecuteNonQuery()
            End Using


        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.Insert: Error inserting record to table ""xCompanies"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Runs inside the caller's transaction, which must belong to scConnection. The row is not
    ''' committed here. Commit or rollback is left to the caller, and the returned ID is only final
    ''' once the caller commits.
    ''' </summary>
    Friend Overloads Shared Function Insert( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal strCompanyCode As String, _
                ByVal strCompanyName As String, _
                ByVal strCompanyABN As String, _
                ByVal dtCompanyDate As Date, _
                ByVal blnCompanyIsActive As Boolean, _
                ByVal strCompanyNote As String, _
                ByVal lngCompanyTypeID As Long, _
                ByVal strCompanyWebsite As String) As Long

        ' ----------------------------------------------------------------
        ' Procedure:    Insert
        ' Description:  Inserts a single row of data to table "xCompanies"
        ' 
        ' Parameters:   scConnection (A pre-existing SqlConnection object)
        '               stTransaction (A pre-existing SqlTransaction object)
        '               strCompanyCode (Field Type: VarChar)
        '               strCompanyName (Field Type: VarChar)
        '               strCompanyABN (Field Type: VarChar)
        '               dtCompanyDate (Field Type: DateTime)
        '               blnCompanyIsActive (Field Type: Bit)
        '               strCompanyNote (Field Type: VarChar)
        '               lngCompanyTypeID (Field Type: BigInt)
        '               strCompanyWebsite (Field Type: VarChar)
        ' ----------------------------------------------------------------
        Try
            Dim strSql As String = "INSERT INTO [xCompanies] " & _
                    "([CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]) VALUES " & _
                    "(@CompanyCode, @CompanyName, @CompanyABN, @CompanyDate, @CompanyIsActive, @CompanyNote, @CompanyTypeID, @CompanyWebsite)"

            ' Do insert
            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' Thirty seconds. A timeout inside the transaction is wrapped like other errors,
                ' and the transaction is left for the caller to roll back.
                cmCommand.CommandTimeout = 30

                ' Set parameters
                cmCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
                cmCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
                cmCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = strCompanyABN
                cmCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = dtCompanyDate
                cmCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = blnCompanyIsActive
                cmCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
                cmCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = lngCompanyTypeID
                cmCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite

                cmCommand.ExecuteNonQuery()
            End Using


            ' Get the new ID if the table has an Identity primary key
            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The SELECT carries the transaction too. SqlClient rejects any command on a
                ' connection with a pending transaction unless that command is given it.
                cmCommand.CommandTimeout = 30
                ' If the caller later rolls back, this ID points at no row. SQL Server does not
                ' hand consumed identity values out again, so the next insert gets a higher
                ' number.
                Insert = CType(cmCommand.ExecuteScalar, Long)
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.Insert: Error inserting record to table ""xCompanies"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Explicit-ID insert inside the caller's transaction. The row becomes permanent only when the
    ''' caller commits, and a key clash raises an ApplicationException while the transaction stays
    ''' open.
    ''' </summary>
    Friend Overloads Shared Sub Insert( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal lngCompanyID As Long, _
                ByVal strCompanyCode As String, _
                ByVal strCompanyName As String, _
                ByVal strCompanyABN As String, _
                ByVal dtCompanyDate As Date, _
                ByVal blnCompanyIsActive As Boolean, _
                ByVal strCompanyNote As String, _
                ByVal lngCompanyTypeID As Long, _
                ByVal strCompanyWebsite As String)

        ' ----------------------------------------------------------------
        ' Procedure:    Insert
        ' Description:  Inserts a single row of data to table "xCompanies"
        ' 
        ' Parameters:   scConnection (A pre-existing SqlConnection object)
        '               stTransaction (A pre-existing SqlTransaction object)
        '               lngCompanyID (Field Type: BigInt)
        '               strCompanyCode (Field Type: VarChar)
        '               strCompanyName (Field Type: VarChar)
        '               strCompanyABN (Field Type: VarChar)
        '               dtCompanyDate (Field Type: DateTime)
        '               blnCompanyIsActive (Field Type: Bit)
        '               strCompanyNote (Field Type: VarChar)
        '               lngCompanyTypeID (Field Type: BigInt)
        '               strCompanyWebsite (Field Type: VarChar)
        ' ----------------------------------------------------------------
        Try
            Dim strSql As String = "INSERT INTO [xCompanies] " & _
                    "([CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite]) VALUES " & _
                    "(@CompanyID, @CompanyCode, @CompanyName, @CompanyABN, @CompanyDate, @CompanyIsActive, @CompanyNote, @CompanyTypeID, @CompanyWebsite)"

            ' Do insert
            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' Thirty seconds, as in the other overloads.
                cmCommand.CommandTimeout = 30

                ' Set parameters
                cmCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
                cmCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
                cmCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
                cmCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = strCompanyABN
                cmCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = dtCompanyDate
                cmCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = blnCompanyIsActive
                cmCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
                cmCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = lngCompanyTypeID
                cmCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite

                cmCommand.ExecuteNonQuery()
            End Using


        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.Insert: Error inserting record to table ""xCompanies"": " & exError.Message, exError)
        End Try
    End Sub

#End Region


End Class
