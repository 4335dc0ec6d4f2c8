Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbxCompanies

#Region "Field Name Constants"
#End Region

#Region "Insertion"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Insert a row into the database table, allowing SQL Server to assign the value for the autokey. Take inserted key
  ''' from the insert query and return the full data row of the inserted row.
  ''' </summary>
  ''' <param name="scConnection">An open and available SQL Connection object to use during database interaction. / 
  '''   There must be no SqlDataReaders open on this connection when calling this method.</param>
  ''' <param name="drRow">The row to insert into the database. The values in this object are used for the insert. / 
  '''   The inserted key is written back to this object.</param>
  ''' <remarks>The insert query to be executed is created as a parameterised query.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal drRow As clsDrxCompanies)

    ' Any failure, including one from the key read, reaches the caller as an ApplicationException
    ' wrapping the original. With no transaction passed, the insert commits on its own, so a
    ' failure while reading the key leaves the new row in the table and CompanyID on drRow
    ' unchanged.
    Try

      ' Define query.
      Dim strSQL As String = "" _
          & "INSERT INTO [xCompanies] (" _
          & "[CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], " _
          & "[CompanyTypeID], [CompanyWebsite]" _
          & ") VALUES (" _
          & "@CompanyCode, @CompanyName, @CompanyABN, @CompanyDate, @CompanyIsActive, @CompanyNote, " _
          & "@CompanyTypeID, @CompanyWebsite" _
          & ")"

      ' Create command object and assign parameters, and execute query.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Set the command timeout.
        scCommand.CommandTimeout = 30

        ' Define input parameters and specify data values.
        scCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCode)
        ' The VarChar parameters are given no size, so each value's own length sets it. A
        ' DBNull.Value in the row is sent as SQL NULL.
        scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)
        scCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = drRow(FieldNameCompanyABN)
        ' SqlDbType.DateTime only holds dates from 1 January 1753 on. An earlier value, such as a
        ' Date left at its default of 1 January 0001, fails when the command executes.
        scCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = drRow(FieldNameCompanyDate)
        scCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = drRow(FieldNameCompanyIsActive)
        scCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanyNote)
        scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyTypeID)
        scCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow(FieldNameCompanyWebsite)

        ' Execute query.
        scCommand.ExecuteNonQuery()

      End Using

      ' Create another command to fetch the autokey value generated for the new record
      ' by the SQL Insert we just performed. Note that we are executing this command against
      ' the same connection object and within the same transaction.
      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

        ' Set the command timeout.
        scCommand.CommandTimeout = 30

        ' Execute query.
        drRow(FieldNameCompanyID) = scCommand.ExecuteScalar()

      End Using

    Catch Ex As ThreadAbortException
      ' This is rethrown as is, so the abort is not turned into an ApplicationException by the
      ' handler below.
      Throw

    Catch Ex As Exception

      ' Pass back the error information.
      Throw New ApplicationException("clsDbxCompanies.InsertAutoKeys: Error inserting record to table ""xCompanies"": " _
          & Ex.Message, Ex)

    End Try

  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Insert a row into the database table, not allowing SQL Server to assign the value for the 
  ''' manual key value into the CompanyID column. Expect manual keys to be assigned prior to 
  ''' calling insert. 
  ''' </summary>
  ''' <param name="scConnection">An open and available SQL Connection object to use during database interaction. / 
  '''   There must be no SqlDataReaders open on this connection when calling this method.</param>
  ''' <param name="drRow">The row to insert into the database. The values in this object are used for the insert.</param>
  ''' <remarks>The insert query to be executed is created as a parameterised query.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal drRow As clsDrxCompanies)

    ' CompanyID is taken from drRow as given, so it must be set before the call. No key is read
    ' back afterwards. Without a transaction, the insert commits on its own.
    Try

      ' Define query.
      Dim strSQL As String = "" _
          & "INSERT INTO [xCompanies] (" _
          & "[CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], " _
          & "[CompanyTypeID], [CompanyWebsite]" _
          & ") VALUES (" _
          & "@CompanyID, @CompanyCode, @CompanyName, @CompanyABN, @CompanyDate, @CompanyIsActive, @CompanyNote, " _
          & "@CompanyTypeID, @CompanyWebsite" _
          & ")"

      ' Create command object and assign parameters, and execute query.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Set the command timeout.
        scCommand.CommandTimeout = 30

        ' Define input parameters and specify data values.
        scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
        scCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCode)
        scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)
        scCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = drRow(FieldNameCompanyABN)
        scCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = drRow(FieldNameCompanyDate)
        scCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = drRow(FieldNameCompanyIsActive)
        scCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanyNote)
        scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyTypeID)
        scCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow(FieldNameCompanyWebsite)

        ' Execute query.
        scCommand.ExecuteNonQuery()

      End Using

    Catch Ex As ThreadAbortException
      ' This is rethrown as is, so the abort is not wrapped by the general handler.
      Throw

    Catch Ex As Exception

      ' Pass back the error information.
      Throw New ApplicationException("clsDbxCompanies.Insert: Error inserting record to table ""xCompanies"": " _
          & Ex.Message, Ex)

    End Try

  End Sub
#End Region

#Region "Update Methods"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Update a row in the database table, based on specifying each column value in the method signature. 
  ''' The update uses the key columns to specify the row to update, and the values provided for the other 
  ''' columns to provide the column values.
  ''' </summary>
  ''' <param name="lngCompanyID">The current value of CompanyID for the row to update.</param>
  ''' <param name="strCompanyCode">The value for the CompanyCode field on the database table.</param>
  ''' <param name="strCompanyName">The value for the CompanyName field on the database table.</param>
  ''' <param name="strCompanyABN">The value for the CompanyABN field on the database table.</param>
  ''' <param name="dtCompanyDate">The value for the CompanyDate field on the database table.</param>
  ''' <param name="blnCompanyIsActive">The value for the CompanyIsActive field on the database table.</param>
  ''' <param name="strCompanyNote">The value for the CompanyNote field on the database table.</param>
  ''' <param name="lngCompanyTypeID">The value for the CompanyTypeID field on the database table.</param>
  ''' <param name="strCompanyWebsite">The value for the CompanyWebsite field on the database table.</param>
  ''' <remarks>The update query to be executed is created as a parameterised query. The Parameters 
  '''   collection of the command object is created specifically for this table.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Sub Update( _
      ByVal lngCompanyID As Long, _
      ByVal strCompanyCode As String, _
      ByVal strCompanyName As String, _
      ByVal strCompanyABN As String, _
      ByVal dtCompanyDate As Date, _
      ByVal blnCompanyIsActive As Boolean, _
      ByVal strCompanyNote As String, _
      ByVal lngCompanyTypeID As Long, _
      ByVal strCompanyWebsite As String)

    ' A CompanyID that matches no row updates nothing and raises no error, since the count from
    ' ExecuteNonQuery is not checked. Every column listed is overwritten, so all values must be
    ' supplied, not just the changed ones.
    Try

      ' Define query.
      Dim strSQL As String = "" _
          & "UPDATE [xCompanies] SET " _
          & "[CompanyCode] = @CompanyCode, [CompanyName] = @CompanyName, [CompanyABN] = @CompanyABN, " _
          & "[CompanyDate] = @CompanyDate, [CompanyIsActive] = @CompanyIsActive, [CompanyNote] = @CompanyNote, " _
          & "[CompanyTypeID] = @CompanyTypeID, [CompanyWebsite] = @CompanyWebsite " _
          & "WHERE [CompanyID] = @CompanyID"

      ' Create connection and command objects.
      Using scConnection As New SqlConnection(g_strConnectionString)

        ' Open the database connection.
        scConnection.Open()

        ' Create command object and assign parameters, and execute query.
        Using scCommand As New SqlCommand(strSQL, scConnection)

          ' Set the command timeout.
          scCommand.CommandTimeout = 30

          ' Define input parameters and specify data values.
          scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
          ' A Nothing string leaves the parameter with no value. SqlClient then reports it as not
          ' supplied, and the update fails with the ApplicationException below. No conversion to
          ' DBNull happens here.
          scCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
          scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
          scCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = strCompanyABN
          ' The DateTime range rule applies: a date before 1753, including the Date default, fails
          ' when the command executes.
          scCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = dtCompanyDate
          scCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = blnCompanyIsActive
          scCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
          scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = lngCompanyTypeID
          scCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite

          ' Execute query.
          scCommand.ExecuteNonQuery()

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch Ex As ThreadAbortException
      ' This is rethrown as is, so the abort is not wrapped by the general handler.
      Throw

    Catch Ex As Exception

      ' Pass back the error information.
      Throw New ApplicationException("clsDbxCompanies.Update: Error updating record in table ""xCompanies"": " _
          & Ex.Message, Ex)

    End Try

  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Update a row in the database table, based on a data row passed in as a parameter. The update uses 
  ''' the key columns to specify the row to update, and the values provided for the other columns to provide 
  ''' the column values.
  ''' </summary>
  ''' <param name="drRow">The row to update the database table with.</param>
  ''' <remarks>The update query to be executed is created as a parameterised query. The Parameters 
  '''   collection of the command object is created specifically for this table.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Sub Update( _
      ByVal drRow As clsDrxCompanies)

    ' A CompanyID that matches no row updates nothing and raises no error. Values come from drRow,
    ' so a DBNull column is written as NULL.
    Try

      ' Define query.
      Dim strSQL As String = "" _
          & "UPDATE [xCompanies] SET " _
          & "[CompanyCode] = @CompanyCode, [CompanyName] = @CompanyName, [CompanyABN] = @CompanyABN, " _
          & "[CompanyDate] = @CompanyDate, [CompanyIsActive] = @CompanyIsActive, [CompanyNote] = @CompanyNote, " _
          & "[CompanyTypeID] = @CompanyTypeID, [CompanyWebsite] = @CompanyWebsite " _
          & "WHERE [CompanyID] = @CompanyID"

      ' Create connection and command objects.
      Using scConnection As New SqlConnection(g_strConnectionString)

        ' Open the database connection.
        scConnection.Open()

        ' Create command object and assign parameters, and execute query.
        Using scCommand As New SqlCommand(strSQL, scConnection)

          ' Set the command timeout.
          scCommand.CommandTimeout = 30

          ' Define input parameters and specify data values.
          scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
          scCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCode)
          scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)
          scCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = drRow(FieldNameCompanyABN)
          scCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = drRow(FieldNameCompanyDate)
          scCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = drRow(FieldNameCompanyIsActive)
          scCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanyNote)
          scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyTypeID)
          scCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow(FieldNameCompanyWebsite)

          ' Execute query.
          scCommand.ExecuteNonQuery()

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch Ex As ThreadAbortException
      ' This is rethrown as is, so the abort is not wrapped by the general handler.
      Throw

    Catch Ex As Exception

      ' Pass back the error information.
      Throw New ApplicationException("clsDbxCompanies.Update: Error updating record in table ""xCompanies"": " _
          & Ex.Message, Ex)

    End Try

  End Sub
#End Region

#Region "Update Methods using an Array of Parameters"

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Update a row in the database table, based on specifying each parameter as an instance of the 
  ''' SqlParameter class. The update uses the key to specify the row to update, and the parameters
  ''' for the other columns to provide the column values.
  ''' </summary>
  ''' <param name="lngCompanyID">The current value of CompanyID for the row to update.</param>
  ''' <param name="aspParams">An array of SqlParameter for the query. Specify all columns to update 
  '''   as parameters in the array. The names of the query parameters must match 
  '''   the table column names.</param>
  ''' <remarks>The update query to be executed is created as a parameterised query. The Parameters
  '''   collection of the command object is created using an array of SqlParameter objects.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Sub Update(ByVal lngCompanyID As Long, _
      ByVal ParamArray aspParams() As SqlParameter)

    ' The SET list is built from the parameter names, one column per parameter, and columns not
    ' supplied keep their stored values. For example, "@CompanyNote" and "@CompanyName" give
    ' "UPDATE [xCompanies] SET [CompanyNote] = @CompanyNote, [CompanyName] = @CompanyName WHERE
    ' [CompanyID] = @CompanyID". An empty array leaves nothing between SET and WHERE, so the
    ' server rejects the statement and the caller gets the ApplicationException below.
    Try

      ' Initialise a list to hold the column names.
      Dim lstColumns As List(Of String) = New List(Of String)

      ' Iterate through the parameters and check that the names start with an @.
      For Each spParam As SqlParameter In aspParams

        ' Check the parameter name for correctness.
        If Not spParam.ParameterName.StartsWith("@") Then
          ' This is raised inside the Try, so the caller sees it wrapped, with the message
          ' starting "clsDbxCompanies.Update: Error updating record in table". No connection has
          ' been opened at this point, so nothing reaches the database.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Add column=@column, to the list for the query.
        lstColumns.Add("[" & spParam.ParameterName.TrimStart(CChar("@")) & "] = " & spParam.ParameterName)

      Next

      ' Define query.
      Dim strSQL As String = "UPDATE [xCompanies] SET " & String.Join(", ", lstColumns.ToArray) _
          & " WHERE [CompanyID] = @CompanyID"

      ' Create connection and command objects.
      Using scConnection As New SqlConnection(g_strConnectionString)

        ' Open the database connection.
        scConnection.Open()

        ' Create command object and assign parameters, and execute query.
        Using scCommand As New SqlCommand(strSQL, scConnection)

          ' Set the command timeout.
          scCommand.CommandTimeout = 30

          ' Define input parameters and specify data values.
          scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
          ' @CompanyID is added ahead of the caller's parameters. A caller parameter also named
          ' "@CompanyID" would declare the name twice, and the server rejects the statement.
          scCommand.Parameters.AddRange(aspParams)

          ' Execute query.
          scCommand.ExecuteNonQuery()

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch Ex As ThreadAbortException
      ' This is rethrown as is, so the abort is not wrapped by the general handler.
      Throw

    Catch Ex As Exception

      ' Pass back the error information.
      Throw New ApplicationException("clsDbxCompanies.Update: Error updating record in table ""xCompanies"": " _
          & Ex.Message, Ex)

    End Try

  End Sub
#End Region

#Region "Transaction Overloads"

#Region "Update Methods"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Update a row in the database table, based on specifying each column value in the method signature. 
  ''' The update uses the key columns to specify the row to update, and the values provided for the other 
  ''' columns to provide the column values.
  ''' </summary>
  ''' <param name="scConnection">An open and available SQL Connection object to use during database interaction.
  '''   There must be no SqlDataReaders open on this connection when calling this method.</param>
  ''' <param name="lngCompanyID">The current value of CompanyID for the row to update.</param>
  ''' <param name="strCompanyCode">The value for the CompanyCode field on the database table.</param>
  ''' <param name="strCompanyName">The value for the CompanyName field on the database table.</param>
  ''' <param name="strCompanyABN">The value for the CompanyABN field on the database table.</param>
  ''' <param name="dtCompanyDate">The value for the CompanyDate field on the database table.</param>
  ''' <param name="blnCompanyIsActive">The value for the CompanyIsActive field on the database table.</param>
  ''' <param name="strCompanyNote">The value for the CompanyNote field on the database table.</param>
  ''' <param name="lngCompanyTypeID">The value for the CompanyTypeID field on the database table.</param>
  ''' <param name="strCompanyWebsite">The value for the CompanyWebsite field on the database table.</param>
  ''' <remarks>The update query to be executed is created as a parameterised query. The Parameters
  '''   collection of the command object is created specifically for this table.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
      ByVal lngCompanyID As Long, _
      ByVal strCompanyCode As String, _
      ByVal strCompanyName As String, _
      ByVal strCompanyABN As String, _
      ByVal dtCompanyDate As Date, _
      ByVal blnCompanyIsActive As Boolean, _
      ByVal strCompanyNote As String, _
      ByVal lngCompanyTypeID As Long, _
      ByVal strCompanyWebsite As String)

    ' No transaction is set on the command. If scConnection has a pending local transaction,
    ' SqlClient refuses to execute, so the overloads taking stTransaction are the ones to use
    ' then. The caller owns the connection and it is left open.
    Try

      ' Define query.
      Dim strSQL As String = "" _
          & "UPDATE [xCompanies] SET " _
          & "[CompanyCode] = @CompanyCode, [CompanyName] = @CompanyName, [CompanyABN] = @CompanyABN, " _
          & "[CompanyDate] = @CompanyDate, [CompanyIsActive] = @CompanyIsActive, [CompanyNote] = @CompanyNote, " _
          & "[CompanyTypeID] = @CompanyTypeID, [CompanyWebsite] = @CompanyWebsite " _
          & "WHERE [CompanyID] = @CompanyID"

      ' Create command object and assign parameters, and execute query.
      Using scCommand As New SqlCommand(strSQL, scConnection)

        ' Set the command timeout.
        scCommand.CommandTimeout = 30

        ' Define input parameters and specify data values.
        scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
        scCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
        scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
        scCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = strCompanyABN
        scCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = dtCompanyDate
        scCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = blnCompanyIsActive
        scCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
        scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = lngCompanyTypeID
        scCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite

        ' Execute query.
        scCommand.ExecuteNonQuery()

      End Using

    Catch Ex As ThreadAbortException
      Throw

    Catch Ex As Exception

      ' Pass back the error information.
      Throw New ApplicationException("clsDbxCompanies.Update: Error updating record in table ""xCompanies"": " _
          & Ex.Message, Ex)

    End Try

  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Update a row in the database table, based on a data row passed in as a parameter. The update uses 
  ''' the key columns to specify the row to update, and the values provided for the other columns to provide 
  ''' the column values.
  ''' </summary>
  ''' <param name="scConnection">An open and available SQL Connection object to use during database interaction.
  '''   There must be no SqlDataReaders open on this connection when calling this method.</param>
  ''' <param name="drRow">The row to update the database table with.</param>
  ''' <remarks>The update query to be executed is created as a parameterised query. The Parameters
  '''   collection of the command object is created specifically for this table.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
      ByVal drRow As clsDrxCompanies)

    ' No transaction is set on the command, so this fails on a connection with a pending local
    ' transaction. Values come from drRow, so a DBNull column is written as NULL. The connection
    ' is left open.
    Try

      ' Define query.
      Dim strSQL As String = "" _
          & "UPDATE [xCompanies] SET " _
          & "[CompanyCode] = @CompanyCode, [CompanyName] = @CompanyName, [CompanyABN] = @CompanyABN, " _
          & "[CompanyDate] = @CompanyDate, [CompanyIsActive] = @CompanyIsActive, [CompanyNote] = @CompanyNote, " _
          & "[CompanyTypeID] = @CompanyTypeID, [CompanyWebsite] = @CompanyWebsite " _
          & "WHERE [CompanyID] = @CompanyID"

      ' Create command object and assign parameters, and execute query.
      Using scCommand As New SqlCommand(strSQL, scConnection)

        ' Set the command timeout.
        scCommand.CommandTimeout = 30

        ' Define input parameters and specify data values.
        scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
        scCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCode)
        scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)
        scCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = drRow(FieldNameCompanyABN)
        scCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = drRow(FieldNameCompanyDate)
        scCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = drRow(FieldNameCompanyIsActive)
        scCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanyNote)
        scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyTypeID)
        scCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow(FieldNameCompanyWebsite)

        ' Execute query.
        scCommand.ExecuteNonQuery()

      End Using

    Catch Ex As ThreadAbortException
      Throw

    Catch Ex As Exception

      ' Pass back the error information.
      Throw New ApplicationException("clsDbxCompanies.Update: Error updating record in table ""xCompanies"": " _
          & Ex.Message, Ex)

    End Try

  End Sub
#End Region

#Region "Update Methods using an Array of Parameters"

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Update a row in the database table, based on specifying each parameter as an instance of the 
  ''' SqlParameter class. The update uses the key to specify the row to update, and the parameters
  ''' for the other columns to provide the column values.
  ''' </summary>
  ''' <param name="scConnection">An open and available SQL Connection object to use during database interaction.
  '''   There must be no SqlDataReaders open on this connection when calling this method.</param>
  ''' <param name="lngCompanyID">The current value of CompanyID for the row to update.</param>
  ''' <param name="aspParams">An array of SqlParameter for the query. Specify all columns to update 
  '''   as parameters in the array. The names of the query parameters must match 
  '''   the table column names.</param>
  ''' <remarks>The update query to be executed is created as a parameterised query. The Parameters
  '''   collection of the command object is created using an array of SqlParameter objects.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
      ByVal lngCompanyID As Long, _
      ByVal ParamArray aspParams() As SqlParameter)

    ' The SET list is built from the parameter names, as in the overload without a connection. An
    ' empty array leaves the SET list empty and the statement fails. No transaction is set on the
    ' command, so it fails if scConnection has a pending local transaction. The connection is left
    ' open for the caller.
    Try

      ' Initialise a list to hold the column names.
      Dim lstColumns As List(Of String) = New List(Of String)

      ' Iterate through the parameters and check that the names start with an @.
      For Each spParam As SqlParameter In aspParams

        ' Check the parameter name for correctness.
        If Not spParam.ParameterName.StartsWith("@") Then
          ' This is raised inside the Try, so it reaches the caller wrapped in the
          ' ApplicationException below, before any command runs on scConnection.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Add column=@column, to the list for the query.
        lstColumns.Add("[" & spParam.ParameterName.TrimStart(CChar("@")) & "] = " & spParam.ParameterName)

      Next

      ' Define query.
      Dim strSQL As String = "UPDATE [xCompanies] SET " & String.Join(", ", lstColumns.ToArray) _
          & " WHERE [CompanyID] = @CompanyID"

      ' Create command object and assign parameters, and execute query.
      Using scCommand As New SqlCommand(strSQL, scConnection)

        ' Set the command timeout.
        scCommand.CommandTimeout = 30

        ' Define input parameters and specify data values.
        scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
        ' @CompanyID is added ahead of the caller's parameters. A caller parameter with that same
        ' name makes the statement fail.
        scCommand.Parameters.AddRange(aspParams)

        ' Execute query.
        scCommand.ExecuteNonQuery()

      End Using

    Catch Ex As ThreadAbortException
      Throw

    Catch Ex As Exception

      ' Pass back the error information.
      Throw New ApplicationException("clsDbxCompanies.Update: Error updating record in table ""xCompanies"": " _
          & Ex.Message, Ex)

    End Try

  End Sub
#End Region

#Region "Update Methods"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Update a row in the database table, based on specifying each column value in the method signature. 
  ''' The update uses the key columns to specify the row to update, and the values provided for the other 
  ''' columns to provide the column values.
  ''' </summary>
  ''' <param name="scConnection">An open and available SQL Connection object to use during database interaction.
  '''   There must be no SqlDataReaders open on this connection when calling this method.</param>
  ''' <param name="stTransaction">The current SQL Server transaction, within which to process this action.</param>
  ''' <param name="lngCompanyID">The current value of CompanyID for the row to update.</param>
  ''' <param name="strCompanyCode">The value for the CompanyCode field on the database table.</param>
  ''' <param name="strCompanyName">The value for the CompanyName field on the database table.</param>
  ''' <param name="strCompanyABN">The value for the CompanyABN field on the database table.</param>
  ''' <param name="dtCompanyDate">The value for the CompanyDate field on the database table.</param>
  ''' <param name="blnCompanyIsActive">The value for the CompanyIsActive field on the database table.</param>
  ''' <param name="strCompanyNote">The value for the CompanyNote field on the database table.</param>
  ''' <param name="lngCompanyTypeID">The value for the CompanyTypeID field on the database table.</param>
  ''' <param name="strCompanyWebsite">The value for the CompanyWebsite field on the database table.</param>
  ''' <remarks>The update query to be executed is created as a parameterised query. The Parameters
  '''   collection of the command object is created specifically for this table.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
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

    ' The command is enlisted in stTransaction, which must belong to scConnection or SqlClient
    ' throws. A failure here does not roll back; the transaction stays open for the caller to
    ' commit or roll back.
    Try

      ' Define query.
      Dim strSQL As String = "" _
          & "UPDATE [xCompanies] SET " _
          & "[CompanyCode] = @CompanyCode, [CompanyName] = @CompanyName, [CompanyABN] = @CompanyABN, " _
          & "[CompanyDate] = @CompanyDate, [CompanyIsActive] = @CompanyIsActive, [CompanyNote] = @CompanyNote, " _
          & "[CompanyTypeID] = @CompanyTypeID, [CompanyWebsite] = @CompanyWebsite " _
          & "WHERE [CompanyID] = @CompanyID"

      ' Create command object and assign parameters, and execute query.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Set the command timeout.
        scCommand.CommandTimeout = 30

        ' Define input parameters and specify data values.
        scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
        scCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
        scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
        scCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = strCompanyABN
        scCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = dtCompanyDate
        scCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = blnCompanyIsActive
        scCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
        scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = lngCompanyTypeID
        scCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite

        ' Execute query.
        scCommand.ExecuteNonQuery()

      End Using

    Catch Ex As ThreadAbortException
      Throw

    Catch Ex As Exception

      ' Pass back the error information.
      Throw New ApplicationException("clsDbxCompanies.Update: Error updating record in table ""xCompanies"": " _
          & Ex.Message, Ex)

    End Try

  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Update a row in the database table, based on a data row passed in as a parameter. The update uses 
  ''' the key columns to specify the row to update, and the values provided for the other columns to provide 
  ''' the column values.
  ''' </summary>
  ''' <param name="scConnection">An open and available SQL Connection object to use during database interaction.
  '''   There must be no SqlDataReaders open on this connection when calling this method.</param>
  ''' <param name="stTransaction">The current SQL Server transaction, within which to process this action.</param>
  ''' <param name="drRow">The row to update the database table with.</param>
  ''' <remarks>The update query to be executed is created as a parameterised query. The Parameters
  '''   collection of the command object is created specifically for this table.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal drRow As clsDrxCompanies)

    ' The command runs inside stTransaction on scConnection. Values come from drRow, so a DBNull
    ' column is written as NULL. Committing or rolling back is left to the caller.
    Try

      ' Define query.
      Dim strSQL As String = "" _
          & "UPDATE [xCompanies] SET " _
          & "[CompanyCode] = @CompanyCode, [CompanyName] = @CompanyName, [CompanyABN] = @CompanyABN, " _
          & "[CompanyDate] = @CompanyDate, [CompanyIsActive] = @CompanyIsActive, [CompanyNote] = @CompanyNote, " _
          & "[CompanyTypeID] = @CompanyTypeID, [CompanyWebsite] = @CompanyWebsite " _
          & "WHERE [CompanyID] = @CompanyID"

      ' Create command object and assign parameters, and execute query.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Set the command timeout.
        scCommand.CommandTimeout = 30

        ' Define input parameters and specify data values.
        scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyID)
        scCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCode)
        scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)
        scCommand.Parameters.Add("@CompanyABN", SqlDbType.VarChar).Value = drRow(FieldNameCompanyABN)
        scCommand.Parameters.Add("@CompanyDate", SqlDbType.DateTime).Value = drRow(FieldNameCompanyDate)
        scCommand.Parameters.Add("@CompanyIsActive", SqlDbType.Bit).Value = drRow(FieldNameCompanyIsActive)
        scCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanyNote)
        scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.BigInt).Value = drRow(FieldNameCompanyTypeID)
        scCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow(FieldNameCompanyWebsite)

        ' Execute query.
        scCommand.ExecuteNonQuery()

      End Using

    Catch Ex As ThreadAbortException
      Throw

    Catch Ex As Exception

      ' Pass back the error information.
      Throw New ApplicationException("clsDbxCompanies.Update: Error updating record in table ""xCompanies"": " _
          & Ex.Message, Ex)

    End Try

  End Sub
#End Region

#Region "Update Methods using an Array of Parameters"

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Update a row in the database table, based on specifying each parameter as an instance of the 
  ''' SqlParameter class. The update uses the key to specify the row to update, and the parameters
  ''' for the other columns to provide the column values.
  ''' </summary>
  ''' <param name="scConnection">An open and available SQL Connection object to use during database interaction.
  '''   There must be no SqlDataReaders open on this connection when calling this method.</param>
  ''' <param name="stTransaction">The current SQL Server transaction, within which to process this action.</param>
  ''' <param name="lngCompanyID">The current value of CompanyID for the row to update.</param>
  ''' <param name="aspParams">An array of SqlParameter for the query. Specify all columns to update 
  '''   as parameters in the array. The names of the query parameters must match 
  '''   the table column names.</param>
  ''' <remarks>The update query to be executed is created as a parameterised query. The Parameters
  '''   collection of the command object is created using an array of SqlParameter objects.</remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal lngCompanyID As Long, _
      ByVal ParamArray aspParams() As SqlParameter)

    ' The SET list is built from the parameter names, as in the other array overloads. The command
    ' runs inside stTransaction, which must belong to scConnection. A failure does not roll back;
    ' committing or rolling back stays with the caller.
    Try

      ' Initialise a list to hold the column names.
      Dim lstColumns As List(Of String) = New List(Of String)

      ' Iterate through the parameters and check that the names start with an @.
      For Each spParam As SqlParameter In aspParams

        ' Check the parameter name for correctness.
        If Not spParam.ParameterName.StartsWith("@") Then
          ' This is raised inside the Try, so it reaches the caller wrapped, before any command
          ' runs in stTransaction. The transaction is left as it was.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Add column=@column, to the list for the query.
        lstColumns.Add("[" & spParam.ParameterName.TrimStart(CChar("@")) & "] = " & spParam.ParameterName)

      Next

      ' Define query.
      Dim strSQL As String = "UPDATE [xCompanies] SET " & String.Join(", ", lstColumns.ToArray) _
          & " WHERE [CompanyID] = @CompanyID"

      ' Create command object and assign parameters, and execute query.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Set the command timeout.
        scCommand.CommandTimeout = 30

        ' Define input parameters and specify data values.
        scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
        ' @CompanyID is added ahead of the caller's parameters. A caller parameter with that same
        ' name makes the statement fail.
        scCommand.Parameters.AddRange(aspParams)

        ' Execute query.
        scCommand.ExecuteNonQuery()

      End Using

    Catch Ex As ThreadAbortException
      Throw

    Catch Ex As Exception

      ' Pass back the error information.
      Throw New ApplicationException("clsDbxCompanies.Update: Error updating record in table ""xCompanies"": " _
          & Ex.Message, Ex)

    End Try

  End Sub
#End Region

#End Region

#Region "GetDataRow"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Return a clsDrxCompanies object containing data from the xCompanies table.
  ''' </summary>
  ''' <returns>A single row from the xCompanies table as a single clsDrxCompanies object.</returns>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataRow() As clsDrxCompanies

    ' This stays Nothing when the table has no rows, so callers get Nothing rather than an
    ' exception.
    Dim drRow As clsDrxCompanies = Nothing

    ' The query has no WHERE, so every row of the table is fetched and only the first is returned.
    Try

      ' Define query.
      Dim strSQL As String = "" _
          & "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], " _
          & "[CompanyTypeID], [CompanyWebsite] " _
          & "FROM [xCompanies]"

      ' Create connection and command objects.
      Using scConnection As New SqlConnection(g_strConnectionString)

        ' Open connection.
        scConnection.Open()

        ' Create a database command on the connection using query.
        Using scCommand As New SqlCommand(strSQL, scConnection)

          ' Set the command timeout.
          scCommand.CommandTimeout = 30

          ' Create a data adapter based on this command object.
          Using sdaAdapter As New SqlDataAdapter(scCommand)

            ' Create a data table object and fill it from the adapter.
            Using dtTable As New clsDtxCompanies
              ' The connection is already open, so Fill runs on it and leaves it open. The Close
              ' below still runs before Dispose.
              sdaAdapter.Fill(dtTable)

              ' If the table contains a row, then return the first row.
              If dtTable.Rows.Count > 0 Then

                ' Get the data row, typed to the clsDrxCompanies row.
                drRow = CType(dtTable.Rows(0), clsDrxCompanies)

              End If

            End Using

          End Using

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch Ex As ThreadAbortException
      ' This is rethrown as is, so the abort is not wrapped by the general handler.
      Throw

    Catch Ex As Exception
      ' The caller sees only ApplicationException here; the original error is kept as its inner
      ' exception.
      Throw New ApplicationException("clsDbxCompanies.GetDataRow: Error retrieving data from table ""xCompanies"": " _
          & Ex.Message, Ex)

    End Try

    ' The returned row still has dtTable as its table; disposing the table does not remove its
    ' rows.
    Return drRow

  End Function
#End Region

End Class
