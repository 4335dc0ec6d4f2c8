Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqReferral

   ''' <summary>
   ''' Every sorted query concatenates the ORDER BY text directly into the SQL, so it must pass this
   ''' check first. The pattern accepts only a comma-separated list of column names, plain or in
   ''' square brackets and optionally dotted, each optionally followed by ASC or DESC. For example,
   ''' "[ReferralDescription] DESC, ReferralID" passes, while other words or text with a semicolon,
   ''' quote, hyphen or parenthesis are rejected.
   ''' </summary>
   Private Shared Sub ValidateReferralOrderBy(ByVal strOrderBy As String)

      ' Allow only column names, brackets, commas, periods and sort keywords in the ORDER BY clause
      If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*(?:\w+|\[[\w\s]+\])(?:\.(?:\w+|\[[\w\s]+\]))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\w+|\[[\w\s]+\])(?:\.(?:\w+|\[[\w\s]+\]))*(?:\s+(?:ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
         ' Nothing and the empty string both end up here, because the pattern needs at least one
         ' character. Concatenating Nothing into the message leaves an empty tail.
         Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      End If

   End Sub

   ''' <summary>
   ''' The caller owns the connection and the transaction. The connection must already be open, and
   ''' stTransaction must belong to it or be Nothing. The affected-row count is not checked, so an
   ''' ID with no matching row updates nothing and raises no error.
   ''' </summary>
   Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection,
                            ByVal stTransaction As SqlClient.SqlTransaction,
                            ByVal lngReferralID As Long,
                            ByVal strReferralDescription As String,
                            ByVal blnReferralIsActive As Boolean)

      ' Update a record in the "qReferral" table in the database
      Try

         ' Form the SQL SET statement
         Dim strSql As String = "UPDATE [qReferral] " &
                                "SET " &
                                "[ReferralDescription] = @ReferralDescription, " &
                                "[ReferralIsActive] = @ReferralIsActive " &
                                "WHERE [ReferralID] = @ReferralID"

         ' Create the SQL Command
         Using sqcCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

            ' Set the command timeout
            sqcCommand.CommandTimeout = 30

            ' Create the parameters and set their values
            sqcCommand.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
            ' A Nothing description leaves the parameter value null rather than DBNull.Value.
            ' SqlClient treats that as an unsupplied parameter, so the update throws instead of
            ' writing NULL.
            sqcCommand.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = strReferralDescription
            sqcCommand.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = blnReferralIsActive

            ' Execute the query
            sqcCommand.ExecuteNonQuery()

         End Using 'sqcCommand

      Catch expThread As Threading.ThreadAbortException
         ' The abort is rethrown unchanged so it is not wrapped as an ApplicationException. This
         ' catch must stay ahead of the general Exception catch, which would otherwise take it.
         Throw
      Catch expError As Exception
         ' The original exception stays as InnerException, and the message adds the method and
         ' table name.
         Throw New ApplicationException("clsDbqReferral.Update: Error updating record in table ""qReferral"": " & expError.Message, expError)
      End Try

   End Sub

   ''' <summary>
   ''' This runs the same statement as the overload above, with values taken from a typed row. A
   ''' DBNull column value is sent as NULL.
   ''' </summary>
   Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection,
                            ByVal stTransaction As SqlClient.SqlTransaction,
                            ByVal drRow As clsDrqReferral)

      ' Update a record in the "qReferral" table in the database
      Try

         ' Form the SQL SET statement
         Dim strSql As String = "UPDATE [qReferral] " &
                                "SET " &
                                "[ReferralDescription] = @ReferralDescription, " &
                                "[ReferralIsActive] = @ReferralIsActive " &
                                "WHERE [ReferralID] = @ReferralID"

         ' Create the SQL Command
         Using sqcCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

            ' Set the command timeout
            sqcCommand.CommandTimeout = 30

            ' Create the parameters and set their values
            sqcCommand.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = drRow(FieldNameReferralID)
            ' Values are read from the row through the field-name constants, so renaming a column
            ' means changing the constant as well.
            sqcCommand.Parameters.Add("@ReferralDescription", SqlDbType.VarChar).Value = drRow(FieldNameReferralDescription)
            sqcCommand.Parameters.Add("@ReferralIsActive", SqlDbType.Bit).Value = drRow(FieldNameReferralIsActive)

            ' Execute the query
            sqcCommand.ExecuteNonQuery()

         End Using 'sqcCommand

      Catch expThread As Threading.ThreadAbortException
         Throw
      Catch expError As Exception
         Throw New ApplicationException("clsDbqReferral.Update: Error updating record in table ""qReferral"": " & expError.Message, expError)
      End Try

   End Sub

   Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection,
                            ByVal stTransaction As SqlClient.SqlTransaction,
                            ByVal lngReferralID As Long,
                            ByVal ParamArray aspParams As SqlParameter())

      ' Update a record in the "qReferral" table in the database
      Dim strSql As String
      ' With no parameters this list stays empty and the statement becomes "SET  WHERE ...". The
      ' server rejects that, and the error reaches the caller as an ApplicationException.
      Dim lstParams As New List(Of String)

      Try

         ' Concatenate the parameter names
         For Each sprParam As SqlParameter In aspParams
            ' Names are checked before any SQL is built or sent, so one bad name aborts the whole
            ' update with nothing executed.
            If Not sprParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
            Else
               ' Only the leading "@" is stripped here. The read methods use Trim, which also
               ' strips trailing ones.
               lstParams.Add("[" & sprParam.ParameterName.TrimStart("@"c) & "] = " & sprParam.ParameterName)
            End If
         Next

         ' Form the SQL SET statement
         strSql = "UPDATE [qReferral] " &
                  "SET " & String.Join(", ", lstParams.ToArray) & " " &
                  "WHERE [ReferralID] = @ReferralID"

         ' Create the SQL Command
         Using sqcCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

            ' Set the command timeout
            sqcCommand.CommandTimeout = 30

            ' Set the arguments
            sqcCommand.Parameters.Add("@ReferralID", SqlDbType.BigInt).Value = lngReferralID
            ' The caller's SqlParameter objects are added as they are, so an instance already held
            ' by another command's collection is rejected.
            sqcCommand.Parameters.AddRange(aspParams)

            ' Execute the query
            sqcCommand.ExecuteNonQuery()

         End Using 'sqcCommand

      Catch expThread As Threading.ThreadAbortException
         Throw
      Catch expError As Exception
         Throw New ApplicationException("clsDbqReferral.Update: Error updating record in table ""qReferral"": " & expError.Message, expError)
      End Try

   End Sub

   ''' <summary>
   ''' Reads open their own connection from g_strConnectionString, so they take no part in a
   ''' transaction given to Update. With no WHERE or ORDER BY, which row comes first is up to the
   ''' server, and an empty table returns Nothing.
   ''' </summary>
   Friend Shared Function GetDataRow() As clsDrqReferral

      ' Declare variables
      Dim drqReferral As clsDrqReferral = Nothing

      Try

         ' Form the SQL Select statement
         Dim strSql As String = "SELECT " &
                                "[ReferralID], " &
                                "[ReferralDescription], " &
                                "[ReferralIsActive] " &
                                "FROM [qReferral]"

         ' Create the data connection object
         Using sqcConnection As New SqlClient.SqlConnection(g_strConnectionString)
            sqcConnection.Open()

            ' Create a query command
            Using sqcCommand As New SqlCommand(strSql, sqcConnection)
               ' The timeout is in seconds. A query running longer raises a SqlException, which
               ' reaches the caller wrapped in an ApplicationException.
               sqcCommand.CommandTimeout = 30

               ' Create the query schema table adapter
               Using sdaReferral As New SqlDataAdapter(sqcCommand)

                  ' Create a temporary table schema table
                  Using dtqReferral As New clsDtqReferral

                     ' Fill the table
                     sdaReferral.Fill(dtqReferral)

                     ' If we got a row, set the return row to the first row
                     If dtqReferral.Rows.Count > 0 Then
                        ' The cast relies on clsDtqReferral producing clsDrqReferral rows; any
                        ' other row type throws InvalidCastException here.
                        drqReferral = CType(dtqReferral.Rows(0), clsDrqReferral)
                     End If

                  End Using 'dtqReferral

               End Using 'sdaReferral

            End Using 'sqcCommand

            ' Close the data connection
            sqcConnection.Close()

         End Using 'sqcConnection

      Catch expThread As Threading.ThreadAbortException
         Throw
      Catch expError As Exception
         Throw New ApplicationException("clsDbqReferral.GetDataRow: Error retrieving data from table ""qReferral"": " & expError.Message, expError)
      End Try

      ' Return the row
      Return drqReferral

   End Function

   Friend Shared Function GetDataRow(ByVal ParamArray aspParams As SqlParameter()) As clsDrqReferral

      ' Declare variables
      Dim drqReferral As clsDrqReferral = Nothing

      Try

         Dim strSql As String
         Dim lstParams As New List(Of String)

         ' Form the SQL Select statement
         strSql = "SELECT " &
                  "[ReferralID], " &
                  "[ReferralDescription], " &
                  "[ReferralIsActive] " &
                  "FROM [qReferral]"

         ' Create a WHERE clause from the arguments
         For Each sprParam As SqlParameter In aspParams

            ' Make sure the parameter name has a leading "@"
            If Not sprParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
            Else
               ' The parameter name without "@" is used as the column name, so it must match a
               ' column of qReferral or the server rejects the query.
               lstParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
            End If

         Next

         ' Check for a WHERE clause
         If lstParams.Count > 0 Then

            ' Add the WHERE clause
            strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")

         End If

         ' Create the data connection object
         Using sqcConnection As New SqlClient.SqlConnection(g_strConnectionString)
            sqcConnection.Open()

            ' Create a query command
            Using sqcCommand As New SqlCommand(strSql, sqcConnection)
               sqcCommand.CommandTimeout = 30

               ' Add the parameters
               sqcCommand.Parameters.AddRange(aspParams)

               ' Create the query schema table adapter
               Using sdaReferral As New SqlDataAdapter(sqcCommand)

                  ' Create a temporary table schema table
                  Using dtqReferral As New clsDtqReferral

                     ' Fill the table
                     sdaReferral.Fill(dtqReferral)

                     ' If we got a row, set the return row to the first row
                     If dtqReferral.Rows.Count > 0 Then
                        drqReferral = CType(dtqReferral.Rows(0), clsDrqReferral)
                     End If

                  End Using 'dtqReferral

               End Using 'sdaReferral

            End Using 'sqcCommand

            ' Close the data connection
            sqcConnection.Close()

         End Using 'sqcConnection

      Catch expThread As Threading.ThreadAbortException
         Throw
      Catch expError As Exception
         Throw New ApplicationException("clsDbqReferral.GetDataRow: Error retrieving data from table ""qReferral"": " & expError.Message, expError)
      End Try

      ' Return the row
      Return drqReferral

   End Function

   ''' <summary>
   ''' This works like GetDataRow with parameters, except that string values are matched with LIKE.
   ''' The caller supplies any wildcards in the value itself.
   ''' </summary>
   Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams As SqlParameter()) As clsDrqReferral

      ' Declare variables
      Dim drqReferral As clsDrqReferral = Nothing

      Try

         Dim strSql As String
         Dim lstParams As New List(Of String)

         ' Form the SQL Select statement
         strSql = "SELECT " &
                  "[ReferralID], " &
                  "[ReferralDescription], " &
                  "[ReferralIsActive] " &
                  "FROM [qReferral]"

         ' Create a WHERE clause from the arguments
         For Each sprParam As SqlParameter In aspParams

            ' Make sure the parameter name has a leading "@"
            If Not sprParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
            Else

               ' Use "LIKE" for string types.
               If TypeOf sprParam.Value Is String Then
                  ' Without "%" or "_" in the value, LIKE behaves much like equality. A value of
                  ' "Web%" matches every description starting with "Web".
                  lstParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] LIKE " & sprParam.ParameterName)
               Else
                  ' Non-string values, such as a Boolean or Long, are compared with "=". A
                  ' DBNull.Value filter also uses "=" and, under the default ANSI_NULLS setting,
                  ' matches no rows.
                  lstParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
               End If

            End If

         Next

         ' Check for a WHERE clause
         If lstParams.Count > 0 Then

            ' Add the WHERE clause
            strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")

         End If

         ' Create the data connection object
         Using sqcConnection As New SqlClient.SqlConnection(g_strConnectionString)
            sqcConnection.Open()

            ' Create a query command
            Using sqcCommand As New SqlCommand(strSql, sqcConnection)
               sqcCommand.CommandTimeout = 30

               ' Add the parameters
               sqcCommand.Parameters.AddRange(aspParams)

               ' Create the query schema table adapter
               Using sdaReferral As New SqlDataAdapter(sqcCommand)

                  ' Create a temporary table schema table
                  Using dtqReferral As New clsDtqReferral

                     ' Fill the table
                     sdaReferral.Fill(dtqReferral)

                     ' If we got a row, set the return row to the first row
                     If dtqReferral.Rows.Count > 0 Then
                        drqReferral = CType(dtqReferral.Rows(0), clsDrqReferral)
                     End If

                  End Using 'dtqReferral

               End Using 'sdaReferral

            End Using 'sqcCommand

            ' Close the data connection
            sqcConnection.Close()

         End Using 'sqcConnection

      Catch expThread As Threading.ThreadAbortException
         Throw
      Catch expError As Exception
         Throw New ApplicationException("clsDbqReferral.GetDataRow: Error retrieving data from table ""qReferral"": " & expError.Message, expError)
      End Try

      ' Return the row
      Return drqReferral

   End Function

   ''' <summary>
   ''' Looks up one record by ID; AddWithValue infers BigInt from the Long. No match returns
   ''' Nothing.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal lngReferralID As Long) As clsDrqReferral

      ' Declare variables
      Dim drqReferral As clsDrqReferral = Nothing

      Try

         ' Form the SQL Select statement
         Dim strSql As String = "SELECT " &
                                "[ReferralID], " &
                                "[ReferralDescription], " &
                                "[ReferralIsActive] " &
                                "FROM [qReferral] " &
                                "WHERE " &
                                "[ReferralID] = @ReferralID"

         ' Create the data connection object
         Using sqcConnection As New SqlClient.SqlConnection(g_strConnectionString)
            sqcConnection.Open()

            ' Create a query command
            Using sqcCommand As New SqlCommand(strSql, sqcConnection)
               sqcCommand.CommandTimeout = 30

               ' Set the parameter
               sqcCommand.Parameters.AddWithValue("@ReferralID", lngReferralID)

               ' Create the query schema table adapter
               Using sdaReferral As New SqlDataAdapter(sqcCommand)

                  ' Create a temporary table schema table
                  Using dtqReferral As New clsDtqReferral

                     ' Fill the table
                     sdaReferral.Fill(dtqReferral)

                     ' If we got a row, set the return row to the first row
                     If dtqReferral.Rows.Count > 0 Then
                        drqReferral = CType(dtqReferral.Rows(0), clsDrqReferral)
                     End If

                  End Using 'dtqReferral

               End Using 'sdaReferral

            End Using 'sqcCommand

            ' Close the data connection
            sqcConnection.Close()

         End Using 'sqcConnection

      Catch expThread As Threading.ThreadAbortException
         Throw
      Catch expError As Exception
         Throw New ApplicationException("clsDbqReferral.GetDataRow: Error retrieving data from table ""qReferral"": " & expError.Message, expError)
      End Try

      ' Return the row
      Return drqReferral

   End Function

   ''' <summary>
   ''' Reads every record. A table with no rows comes back empty, never Nothing on success. The
   ''' table is created outside any Using, so it outlives the method and the caller owns it.
   ''' </summary>
   Friend Shared Function GetDataTable() As clsDtqReferral

      ' Declare variables
      Dim dtqReferral As clsDtqReferral

      Try

         ' Form the SQL Select statement
         Dim strSql As String = "SELECT " &
                                "[ReferralID], " &
                                "[ReferralDescription], " &
                                "[ReferralIsActive] " &
                                "FROM [qReferral]"

         ' Create the data connection object
         Using sqcConnection As New SqlClient.SqlConnection(g_strConnectionString)
            sqcConnection.Open()

            ' Create a query command
            Using sqcCommand As New SqlCommand(strSql, sqcConnection)
               sqcCommand.CommandTimeout = 30

               ' Create the query schema table adapter
               Using sdaReferral As New SqlDataAdapter(sqcCommand)

                  ' Create a temporary table schema table
                  dtqReferral = New clsDtqReferral

                  ' Fill the table
                  sdaReferral.Fill(dtqReferral)

               End Using 'sdaReferral

            End Using 'sqcCommand

            ' Close the data connection
            sqcConnection.Close()

         End Using 'sqcConnection

      Catch expThread As Threading.ThreadAbortException
         Throw
      Catch expError As Exception
         Throw New ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & expError.Message, expError)
      End Try

      ' Return the table
      Return dtqReferral

   End Function

   ''' <summary>
   ''' The sort text is checked before the SQL is built, so an invalid value throws without opening
   ''' a connection.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtqReferral

      ' Declare variables
      Dim dtqReferral As clsDtqReferral

      Try

         ' Check the sort order
         ValidateReferralOrderBy(strOrderBy)

         ' Form the SQL Select statement
         Dim strSql As String = "SELECT " &
                                "[ReferralID], " &
                                "[ReferralDescription], " &
                                "[ReferralIsActive] " &
                                "FROM [qReferral] " &
                                "ORDER BY " & strOrderBy

         ' Create the data connection object
         Using sqcConnection As New SqlClient.SqlConnection(g_strConnectionString)
            sqcConnection.Open()

            ' Create a query command
            Using sqcCommand As New SqlCommand(strSql, sqcConnection)
               sqcCommand.CommandTimeout = 30

               ' Create the query schema table adapter
               Using sdaReferral As New SqlDataAdapter(sqcCommand)

                  ' Create a temporary table schema table
                  dtqReferral = New clsDtqReferral

                  ' Fill the table
                  sdaReferral.Fill(dtqReferral)

               End Using 'sdaReferral

            End Using 'sqcCommand

            ' Close the data connection
            sqcConnection.Close()

         End Using 'sqcConnection

      Catch expThread As Threading.ThreadAbortException
         Throw
      Catch expError As Exception
         ' A rejected sort clause also arrives here. It is wrapped with this prefix, and the
         ' original ApplicationException is kept as InnerException.
         Throw New ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & expError.Message, expError)
      End Try

      ' Return the table
      Return dtqReferral

   End Function

   ''' <summary>
   ''' Builds equality filters joined with AND, as in GetDataRow with parameters, but returns every
   ''' matching row. An empty parameter list reads the whole table.
   ''' </summary>
   Friend Shared Function GetDataTable(ByVal ParamArray aspParams As SqlParameter()) As clsDtqReferral

      ' Declare variables
      Dim dtqReferral As clsDtqReferral

      Try

         Dim strSql As String
         Dim lstParams As New List(Of String)

         ' Form the SQL Select statement
         strSql = "SELECT " &
                  "[ReferralID], " &
                  "[ReferralDescription], " &
                  "[ReferralIsActive] " &
                  "FROM [qReferral]"

         ' Create a WHERE clause from the arguments
         For Each sprParam As SqlParameter In aspParams

            ' Make sure the parameter name has a leading "@"
            If Not sprParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
            Else
               lstParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
            End If

         Next

         ' Check for a WHERE clause
         If lstParams.Count > 0 Then

            ' Add the WHERE clause
            strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")

         End If

         ' Create the data connection object
         Using sqcConnection As New SqlClient.SqlConnection(g_strConnectionString)
            sqcConnection.Open()

            ' Create a query command
            Using sqcCommand As New SqlCommand(strSql, sqcConnection)
               sqcCommand.CommandTimeout = 30

               ' Add the parameters
               sqcCommand.Parameters.AddRange(aspParams)

               ' Create the query schema table adapter
               Using sdaReferral As New SqlDataAdapter(sqcCommand)

                  ' Create a temporary table schema table
                  dtqReferral = New clsDtqReferral

                  ' Fill the table
                  sdaReferral.Fill(dtqReferral)

               End Using 'sdaReferral

            End Using 'sqcCommand

            ' Close the data connection
            sqcConnection.Close()

         End Using 'sqcConnection

      Catch expThread As Threading.ThreadAbortException
         Throw
      Catch expError As Exception
         Throw New ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & expError.Message, expError)
      End Try

      ' Return the table
      Return dtqReferral

   End Function

   ''' <summary>
   ''' The WHERE list is built before the sort check, so a bad parameter name is reported ahead of a
   ''' bad sort clause. Either way, nothing is sent to the server.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                           ByVal ParamArray aspParams As SqlParameter()) As clsDtqReferral

      ' Declare variables
      Dim dtqReferral As clsDtqReferral

      Try

         Dim strSql As String
         Dim lstParams As New List(Of String)

         ' Form the SQL Select statement
         strSql = "SELECT " &
                  "[ReferralID], " &
                  "[ReferralDescription], " &
                  "[ReferralIsActive] " &
                  "FROM [qReferral]"

         ' Create a WHERE clause from the arguments
         For Each sprParam As SqlParameter In aspParams

            ' Make sure the parameter name has a leading "@"
            If Not sprParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
            Else
               lstParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
            End If

         Next

         ' Check for a WHERE clause
         If lstParams.Count > 0 Then

            ' Add the WHERE clause
            strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")

         End If

         ' Check the sort order
         ValidateReferralOrderBy(strOrderBy)

         ' ORDER BY
         strSql &= " ORDER BY " & strOrderBy

         ' Create the data connection object
         Using sqcConnection As New SqlClient.SqlConnection(g_strConnectionString)
            sqcConnection.Open()

            ' Create a query command
            Using sqcCommand As New SqlCommand(strSql, sqcConnection)
               sqcCommand.CommandTimeout = 30

               ' Add the parameters
               sqcCommand.Parameters.AddRange(aspParams)

               ' Create the query schema table adapter
               Using sdaReferral As New SqlDataAdapter(sqcCommand)

                  ' Create a temporary table schema table
                  dtqReferral = New clsDtqReferral

                  ' Fill the table
                  sdaReferral.Fill(dtqReferral)

               End Using 'sdaReferral

            End Using 'sqcCommand

            ' Close the data connection
            sqcConnection.Close()

         End Using 'sqcConnection

      Catch expThread As Threading.ThreadAbortException
         Throw
      Catch expError As Exception
         Throw New ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & expError.Message, expError)
      End Try

      ' Return the table
      Return dtqReferral

   End Function

   ''' <summary>
   ''' Uses LIKE for string values and "=" for all others, returning every matching row. Wildcards
   ''' come from the caller's values.
   ''' </summary>
   Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams As SqlParameter()) As clsDtqReferral

      ' Declare variables
      Dim dtqReferral As clsDtqReferral

      Try

         Dim strSql As String
         Dim lstParams As New List(Of String)

         ' Form the SQL Select statement
         strSql = "SELECT " &
                  "[ReferralID], " &
                  "[ReferralDescription], " &
                  "[ReferralIsActive] " &
                  "FROM [qReferral]"

         ' Create a WHERE clause from the arguments
         For Each sprParam As SqlParameter In aspParams

            ' Make sure the parameter name has a leading "@"
            If Not sprParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
            Else

               ' Use "LIKE" for string types.
               If TypeOf sprParam.Value Is String Then
                  lstParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] LIKE " & sprParam.ParameterName)
               Else
                  lstParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
               End If

            End If

         Next

         ' Check for a WHERE clause
         If lstParams.Count > 0 Then

            ' Add the WHERE clause
            strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")

         End If

         ' Create the data connection object
         Using sqcConnection As New SqlClient.SqlConnection(g_strConnectionString)
            sqcConnection.Open()

            ' Create a query command
            Using sqcCommand As New SqlCommand(strSql, sqcConnection)
               sqcCommand.CommandTimeout = 30

               ' Add the parameters
               sqcCommand.Parameters.AddRange(aspParams)

               ' Create the query schema table adapter
               Using sdaReferral As New SqlDataAdapter(sqcCommand)

                  ' Create a temporary table schema table
                  dtqReferral = New clsDtqReferral

                  ' Fill the table
                  sdaReferral.Fill(dtqReferral)

               End Using 'sdaReferral

            End Using 'sqcCommand

            ' Close the data connection
            sqcConnection.Close()

         End Using 'sqcConnection

      Catch expThread As Threading.ThreadAbortException
         Throw
      Catch expError As Exception
         Throw New ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & expError.Message, expError)
      End Try

      ' Return the table
      Return dtqReferral

   End Function

   ''' <summary>
   ''' Combines the LIKE filters with a checked ORDER BY. Parameter names are checked first, then
   ''' the sort text, both before a connection opens.
   ''' </summary>
   Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String,
                                               ByVal ParamArray aspParams As SqlParameter()) As clsDtqReferral

      ' Declare variables
      Dim dtqReferral As clsDtqReferral

      Try

         Dim strSql As String
         Dim lstParams As New List(Of String)

         ' Form the SQL Select statement
         strSql = "SELECT " &
                  "[ReferralID], " &
                  "[ReferralDescription], " &
                  "[ReferralIsActive] " &
                  "FROM [qReferral]"

         ' Create a WHERE clause from the arguments
         For Each sprParam As SqlParameter In aspParams

            ' Make sure the parameter name has a leading "@"
            If Not sprParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprParam.ParameterName)
            Else

               ' Use "LIKE" for string types.
               If TypeOf sprParam.Value Is String Then
                  lstParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] LIKE " & sprParam.ParameterName)
               Else
                  lstParams.Add("[" & sprParam.ParameterName.Trim("@"c) & "] = " & sprParam.ParameterName)
               End If

            End If

         Next

         ' Check for a WHERE clause
         If lstParams.Count > 0 Then

            ' Add the WHERE clause
            strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")

         End If

         ' Check the sort order
         ValidateReferralOrderBy(strOrderBy)

         ' ORDER BY
         strSql &= " ORDER BY " & strOrderBy

         ' Create the data connection object
         Using sqcConnection As New SqlClient.SqlConnection(g_strConnectionString)
            sqcConnection.Open()

            ' Create a query command
            Using sqcCommand As New SqlCommand(strSql, sqcConnection)
               sqcCommand.CommandTimeout = 30

               ' Add the parameters
               sqcCommand.Parameters.AddRange(aspParams)

               ' Create the query schema table adapter
               Using sdaReferral As New SqlDataAdapter(sqcCommand)

                  ' Create a temporary table schema table
                  dtqReferral = New clsDtqReferral

                  ' Fill the table
                  sdaReferral.Fill(dtqReferral)

               End Using 'sdaReferral

            End Using 'sqcCommand

            ' Close the data connection
            sqcConnection.Close()

         End Using 'sqcConnection

      Catch expThread As Threading.ThreadAbortException
         Throw
      Catch expError As Exception
         Throw New ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & expError.Message, expError)
      End Try

      ' Return the table
      Return dtqReferral

   End Function

   ''' <summary>
   ''' Returns a table holding the record for this ID, or an empty table when none matches.
   ''' </summary>
   Friend Shared Function GetDataTable(ByVal lngReferralID As Long) As clsDtqReferral

      ' Declare variables
      Dim dtqReferral As clsDtqReferral

      Try

         ' Form the SQL Select statement
         Dim strSql As String = "SELECT " &
                                "[ReferralID], " &
                                "[ReferralDescription], " &
                                "[ReferralIsActive] " &
                                "FROM [qReferral] " &
                                "WHERE " &
                                "[ReferralID] = @ReferralID"

         ' Create the data connection object
         Using sqcConnection As New SqlClient.SqlConnection(g_strConnectionString)
            sqcConnection.Open()

            ' Create a query command
            Using sqcCommand As New SqlCommand(strSql, sqcConnection)
               sqcCommand.CommandTimeout = 30

               ' Set the parameter
               sqcCommand.Parameters.AddWithValue("@ReferralID", lngReferralID)

               ' Create the query schema table adapter
               Using sdaReferral As New SqlDataAdapter(sqcCommand)

                  ' Create a temporary table schema table
                  dtqReferral = New clsDtqReferral

                  ' Fill the table
                  sdaReferral.Fill(dtqReferral)

               End Using 'sdaReferral

            End Using 'sqcCommand

            ' Close the data connection
            sqcConnection.Close()

         End Using 'sqcConnection

      Catch expThread As Threading.ThreadAbortException
         Throw
      Catch expError As Exception
         Throw New ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & expError.Message, expError)
      End Try

      ' Return the table
      Return dtqReferral

   End Function

   ''' <summary>
   ''' Filters by ID and sorts by the checked clause, which is validated before the connection
   ''' opens.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                           ByVal lngReferralID As Long) As clsDtqReferral

      ' Declare variables
      Dim dtqReferral As clsDtqReferral

      Try

         ' Check the sort order
         ValidateReferralOrderBy(strOrderBy)

         ' Form the SQL Select statement
         Dim strSql As String = "SELECT " &
                                "[ReferralID], " &
                                "[ReferralDescription], " &
                                "[ReferralIsActive] " &
                                "FROM [qReferral] " &
                                "WHERE " &
                                "[ReferralID] = @ReferralID " &
                                "ORDER BY " & strOrderBy

         ' Create the data connection object
         Using sqcConnection As New SqlClient.SqlConnection(g_strConnectionString)
            sqcConnection.Open()

            ' Create a query command
            Using sqcCommand As New SqlCommand(strSql, sqcConnection)
               sqcCommand.CommandTimeout = 30

               ' Set the parameter
               sqcCommand.Parameters.AddWithValue("@ReferralID", lngReferralID)

               ' Create the query schema table adapter
               Using sdaReferral As New SqlDataAdapter(sqcCommand)

                  ' Create a temporary table schema table
                  dtqReferral = New clsDtqReferral

                  ' Fill the table
                  sdaReferral.Fill(dtqReferral)

               End Using 'sdaReferral

            End Using 'sqcCommand

            ' Close the data connection
            sqcConnection.Close()

         End Using 'sqcConnection

      Catch expThread As Threading.ThreadAbortException
         Throw
      Catch expError As Exception
         Throw New ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & expError.Message, expError)
      End Try

      ' Return the table
      Return dtqReferral

   End Function

   ''' <summary>
   ''' Fill targets the table named "qReferral". If the data set holds no table of that name, the
   ''' adapter adds a new one instead of filling the typed table, so the name must match the data
   ''' set's table.
   ''' </summary>
   Friend Shared Function GetDataSet() As clsDsqReferral

      ' Declare variables
      Dim dsqReferral As clsDsqReferral

      Try

         ' Form the SQL Select statement
         Dim strSql As String = "SELECT " &
                                "[ReferralID], " &
                                "[ReferralDescription], " &
                                "[ReferralIsActive] " &
                                "FROM [qReferral]"

         ' Create the data connection object
         Using sqcConnection As New SqlClient.SqlConnection(g_strConnectionString)
            sqcConnection.Open()

            ' Create a query command
            Using sqcCommand As New SqlCommand(strSql, sqcConnection)
               sqcCommand.CommandTimeout = 30

               ' Create the query schema table adapter
               Using sdaReferral As New SqlDataAdapter(sqcCommand)

                  ' Create a temporary data set
                  dsqReferral = New clsDsqReferral

                  ' Fill the table
                  sdaReferral.Fill(dsqReferral, "qReferral")

               End Using 'sdaReferral

            End Using 'sqcCommand

            ' Close the data connection
            sqcConnection.Close()

         End Using 'sqcConnection

      Catch expThread As Threading.ThreadAbortException
         Throw
      Catch expError As Exception
         Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " & expError.Message, expError)
      End Try

      ' Return the data set
      Return dsqReferral

   End Function

   ''' <summary>
   ''' This is the sorted version of GetDataSet. The sort text is validated before any connection
   ''' opens, and a failure reaches the caller wrapped in an ApplicationException.
   ''' </summary>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsqReferral

      ' Declare variables
      Dim dsqReferral As clsDsqReferral

      Try

         ' Check the sort order
         ValidateReferralOrderBy(strOrderBy)

         ' Form the SQL Select statement
         Dim strSql As String = "SELECT " &
                                "[ReferralID], " &
                                "[ReferralDescription], " &
                                "[ReferralIsActive] " &
                                "FROM [qReferral] " &
                                "ORDER BY " & strOrderBy

         ' Create the data connection object
         Using sqcConnection As New SqlClient.SqlConnection(g_strConnectionString)
            sqcConnection.Open()

            ' Create a query command
            Using sqcCommand As New SqlCommand(strSql, sqcConnection)
               sqcCommand.CommandTimeout = 30

               ' Create the query schema table adapter
               Using sdaReferral As New SqlDataAdapter(sqcCommand)

                  ' Create a temporary data set
                  dsqReferral = New clsDsqReferral

                  ' Fill the table
                  sdaReferral.Fill(dsqReferral, "qReferral")

               End Using 'sdaReferral

            End Using 'sqcCommand

            ' Close the data connection
            sqcConnection.Close()

         End Using 'sqcConnection

      Catch expThread As Threading.ThreadAbortException
         Throw
      Catch expError As Exception
         Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " & expError.Message, expError)
      End Try

      ' Return the data set
      Return dsqReferral

   End Function

End Class
