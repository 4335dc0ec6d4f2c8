Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxConfigurations

  ''' <summary>
  ''' These names are used only to look up columns on the row, while the SQL text spells out the
  ''' columns itself, so a rename must change both places.
  ''' </summary>
  Public Const FieldNameConfigurationKey As String = "ConfigurationKey" 'Primary Key
  Public Const FieldTypeConfigurationKey As SqlDbType = SqlDbType.VarChar 'Primary Key
  Public Const FieldNameConfigurationPC As String = "ConfigurationPC" 'Primary Key
  Public Const FieldTypeConfigurationPC As SqlDbType = SqlDbType.VarChar 'Primary Key
  Public Const FieldNameConfigurationValue As String = "ConfigurationValue"
  Public Const FieldTypeConfigurationValue As SqlDbType = SqlDbType.VarChar

#Region " Insert Methods "

  ''' <summary>
  ''' A Nothing argument leaves its parameter without a value, and the server rejects the statement
  ''' as missing that parameter.
  ''' </summary>
  Friend Shared Sub Insert(ByVal strConfigurationKey As String, ByVal strConfigurationPC As String, ByVal strConfigurationValue As String)

    Try
      ' Initialize Table Adapter SQL Command Text String
      Dim strSQL As String = "" & _
        "INSERT INTO [xConfigurations] (" & _
          "[ConfigurationKey], " & _
          "[ConfigurationPC], " & _
          "[ConfigurationValue]" & _
          ") VALUES (" & _
          "@ConfigurationKey, " & _
          "@ConfigurationPC, " & _
          "@ConfigurationValue)" & _
          ""
      ' Declare and Initialize Connection and Command Objects.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the Connection 
        scConnection.Open()
        ' Declare and Initialize Adapter Command Object
        Using scCommand As New SqlCommand(strSQL, scConnection)
          ' Set timeout
          scCommand.CommandTimeout = 30
          ' Add Parameters
          scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = _
            strConfigurationKey
          scCommand.Parameters.Add("@ConfigurationPC", SqlDbType.VarChar).Value = _
            strConfigurationPC
          ' VarChar with no size lets SqlClient size the parameter from the value. The text is
          ' sent as non-Unicode, so characters outside the server's code page can be altered.
          scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.VarChar).Value = _
            strConfigurationValue
            ' Execute the SQL INSERT
          scCommand.ExecuteNonQuery()
          ' Close the Connection
        End Using
        ' Skipped when the command throws; End Using still closes the connection.
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Rethrown as is so that an aborting thread is not wrapped by the general handler below.
      Throw
    Catch ex As Exception
      ' The original exception is kept as InnerException, and its message follows the method and
      ' table name.
      Throw New ApplicationException("clsDbxConfigurations.Insert: Error inserting record to table ""xConfigurations"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Values are read from the row by column name. A null column arrives as DBNull and is stored as
  ''' NULL.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrxConfigurations)

    Try
      ' Initialize Table Adapter SQL Command Text String
      Dim strSQL As String = "" & _
        "INSERT INTO [xConfigurations] (" & _
          "[ConfigurationKey], " & _
          "[ConfigurationPC], " & _
          "[ConfigurationValue]" & _
          ") VALUES (" & _
          "@ConfigurationKey, " & _
          "@ConfigurationPC, " & _
          "@ConfigurationValue)" & _
          ""
      ' Declare and Initialize Connection and Command Objects.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the Connection 
        scConnection.Open()
        ' Declare and Initialize Adapter Command Object
        Using scCommand As New SqlCommand(strSQL, scConnection)
          ' Set timeout
          scCommand.CommandTimeout = 30
          ' Add Parameters
          scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = _
            drRow.Item(FieldNameConfigurationKey)
          scCommand.Parameters.Add("@ConfigurationPC", SqlDbType.VarChar).Value = _
            drRow.Item(FieldNameConfigurationPC)
          scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.VarChar).Value = _
            drRow.Item(FieldNameConfigurationValue)
            ' Execute the SQL INSERT
          scCommand.ExecuteNonQuery()
          ' Close the Connection
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxConfigurations.Insert: Error inserting record to table ""xConfigurations"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' The caller owns scConnection: it must already be open, and it is left open here. If it has a
  ''' pending local transaction, SqlClient refuses a command that is not given that transaction, so
  ''' use the transaction overload in that case.
  ''' </summary>
  Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal strConfigurationKey As String, ByVal strConfigurationPC As String, ByVal strConfigurationValue As String)

    Try
      ' Initialize Table Adapter SQL Command Text String
      Dim strSQL As String = "" & _
        "INSERT INTO [xConfigurations] (" & _
          "[ConfigurationKey], " & _
          "[ConfigurationPC], " & _
          "[ConfigurationValue]" & _
          ") VALUES (" & _
          "@ConfigurationKey, " & _
          "@ConfigurationPC, " & _
          "@ConfigurationValue)" & _
          ""
      ' Declare and Initialize Adapter Command Object
      Using scCommand As New SqlCommand(strSQL, scConnection)
        ' Set timeout
        scCommand.CommandTimeout = 30
        ' Add Parameters
        scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = _
          strConfigurationKey
        scCommand.Parameters.Add("@ConfigurationPC", SqlDbType.VarChar).Value = _
          strConfigurationPC
        scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.VarChar).Value = _
          strConfigurationValue
          ' Execute the SQL INSERT
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxConfigurations.Insert: Error inserting record to table ""xConfigurations"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' The caller's open connection is used and left open; a null column in the row is stored as
  ''' NULL.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrxConfigurations)

    Try
      ' Initialize Table Adapter SQL Command Text String
      Dim strSQL As String = "" & _
        "INSERT INTO [xConfigurations] (" & _
          "[ConfigurationKey], " & _
          "[ConfigurationPC], " & _
          "[ConfigurationValue]" & _
          ") VALUES (" & _
          "@ConfigurationKey, " & _
          "@ConfigurationPC, " & _
          "@ConfigurationValue)" & _
          ""
      ' Declare and Initialize Adapter Command Object
      Using scCommand As New SqlCommand(strSQL, scConnection)
        ' Set timeout
        scCommand.CommandTimeout = 30
        ' Add Parameters
        scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = _
          drRow.Item(FieldNameConfigurationKey)
        scCommand.Parameters.Add("@ConfigurationPC", SqlDbType.VarChar).Value = _
          drRow.Item(FieldNameConfigurationPC)
        scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.VarChar).Value = _
          drRow.Item(FieldNameConfigurationValue)
          ' Execute the SQL INSERT
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxConfigurations.Insert: Error inserting record to table ""xConfigurations"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' stTransaction must belong to scConnection. Commit and rollback stay with the caller, including
  ''' after a failure here.
  ''' </summary>
  Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal strConfigurationKey As String, _
                           ByVal strConfigurationPC As String, _
                           ByVal strConfigurationValue As String)

    Try
      ' Initialize Table Adapter SQL Command Text String
      Dim strSQL As String = "" & _
        "INSERT INTO [xConfigurations] (" & _
          "[ConfigurationKey], " & _
          "[ConfigurationPC], " & _
          "[ConfigurationValue]" & _
          ") VALUES (" & _
          "@ConfigurationKey, " & _
          "@ConfigurationPC, " & _
          "@ConfigurationValue)" & _
          ""
      ' Declare and Initialize Adapter Command Object
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Set timeout
        scCommand.CommandTimeout = 30
        ' Add Parameters
        scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = _
          strConfigurationKey
        scCommand.Parameters.Add("@ConfigurationPC", SqlDbType.VarChar).Value = _
          strConfigurationPC
        scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.VarChar).Value = _
          strConfigurationValue
          ' Execute the SQL INSERT
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxConfigurations.Insert: Error inserting record to table ""xConfigurations"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' The row is written inside the caller's transaction, so nothing is final until the caller
  ''' commits.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal drRow As clsDrxConfigurations)

    Try
      ' Initialize Table Adapter SQL Command Text String
      Dim strSQL As String = "" & _
        "INSERT INTO [xConfigurations] (" & _
          "[ConfigurationKey], " & _
          "[ConfigurationPC], " & _
          "[ConfigurationValue]" & _
          ") VALUES (" & _
          "@ConfigurationKey, " & _
          "@ConfigurationPC, " & _
          "@ConfigurationValue)" & _
          ""
      ' Declare and Initialize Adapter Command Object
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Set timeout
        scCommand.CommandTimeout = 30
        ' Add Parameters
        scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = _
          drRow.Item(FieldNameConfigurationKey)
        scCommand.Parameters.Add("@ConfigurationPC", SqlDbType.VarChar).Value = _
          drRow.Item(FieldNameConfigurationPC)
        scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.VarChar).Value = _
          drRow.Item(FieldNameConfigurationValue)
          ' Execute the SQL INSERT
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxConfigurations.Insert: Error inserting record to table ""xConfigurations"": " & ex.Message, ex)
    End Try

  End Sub

#End Region

#Region " Update Methods "

  ''' <summary>
  ''' When no row has this key and PC, the UPDATE changes nothing and no error is raised, because
  ''' the affected-row count is not checked.
  ''' </summary>
  Friend Shared Sub Update(ByVal strConfigurationKey As String, ByVal strConfigurationPC As String, ByVal strConfigurationValue As String)

    Try
      ' Initialize Table Adapter SQL Command Text String
      Dim strSQL As String = "" & _
        "UPDATE [xConfigurations] SET " & _
          "[ConfigurationValue] = @ConfigurationValue " & _
          "WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC" & _
          ""
      ' Declare and Initialize Connection and Command Objects.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the Connection 
        scConnection.Open()
        ' Declare and Initialize Command Object
        Using scCommand As New SqlCommand(strSQL, scConnection)
          ' Set timeout
          scCommand.CommandTimeout = 30
          ' Add Parameters
          scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = _
            strConfigurationKey
          scCommand.Parameters.Add("@ConfigurationPC", SqlDbType.VarChar).Value = _
            strConfigurationPC
          scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.VarChar).Value = _
            strConfigurationValue
            ' Execute the SQL UPDATE
          scCommand.ExecuteNonQuery()
          ' Close the Connection
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxConfigurations.Update: Error updating record in table ""xConfigurations"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Only ConfigurationValue is written. The key and PC taken from the row select the record, so
  ''' changing them in the row targets a different record instead of renaming this one.
  ''' </summary>
  Friend Shared Sub Update(ByVal drRow As clsDrxConfigurations)

    Try
      ' Initialize Table Adapter SQL Command Text String
      Dim strSQL As String = "" & _
        "UPDATE [xConfigurations] SET " & _
          "[ConfigurationValue] = @ConfigurationValue " & _
          "WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC" & _
          ""
      ' Declare and Initialize Connection and Command Objects.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the Connection 
        scConnection.Open()
        ' Declare and Initialize Command Object
        Using scCommand As New SqlCommand(strSQL, scConnection)
          ' Set timeout
          scCommand.CommandTimeout = 30
          ' Add Parameters
          scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = _
            drRow.Item(FieldNameConfigurationKey)
          scCommand.Parameters.Add("@ConfigurationPC", SqlDbType.VarChar).Value = _
            drRow.Item(FieldNameConfigurationPC)
          scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.VarChar).Value = _
            drRow.Item(FieldNameConfigurationValue)
            ' Execute the SQL UPDATE
          scCommand.ExecuteNonQuery()
          ' Close the Connection
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxConfigurations.Update: Error updating record in table ""xConfigurations"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' At least one parameter is required. With none, the SET list is empty, the server rejects the
  ''' statement, and the caller sees an ApplicationException.
  ''' </summary>
  Friend Shared Sub Update(ByVal strConfigurationKey As String, _
                           ByVal strConfigurationPC As String, _
                           ByVal ParamArray aspParams() As SqlParameter)

    Dim strSQL As String
    Dim asUpdates As New List(Of String)

    Try
      ' Create individual update strings
      For Each spThis As SqlParameter In aspParams
        ' This check runs before any connection is opened, so a bad name fails without touching
        ' the database.
        If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
        ' The parameter name, minus its leading '@', is placed in the SQL text unescaped as the
        ' column name, so it must name a real column of xConfigurations. "@ConfigurationValue"
        ' gives "[ConfigurationValue] = @ConfigurationValue", and two parameters are joined with
        ' ", ".
        asUpdates.Add("[" & spThis.ParameterName.TrimStart("@"c) & "] = " & spThis.ParameterName)
      Next
      ' Initialize Table Adapter SQL Command Text String
      strSQL = "" & _
        "UPDATE [xConfigurations] SET " & String.Join(", ", asUpdates.ToArray()) & _
          " WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC" & _
          ""
      ' Declare and Initialize Connection and Command Objects.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the Connection 
        scConnection.Open()
        ' Declare and Initialize Command Object
        Using scCommand As New SqlCommand(strSQL, scConnection)
          ' Set timeout
          scCommand.CommandTimeout = 30
          ' Add Parameters
          scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = _
            strConfigurationKey
          scCommand.Parameters.Add("@ConfigurationPC", SqlDbType.VarChar).Value = _
            strConfigurationPC
          ' A SqlParameter can belong to only one command's collection at a time, so the caller's
          ' parameter objects cannot be handed to a second call after this one.
          scCommand.Parameters.AddRange(aspParams)
          ' Execute the SQL UPDATE
          scCommand.ExecuteNonQuery()
          ' Close the Connection
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxConfigurations.Update: Error updating record in table ""xConfigurations"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' A missing record changes nothing and raises no error; the caller's connection must be open and
  ''' is not closed here.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal strConfigurationKey As String, ByVal strConfigurationPC As String, ByVal strConfigurationValue As String)

    Try
      ' Initialize Table Adapter SQL Command Text String
      Dim strSQL As String = "" & _
        "UPDATE [xConfigurations] SET " & _
          "[ConfigurationValue] = @ConfigurationValue " & _
          "WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC" & _
          ""

      ' Declare and Initialize Command Object
      Using scCommand As New SqlCommand(strSQL, scConnection)
        ' Set timeout
        scCommand.CommandTimeout = 30
        ' Add Parameters
        scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = _
          strConfigurationKey
        scCommand.Parameters.Add("@ConfigurationPC", SqlDbType.VarChar).Value = _
          strConfigurationPC
        scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.VarChar).Value = _
          strConfigurationValue
          ' Execute the SQL UPDATE
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxConfigurations.Update: Error updating record in table ""xConfigurations"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' The caller's connection must already be open; only ConfigurationValue is changed, and the
  ''' row's key and PC select the record.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrxConfigurations)

    Try
      ' Initialize Table Adapter SQL Command Text String
      Dim strSQL As String = "" & _
        "UPDATE [xConfigurations] SET " & _
          "[ConfigurationValue] = @ConfigurationValue " & _
          "WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC" & _
          ""

      ' Declare and Initialize Command Object
      Using scCommand As New SqlCommand(strSQL, scConnection)
        ' Set timeout
        scCommand.CommandTimeout = 30
        ' Add Parameters
        scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = _
          drRow.Item(FieldNameConfigurationKey)
        scCommand.Parameters.Add("@ConfigurationPC", SqlDbType.VarChar).Value = _
          drRow.Item(FieldNameConfigurationPC)
        scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.VarChar).Value = _
          drRow.Item(FieldNameConfigurationValue)
          ' Execute the SQL UPDATE
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxConfigurations.Update: Error updating record in table ""xConfigurations"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Same SET-list rules as the overload that opens its own connection, but here the caller's open
  ''' connection is used and left open.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                           ByVal strConfigurationKey As String, _
                           ByVal strConfigurationPC As String, _
                           ByVal ParamArray aspParams() As SqlParameter)

    Dim asUpdates As New List(Of String)
    Dim strSQL As String

    Try
      ' Create individual update strings
      For Each spThis As SqlParameter In aspParams
        ' The name check again comes before the command is built, so a bad name never reaches the
        ' server.
        If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
        asUpdates.Add("[" & spThis.ParameterName.TrimStart("@"c) & "] = " & spThis.ParameterName)
      Next
      ' Initialize Table Adapter SQL Command Text String
      strSQL = "" & _
        "UPDATE [xConfigurations] SET " & String.Join(", ", asUpdates.ToArray()) & _
          " WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC" & _
          ""

      ' Declare and Initialize Command Object
      Using scCommand As New SqlCommand(strSQL, scConnection)
        ' Set timeout
        scCommand.CommandTimeout = 30
        ' Add Parameters
        scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = _
          strConfigurationKey
        scCommand.Parameters.Add("@ConfigurationPC", SqlDbType.VarChar).Value = _
          strConfigurationPC
        ' After this call the parameters stay attached to this command and cannot be added to
        ' another one.
        scCommand.Parameters.AddRange(aspParams)
        ' Execute the SQL UPDATE
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxConfigurations.Update: Error updating record in table ""xConfigurations"": " & ex.Message, ex)
    End Try

  End Sub

  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal strConfigurationKey As String, _
                           ByVal strConfigurationPC As String, _
                           ByVal strConfigurationValue As String)

    Try
      ' Initialize Table Adapter SQL Command Text String
      Dim strSQL As String = "" & _
        "UPDATE [xConfigurations] SET " & _
          "[ConfigurationValue] = @ConfigurationValue " & _
          "WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC" & _
          ""

      ' Declare and Initialize Command Object
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Set timeout
        scCommand.CommandTimeout = 30
        ' Add Parameters
        scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = _
          strConfigurationKey
        scCommand.Parameters.Add("@ConfigurationPC", SqlDbType.VarChar).Value = _
          strConfigurationPC
        scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.VarChar).Value = _
          strConfigurationValue
          ' Execute the SQL UPDATE
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxConfigurations.Update: Error updating record in table ""xConfigurations"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Key and PC from the row select the record inside the caller's transaction; a missing record
  ''' changes nothing and raises no error.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal drRow As clsDrxConfigurations)

    Try
      ' Initialize Table Adapter SQL Command Text String
      Dim strSQL As String = "" & _
        "UPDATE [xConfigurations] SET " & _
          "[ConfigurationValue] = @ConfigurationValue " & _
          "WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC" & _
          ""

      ' Declare and Initialize Command Object
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Set timeout
        scCommand.CommandTimeout = 30
        ' Add Parameters
        scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = _
          drRow.Item(FieldNameConfigurationKey)
        scCommand.Parameters.Add("@ConfigurationPC", SqlDbType.VarChar).Value = _
          drRow.Item(FieldNameConfigurationPC)
        scCommand.Parameters.Add("@ConfigurationValue", SqlDbType.VarChar).Value = _
          drRow.Item(FieldNameConfigurationValue)
          ' Execute the SQL UPDATE
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxConfigurations.Update: Error updating record in table ""xConfigurations"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Same SET-list rules, run inside the caller's transaction, which the caller must commit or roll
  ''' back.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal strConfigurationKey As String, _
                           ByVal strConfigurationPC As String, _
                           ByVal ParamArray aspParams() As SqlParameter)

    Dim asUpdates As New List(Of String)
    Dim strSQL As String

    Try
      ' Create individual update strings
      For Each spThis As SqlParameter In aspParams
        ' The name check again comes before the command is built, so a bad name never reaches the
        ' server.
        If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
        asUpdates.Add("[" & spThis.ParameterName.TrimStart("@"c) & "] = " & spThis.ParameterName)
      Next
      ' Initialize Table Adapter SQL Command Text String
      strSQL = "" & _
        "UPDATE [xConfigurations] SET " & String.Join(", ", asUpdates.ToArray()) & _
          " WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC" & _
          ""

      ' Declare and Initialize Command Object
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Set timeout
        scCommand.CommandTimeout = 30
        ' Add Parameters
        scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = _
          strConfigurationKey
        scCommand.Parameters.Add("@ConfigurationPC", SqlDbType.VarChar).Value = _
          strConfigurationPC
        ' After this call the parameters stay attached to this command and cannot be added to
        ' another one.
        scCommand.Parameters.AddRange(aspParams)
        ' Execute the SQL UPDATE
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxConfigurations.Update: Error updating record in table ""xConfigurations"": " & ex.Message, ex)
    End Try

  End Sub

#End Region

#Region " GetDataRow Methods "

  ''' <summary>
  ''' Reads the whole table but keeps only its first row, with no ORDER BY choosing it. Returns
  ''' Nothing when the table is empty.
  ''' </summary>
  Friend Shared Function GetDataRow() As clsDrxConfigurations

    Dim drRow As clsDrxConfigurations = Nothing

    Try
      ' Initialize Table Adapter SQL Command Text String
      Dim strSQL As String = "" & _
        "SELECT " & _
          "[ConfigurationKey], " & _
          "[ConfigurationPC], " & _
          "[ConfigurationValue] " & _
          "FROM [xConfigurations]" & _
          ""
      ' Declare and Initialize Connection and Command Objects.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the Connection 
        scConnection.Open()
        ' Declare and Initialize Adapter Command Object
        Using scCommand As New SqlCommand(strSQL, scConnection)
          ' Set timeout
          scCommand.CommandTimeout = 30
          ' Declare and Initialize Data Adapter
          Using daAdapter As New SqlDataAdapter(scCommand)
            ' Declare and Initialize DataTable to place query results
            Using dtTable As New clsDtxConfigurations()
              ' Use Adapter to fill DataTable
              daAdapter.Fill(dtTable)
              ' Check for results
              If dtTable.Rows.Count > 0 Then
                ' Data Found: Assign Row
                drRow = CType(dtTable.Rows(0), clsDrxConfigurations)
              End If ' Check for results
            End Using ' Dispose DataTable: dtTable 
          End Using ' Dispose Data Adapter: daAdapter 
        End Using ' Dispose Command Object: scCommand 
        ' Close the Connection
        scConnection.Close()
      End Using ' Dispose Connection Object: scConnection 
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxConfigurations.GetDataRow: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
    End Try

    ' Nothing here means the table had no rows; failures throw instead.
    Return drRow

  End Function

  ''' <summary>
  ''' Each parameter adds an equality filter on the column it names, and the filters are joined with
  ''' AND. With no parameters there is no WHERE, and the first row of the whole table is returned. A
  ''' DBNull value matches no row, since "= NULL" is never true. The same single-collection rule for
  ''' parameters applies here.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrxConfigurations

    Dim drRow As clsDrxConfigurations = Nothing

    Try
      Dim asWhere As New List(Of String)
      ' Initialize Table Adapter SQL Command Text String
      Dim strSQL As String = "" & _
        "SELECT " & _
          "[ConfigurationKey], " & _
          "[ConfigurationPC], " & _
          "[ConfigurationValue] " & _
          "FROM [xConfigurations]" & _
          ""
      ' Create individual where clauses
      For Each spThis As SqlParameter In aspParams
        ' Validation happens before the connection opens, so a malformed name fails fast.
        If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
        ' Trim strips '@' from both ends of the name, while the update builders strip only leading
        ' ones.
        asWhere.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
      Next
      ' Join all clauses to complete where statement
      If asWhere.Count > 0 Then ' Check if there is anything to filter
        ' With "@ConfigurationKey" and "@ConfigurationPC" this appends " WHERE [ConfigurationKey]
        ' = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC".
        strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
      End If

      ' Declare and Initialize Connection and Command Objects.
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' Open the Connection 
        scConnection.Open()
        ' Declare and Initialize Adapter Command Object
        Using scCommand As New SqlCommand(strSQL, scConnection)
          ' Set timeout
          scCommand.CommandTimeout = 30
          ' Add Parameters
          scCommand.Parameters.AddRange(aspParams)
          ' Declare and Initialize Data Adapter
          Using daAdapter As New SqlDataAdapter(scCommand)
            ' Declare and Initialize DataTable to place query results
            Using dtTable As New clsDtxConfigurations()
              ' Use Adapter to fill DataTable
              daAdapter.Fill(dtTable)
              ' Check for results
              If dtTable.Rows.Count > 0 Then
                ' Data Found: Assign Row
                drRow = CType(dtTable.Rows(0), clsDrxConfigurations)
              End If ' Check for results
            End Using ' Dispose DataTable: dtTable 
          End Using ' Dispose Data Adapter: daAdapter 
        End Using ' Dispose Command Object: scCommand 
        ' Close the Connection
        scConnection.Close()
      End Using ' Dispose Connection Object: scConnection 
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxConfigurations.GetDataRow: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
    End Try

    ' Returns Nothing when no row matched. Only the first row is kept, and with no ORDER BY, which
    ' of several matches comes first is not fixed.
    Return drRow

  End Function

#End Region

End Class
