' Holds eight Update overloads, and each one rewrites a single row of the xContacts table, chosen
' by ContactID, with a parameterised UPDATE statement. The overloads differ in two ways. The
' values come from separate arguments, from a clsDrxContacts row read through the class's
' FieldName constants, or from SqlParameter objects the caller builds to choose which columns to
' set. The connection is either a new one opened from g_strConnectionString and closed before
' returning, a caller's already-open connection, or a caller's connection plus a SqlTransaction.
' Every overload discards the affected-row count, and every failure except a thread abort reaches
' the caller as an ApplicationException that keeps the original error as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxContacts

#Region "Table Field Names"

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' Updates in the database a single existing <c>xContact</c> record.
  ''' </summary>
  Friend Shared Sub Update( _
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
    ByVal abytContactPicture() As Byte _
  )

    Dim strSQL As String

    Try

      ' ContactID appears only in the WHERE clause, so this statement can change every other
      ' column but never the key. Each @name in the text must match a parameter added below, or
      ' SQL Server reports it as an undeclared variable.
      strSQL = _
        "UPDATE [xContacts] SET " & _
        "[ContactCode] = @ContactCode, " & _
        "[ContactPosition] = @ContactPosition, " & _
        "[ContactFirstName] = @ContactFirstName, " & _
        "[ContactLastName] = @ContactLastName, " & _
        "[ContactInitials] = @ContactInitials, " & _
        "[ContactPhone1] = @ContactPhone1, " & _
        "[ContactPhone2] = @ContactPhone2, " & _
        "[ContactMobile] = @ContactMobile, " & _
        "[ContactFax] = @ContactFax, " & _
        "[ContactEmail] = @ContactEmail, " & _
        "[ContactNote] = @ContactNote, " & _
        "[ContactIsActive] = @ContactIsActive, " & _
        "[SalutationID] = @SalutationID, " & _
        "[CompanyID] = @CompanyID, " & _
        "[DepartmentID] = @DepartmentID, " & _
        "[ContactPicture] = @ContactPicture " & _
        "WHERE [ContactID] = @ContactID"

      ' A fresh connection is opened for each call, so the update commits on its own as soon as
      ' the statement completes. It cannot join work a caller already has in progress; the
      ' connection and transaction overloads cover that case.
      Using scConnection As New SqlConnection(g_strConnectionString)

        scConnection.Open()

        Using scCommand As SqlCommand = scConnection.CreateCommand

          scCommand.CommandText = strSQL
          ' The timeout is in seconds: a statement still running after 30 seconds fails and goes
          ' to the general catch below.
          scCommand.CommandTimeout = 30

          ' SqlClient matches these parameters to the @names in the text by name, so the order in
          ' which they are added does not matter.
          scCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
          ' String arguments must not be Nothing. Unlike the picture below, they are not turned
          ' into DBNull, and SqlClient treats a parameter whose Value is Nothing as not supplied,
          ' which makes the statement fail. A VarChar parameter with no size takes its size from
          ' the value.
          scCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = strContactCode
          scCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = strContactPosition
          scCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = strContactFirstName
          scCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = strContactLastName
          scCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = strContactInitials
          scCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = strContactPhone1
          scCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = strContactPhone2
          scCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = strContactMobile
          scCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = strContactFax
          scCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = strContactEmail
          scCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = strContactNote
          ' The Boolean is sent as SQL bit: True as 1, False as 0.
          scCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
          scCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
          scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
          scCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
          ' A Nothing picture is stored as NULL by sending DBNull.Value, because a Nothing Value
          ' would make SqlClient report @ContactPicture as missing. An empty array is not Nothing
          ' and is sent as zero bytes.
          If abytContactPicture Is Nothing Then
            scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
          Else
            scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
          End If


          ' The affected-row count is discarded, so a ContactID that matches no row returns
          ' normally after changing nothing.
          scCommand.ExecuteNonQuery()

        End Using

        ' This line closes the connection on the normal path. When an exception skips it, the
        ' Using block still disposes, and so closes, the connection.
        scConnection.Close()

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      ' A thread abort is rethrown unchanged rather than wrapped, so callers and the runtime still
      ' see it as an abort and not as an ApplicationException.
      Throw

    Catch ex As Exception

      ' Every other failure, from opening the connection to executing the statement, is wrapped
      ' with the method and table named in the message and the original kept as InnerException.
      ' Callers therefore catch ApplicationException and look at the inner exception for the SQL
      ' error.
      Throw New ApplicationException( _
        "clsDbxContacts.Update: " & _
        "Error updating record in table ""xContacts"": " & _
        ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Updates in the database a single existing <c>xContact</c> record.
  ''' </summary>
  ''' <param name="drRow"><c>clsDbxContacts.clsDrxContacts</c> object based on <c>DataRow</c> to be updated.</param>
  Friend Shared Sub Update( _
    ByVal drRow As clsDrxContacts _
  )

    Dim strSQL As String

    Try

      ' Same statement text as the argument overload; only the source of the values differs.
      strSQL = _
        "UPDATE [xContacts] SET " & _
        "[ContactCode] = @ContactCode, " & _
        "[ContactPosition] = @ContactPosition, " & _
        "[ContactFirstName] = @ContactFirstName, " & _
        "[ContactLastName] = @ContactLastName, " & _
        "[ContactInitials] = @ContactInitials, " & _
        "[ContactPhone1] = @ContactPhone1, " & _
        "[ContactPhone2] = @ContactPhone2, " & _
        "[ContactMobile] = @ContactMobile, " & _
        "[ContactFax] = @ContactFax, " & _
        "[ContactEmail] = @ContactEmail, " & _
        "[ContactNote] = @ContactNote, " & _
        "[ContactIsActive] = @ContactIsActive, " & _
        "[SalutationID] = @SalutationID, " & _
        "[CompanyID] = @CompanyID, " & _
        "[DepartmentID] = @DepartmentID, " & _
        "[ContactPicture] = @ContactPicture " & _
        "WHERE [ContactID] = @ContactID"

      ' This overload also opens its own connection from g_strConnectionString and releases it
      ' before returning, so the update commits independently.
      Using scConnection As New SqlConnection(g_strConnectionString)

        scConnection.Open()

        Using scCommand As SqlCommand = scConnection.CreateCommand

          scCommand.CommandText = strSQL
          scCommand.CommandTimeout = 30

          ' Each value is read through the row's indexer with a FieldName constant and assigned
          ' with no conversion, so whatever the row returns for that field is what is sent. The
          ' declared SqlDbType then decides how the server receives it. For example, a row whose
          ' ContactIsActive field holds True sends bit 1.
          scCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = drRow(FieldNameContactID)
          scCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = drRow(FieldNameContactCode)
          scCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = drRow(FieldNameContactPosition)
          scCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = drRow(FieldNameContactFirstName)
          scCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = drRow(FieldNameContactLastName)
          scCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = drRow(FieldNameContactInitials)
          scCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = drRow(FieldNameContactPhone1)
          scCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = drRow(FieldNameContactPhone2)
          scCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = drRow(FieldNameContactMobile)
          scCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = drRow(FieldNameContactFax)
          scCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = drRow(FieldNameContactEmail)
          scCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = drRow(FieldNameContactNote)
          scCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = drRow(FieldNameContactIsActive)
          scCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = drRow(FieldNameSalutationID)
          scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
          scCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = drRow(FieldNameDepartmentID)
          ' The picture takes the row's value directly; there is no Nothing-to-DBNull step like
          ' the one in the argument overloads.
          scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = drRow(FieldNameContactPicture)

          ' As in the other overloads, zero affected rows is not treated as an error.
          scCommand.ExecuteNonQuery()

        End Using

        scConnection.Close()

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      ' The message text is the same for every Update overload, so it does not by itself show
      ' which overload failed.
      Throw New ApplicationException( _
        "clsDbxContacts.Update: " & _
        "Error updating record in table ""xContacts"": " & _
        ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Updates in the database a single existing <c>xContact</c> record.
  ''' </summary>
  ''' <param name="aspParams">Array of one or more <c>SqlParameter</c> objects, containing the parameters to be updated.</param>
  ''' <remarks>
  ''' Parameter names that are passed in must be amongst the values of
  ''' this class's <c>FieldNameXXXX</c> constants.
  ''' </remarks>
  Friend Shared Sub Update( _
    ByVal lngContactID As Long, _
    ByVal ParamArray aspParams() As SqlParameter _
  )

    ' Collects one "column = @parameter" fragment for each SqlParameter passed, in the order
    ' given.
    Dim lstFields As New List(Of String)
    Dim strSQL As String

    Try

      ' Worked example: parameters @ContactEmail and @ContactIsActive produce UPDATE [xContacts]
      ' SET [ContactEmail] = @ContactEmail, [ContactIsActive] = @ContactIsActive WHERE [ContactID]
      ' = @ContactID. All other columns are left untouched.
      For Each paramThisParam As SqlParameter In aspParams

        ' The parameter name doubles as the column name, so it must start with the '@' that SQL
        ' Server expects on parameters. Every name is checked before any connection is opened.
        If Not paramThisParam.ParameterName.StartsWith("@") Then

          ' This is thrown inside the Try, so the general catch wraps it. For a parameter named
          ' ContactNote, the caller sees: clsDbxContacts.Update: Error updating record in table
          ' "xContacts": Parameter name missing leading '@'. Parameter: ContactNote.
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. " & _
            "Parameter: " & paramThisParam.ParameterName)

        End If

        ' TrimStart removes the '@' to get the bracketed column name, and the right side keeps the
        ' full name so it binds to the same SqlParameter. A name repeated in the array puts the
        ' same column twice in the SET list, and SQL Server rejects that.
        lstFields.Add("[" & paramThisParam.ParameterName.TrimStart("@"c) & "] = " & paramThisParam.ParameterName)

      Next

      ' With an empty array the SET list is empty, so the server rejects the statement and the
      ' error comes back wrapped like any other.
      strSQL = _
        "UPDATE [xContacts] SET " & _
        String.Join(", ", lstFields.ToArray) & " " & _
        "WHERE [ContactID] = @ContactID"

      ' The connection is opened only after the whole statement text has been built and checked.
      Using scConnection As New SqlConnection(g_strConnectionString)

        scConnection.Open()

        Using scCommand As SqlCommand = scConnection.CreateCommand

          scCommand.CommandText = strSQL
          scCommand.CommandTimeout = 30

          ' @ContactID is added apart from the array, so the WHERE clause always has its key
          ' whichever columns the caller chose.
          scCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
          ' The caller's SqlParameter objects are added as they are, with their own types, sizes
          ' and values. A SqlParameter can belong to only one parameter collection, so AddRange
          ' throws if an instance is already held by another command; pass fresh instances on each
          ' call.
          scCommand.Parameters.AddRange(aspParams)

          scCommand.ExecuteNonQuery()

        End Using

        scConnection.Close()

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      ' Thread abort passes through unwrapped, as in the other overloads.
      Throw

    Catch ex As Exception

      Throw New ApplicationException( _
        "clsDbxContacts.Update: " & _
        "Error updating record in table ""xContacts"": " & _
        ex.Message, ex)

    End Try

  End Sub


  ''' <summary>
  ''' Updates in the database a single existing <c>xContact</c> record.
  ''' </summary>
  Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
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
    ByVal abytContactPicture() As Byte _
  )

    Dim strSQL As String

    Try

      strSQL = _
        "UPDATE [xContacts] SET " & _
        "[ContactCode] = @ContactCode, " & _
        "[ContactPosition] = @ContactPosition, " & _
        "[ContactFirstName] = @ContactFirstName, " & _
        "[ContactLastName] = @ContactLastName, " & _
        "[ContactInitials] = @ContactInitials, " & _
        "[ContactPhone1] = @ContactPhone1, " & _
        "[ContactPhone2] = @ContactPhone2, " & _
        "[ContactMobile] = @ContactMobile, " & _
        "[ContactFax] = @ContactFax, " & _
        "[ContactEmail] = @ContactEmail, " & _
        "[ContactNote] = @ContactNote, " & _
        "[ContactIsActive] = @ContactIsActive, " & _
        "[SalutationID] = @SalutationID, " & _
        "[CompanyID] = @CompanyID, " & _
        "[DepartmentID] = @DepartmentID, " & _
        "[ContactPicture] = @ContactPicture " & _
        "WHERE [ContactID] = @ContactID"

      ' The caller's connection must already be open; this overload neither opens nor closes it.
      ' No transaction is assigned to the command, so SqlClient refuses to execute if the
      ' connection has a local transaction pending; the transaction overloads handle that case.
      Using scCommand As SqlCommand = scConnection.CreateCommand

        scCommand.CommandText = strSQL
        scCommand.CommandTimeout = 30

        scCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
        scCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = strContactCode
        scCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = strContactPosition
        scCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = strContactFirstName
        scCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = strContactLastName
        scCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = strContactInitials
        scCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = strContactPhone1
        scCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = strContactPhone2
        scCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = strContactMobile
        scCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = strContactFax
        scCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = strContactEmail
        scCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = strContactNote
        scCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
        scCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
        scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
        scCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
        ' Nothing becomes DBNull here for the same reason as in the first overload.
        If abytContactPicture Is Nothing Then
          scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
        End If

        ' If this throws, only the command is disposed and the caller's connection stays open.
        scCommand.ExecuteNonQuery()

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      ' A connection that was never opened fails at ExecuteNonQuery, and the caller receives an
      ' ApplicationException whose InnerException is the InvalidOperationException raised by
      ' SqlClient.
      Throw New ApplicationException( _
        "clsDbxContacts.Update: " & _
        "Error updating record in table ""xContacts"": " & _
        ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Updates in the database a single existing <c>xContact</c> record.
  ''' </summary>
  ''' <param name="drRow"><c>clsDbxContacts.clsDrxContacts</c> object based on <c>DataRow</c> to be updated.</param>
  Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal drRow As clsDrxContacts _
  )

    Dim strSQL As String

    Try

      strSQL = _
        "UPDATE [xContacts] SET " & _
        "[ContactCode] = @ContactCode, " & _
        "[ContactPosition] = @ContactPosition, " & _
        "[ContactFirstName] = @ContactFirstName, " & _
        "[ContactLastName] = @ContactLastName, " & _
        "[ContactInitials] = @ContactInitials, " & _
        "[ContactPhone1] = @ContactPhone1, " & _
        "[ContactPhone2] = @ContactPhone2, " & _
        "[ContactMobile] = @ContactMobile, " & _
        "[ContactFax] = @ContactFax, " & _
        "[ContactEmail] = @ContactEmail, " & _
        "[ContactNote] = @ContactNote, " & _
        "[ContactIsActive] = @ContactIsActive, " & _
        "[SalutationID] = @SalutationID, " & _
        "[CompanyID] = @CompanyID, " & _
        "[DepartmentID] = @DepartmentID, " & _
        "[ContactPicture] = @ContactPicture " & _
        "WHERE [ContactID] = @ContactID"

      ' Row values are written over the caller's open connection, which stays open after the call
      ' for further commands.
      Using scCommand As SqlCommand = scConnection.CreateCommand

        scCommand.CommandText = strSQL
        scCommand.CommandTimeout = 30

        ' Values are taken from the row without conversion, exactly as in the own-connection row
        ' overload.
        scCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = drRow(FieldNameContactID)
        scCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = drRow(FieldNameContactCode)
        scCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = drRow(FieldNameContactPosition)
        scCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = drRow(FieldNameContactFirstName)
        scCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = drRow(FieldNameContactLastName)
        scCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = drRow(FieldNameContactInitials)
        scCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = drRow(FieldNameContactPhone1)
        scCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = drRow(FieldNameContactPhone2)
        scCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = drRow(FieldNameContactMobile)
        scCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = drRow(FieldNameContactFax)
        scCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = drRow(FieldNameContactEmail)
        scCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = drRow(FieldNameContactNote)
        scCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = drRow(FieldNameContactIsActive)
        scCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = drRow(FieldNameSalutationID)
        scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
        scCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = drRow(FieldNameDepartmentID)
        scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = drRow(FieldNameContactPicture)

        ' The returned row count is ignored here as well.
        scCommand.ExecuteNonQuery()

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      ' Wrapped the same way, so callers handle every Update overload with one catch.
      Throw New ApplicationException( _
        "clsDbxContacts.Update: " & _
        "Error updating record in table ""xContacts"": " & _
        ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Updates in the database a single existing <c>xContact</c> record.
  ''' </summary>
  ''' <param name="aspParams">Array of one or more <c>SqlParameter</c> objects, containing the parameters to be updated.</param>
  ''' <remarks>
  ''' Parameter names that are passed in must be amongst the values of
  ''' this class's <c>FieldNameXXXX</c> constants.
  ''' </remarks>
  Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal lngContactID As Long, _
    ByVal ParamArray aspParams() As SqlParameter _
  )

    Dim lstFields As New List(Of String)
    Dim strSQL As String

    Try

      ' The name check and SET-list building match the own-connection variant, and every parameter
      ' is checked before the command is created.
      For Each paramThisParam As SqlParameter In aspParams

        If Not paramThisParam.ParameterName.StartsWith("@") Then

          Throw New ApplicationException( _
            "Parameter name missing leading '@'. " & _
            "Parameter: " & paramThisParam.ParameterName)

        End If

        lstFields.Add("[" & paramThisParam.ParameterName.TrimStart("@"c) & "] = " & paramThisParam.ParameterName)

      Next

      strSQL = _
        "UPDATE [xContacts] SET " & _
        String.Join(", ", lstFields.ToArray) & " " & _
        "WHERE [ContactID] = @ContactID"

      ' The command is built on the caller's connection, which must be open, and has no
      ' transaction attached.
      Using scCommand As SqlCommand = scConnection.CreateCommand

        scCommand.CommandText = strSQL
        scCommand.CommandTimeout = 30

        scCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
        ' These are the caller's SqlParameter instances, so after the call they still belong to
        ' this command's collection and cannot be added to another command.
        scCommand.Parameters.AddRange(aspParams)

        ' Nothing is rolled back or closed on failure; the caller's connection stays as it was.
        scCommand.ExecuteNonQuery()

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException( _
        "clsDbxContacts.Update: " & _
        "Error updating record in table ""xContacts"": " & _
        ex.Message, ex)

    End Try

  End Sub


  ''' <summary>
  ''' Updates in the database a single existing <c>xContact</c> record.
  ''' </summary>
  Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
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
    ByVal abytContactPicture() As Byte _
  )

    Dim strSQL As String

    Try

      strSQL = _
        "UPDATE [xContacts] SET " & _
        "[ContactCode] = @ContactCode, " & _
        "[ContactPosition] = @ContactPosition, " & _
        "[ContactFirstName] = @ContactFirstName, " & _
        "[ContactLastName] = @ContactLastName, " & _
        "[ContactInitials] = @ContactInitials, " & _
        "[ContactPhone1] = @ContactPhone1, " & _
        "[ContactPhone2] = @ContactPhone2, " & _
        "[ContactMobile] = @ContactMobile, " & _
        "[ContactFax] = @ContactFax, " & _
        "[ContactEmail] = @ContactEmail, " & _
        "[ContactNote] = @ContactNote, " & _
        "[ContactIsActive] = @ContactIsActive, " & _
        "[SalutationID] = @SalutationID, " & _
        "[CompanyID] = @CompanyID, " & _
        "[DepartmentID] = @DepartmentID, " & _
        "[ContactPicture] = @ContactPicture " & _
        "WHERE [ContactID] = @ContactID"

      ' The constructor ties the command to both the connection and stTransaction. The transaction
      ' must have been started on this same connection, or SqlClient rejects the command. The
      ' update becomes permanent only when the caller commits, and committing or rolling back is
      ' left entirely to the caller.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Same 30-second limit; a timeout inside the transaction surfaces as a wrapped exception.
        scCommand.CommandTimeout = 30

        scCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
        scCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = strContactCode
        scCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = strContactPosition
        scCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = strContactFirstName
        scCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = strContactLastName
        scCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = strContactInitials
        scCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = strContactPhone1
        scCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = strContactPhone2
        scCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = strContactMobile
        scCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = strContactFax
        scCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = strContactEmail
        scCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = strContactNote
        scCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
        scCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
        scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
        scCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
        ' Nothing is mapped to DBNull so that a cleared picture is stored as NULL.
        If abytContactPicture Is Nothing Then
          scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
        End If

        ' A failure here does not roll back the transaction. The wrapped exception goes to the
        ' caller, who decides whether to roll back.
        scCommand.ExecuteNonQuery()

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      ' The original SqlException is kept as InnerException, so a caller's rollback logic can
      ' still inspect it.
      Throw New ApplicationException( _
        "clsDbxContacts.Update: " & _
        "Error updating record in table ""xContacts"": " & _
        ex.Message, ex)

    End Try

  End Sub


  ''' <summary>
  ''' Updates in the database a single existing <c>xContact</c> record.
  ''' </summary>
  ''' <param name="drRow"><c>clsDbxContacts.clsDrxContacts</c> object based on <c>DataRow</c> to be updated.</param>
  Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal drRow As clsDrxContacts _
  )

    Dim strSQL As String

    Try

      strSQL = _
        "UPDATE [xContacts] SET " & _
        "[ContactCode] = @ContactCode, " & _
        "[ContactPosition] = @ContactPosition, " & _
        "[ContactFirstName] = @ContactFirstName, " & _
        "[ContactLastName] = @ContactLastName, " & _
        "[ContactInitials] = @ContactInitials, " & _
        "[ContactPhone1] = @ContactPhone1, " & _
        "[ContactPhone2] = @ContactPhone2, " & _
        "[ContactMobile] = @ContactMobile, " & _
        "[ContactFax] = @ContactFax, " & _
        "[ContactEmail] = @ContactEmail, " & _
        "[ContactNote] = @ContactNote, " & _
        "[ContactIsActive] = @ContactIsActive, " & _
        "[SalutationID] = @SalutationID, " & _
        "[CompanyID] = @CompanyID, " & _
        "[DepartmentID] = @DepartmentID, " & _
        "[ContactPicture] = @ContactPicture " & _
        "WHERE [ContactID] = @ContactID"

      ' Row values are executed inside the caller's transaction, so several rows can be updated
      ' and then committed or rolled back together.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        scCommand.CommandTimeout = 30

        ' Each field is read from the row through its FieldName constant, and the parameter types
        ' are the same as in every other full update.
        scCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = drRow(FieldNameContactID)
        scCommand.Parameters.Add("@ContactCode", SqlDbType.VarChar).Value = drRow(FieldNameContactCode)
        scCommand.Parameters.Add("@ContactPosition", SqlDbType.VarChar).Value = drRow(FieldNameContactPosition)
        scCommand.Parameters.Add("@ContactFirstName", SqlDbType.VarChar).Value = drRow(FieldNameContactFirstName)
        scCommand.Parameters.Add("@ContactLastName", SqlDbType.VarChar).Value = drRow(FieldNameContactLastName)
        scCommand.Parameters.Add("@ContactInitials", SqlDbType.VarChar).Value = drRow(FieldNameContactInitials)
        scCommand.Parameters.Add("@ContactPhone1", SqlDbType.VarChar).Value = drRow(FieldNameContactPhone1)
        scCommand.Parameters.Add("@ContactPhone2", SqlDbType.VarChar).Value = drRow(FieldNameContactPhone2)
        scCommand.Parameters.Add("@ContactMobile", SqlDbType.VarChar).Value = drRow(FieldNameContactMobile)
        scCommand.Parameters.Add("@ContactFax", SqlDbType.VarChar).Value = drRow(FieldNameContactFax)
        scCommand.Parameters.Add("@ContactEmail", SqlDbType.VarChar).Value = drRow(FieldNameContactEmail)
        scCommand.Parameters.Add("@ContactNote", SqlDbType.VarChar).Value = drRow(FieldNameContactNote)
        scCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = drRow(FieldNameContactIsActive)
        scCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = drRow(FieldNameSalutationID)
        scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
        scCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = drRow(FieldNameDepartmentID)
        ' The picture is passed through from the row as it is.
        scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = drRow(FieldNameContactPicture)

        ' Until the caller commits, the change is visible only within this transaction, subject to
        ' the server's isolation rules.
        scCommand.ExecuteNonQuery()

      End Using

    Catch exThreadAbort As System.Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      ' Wrapping here leaves the transaction open; the caller must still commit or roll it back.
      Throw New ApplicationException( _
        "clsDbxContacts.Update: " & _
        "Error updating record in table ""xContacts"": " & _
        ex.Message, ex)

    End Try

  End Sub

#End Region

End Class
