' Reads and updates rows of the SQL Server table qLeadTime, which has the columns LeadTimeID,
' LeadTimeDescription and LeadTimeIsActive. The Update overloads run on a connection the caller
' has already opened, optionally inside the caller's transaction. The read methods each open their
' own connection from g_strConnectionString, fill a new clsDtqLeadTime, and return either that
' table or its first row. Caller-supplied SqlParameters become SET or WHERE terms: the parameter
' name with its '@' removed is used as the column name. Failures are rethrown as
' ApplicationException, with a method prefix in the message and the original kept as
' InnerException; ThreadAbortException is the one exception passed through unwrapped.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports System.Windows.Forms

Partial Friend NotInheritable Class clsDbqLeadTime

#Region "Update Methods"

#Region "Update existing record(s)"

  ''' <summary>
  ''' Update a database record in table: qLeadTime
  ''' </summary>
  ''' <param name="scConnection">SQL connection (assumed open)</param>
  ''' <param name="aspParams">List of one or more sql parameters (if none, don't call this method)</param>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngLeadTimeID As Long, _
                           ByVal ParamArray aspParams() As SqlParameter)

    Dim strSql As String
    ' Holds one "[Column] = @Column" fragment per caller parameter; these fragments form the SET
    ' list.
    Dim aListParams As New List(Of String)

    Try
      ' The parameter name doubles as the column name, so "@LeadTimeDescription" yields
      ' "[LeadTimeDescription] = @LeadTimeDescription". A name without '@' is rejected here,
      ' inside the Try, so the caller receives it wrapped a second time by the general handler
      ' below.
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        aListParams.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
      Next
      ' With @LeadTimeDescription and @LeadTimeIsActive this builds "UPDATE [qLeadTime] SET
      ' [LeadTimeDescription] = @LeadTimeDescription, [LeadTimeIsActive] = @LeadTimeIsActive WHERE
      ' [LeadTimeID] = @LeadTimeID". With no parameters the SET list is empty and the server
      ' rejects the statement.
      strSql = "UPDATE [qLeadTime] SET " & String.Join(", ", aListParams.ToArray()) & _
               " WHERE [LeadTimeID] = @LeadTimeID"
      ' No transaction is attached, so this overload cannot run while the connection has a pending
      ' local transaction; ADO.NET refuses such a command. Use the overload that takes a
      ' SqlTransaction instead.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        ' The key is typed BigInt to match the Long argument and is added before the caller's
        ' parameters.
        scCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = lngLeadTimeID
        ' AddRange throws if any of these SqlParameter objects already belongs to another
        ' command's parameter collection.
        scCommand.Parameters.AddRange(aspParams)
        ' The affected-row count is discarded, so an ID that matches no row completes silently
        ' without an error.
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Caught ahead of the general handler so that a thread abort is not wrapped into an
      ' ApplicationException.
      Throw
    Catch ex As Exception
      ' The message gets a method prefix and the original exception is kept as InnerException, so
      ' SQL error details remain reachable.
      Throw New ApplicationException("clsDbqLeadTime.Update: " & _
                                     "Error updating record in table ""qLeadTime"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Update values in the given data row, in table [qLeadTime]
  ''' </summary>
  ''' <param name="scConnection">SQL connection (assumed open)</param>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                           ByVal lngLeadTimeID As Long, _
                           ByVal strLeadTimeDescription As String, _
                           ByVal blnLeadTimeIsActive As Boolean)

    Dim strSql As String

    Try
      ' The SQL text is fixed and both columns are always written, so a caller cannot change just
      ' one of them through this overload.
      strSql = "UPDATE [qLeadTime] SET [LeadTimeDescription] = @LeadTimeDescription, [LeadTimeIsActive] = @LeadTimeIsActive" &
               " WHERE [LeadTimeID] = @LeadTimeID"
      ' stTransaction may be Nothing when the connection has no open transaction; otherwise it
      ' must be the transaction that is active on scConnection.
      Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = lngLeadTimeID
        ' No size is given, so the parameter size is taken from the value's length. If the string
        ' is Nothing, the parameter carries no value and the server rejects the command for a
        ' missing @LeadTimeDescription.
        cmdCommand.Parameters.Add("@LeadTimeDescription", SqlDbType.VarChar).Value = strLeadTimeDescription
        cmdCommand.Parameters.Add("@LeadTimeIsActive", SqlDbType.Bit).Value = blnLeadTimeIsActive
        ' As in the other overloads, zero matched rows raises no error.
        cmdCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqLeadTime.Update: Error updating record in table ""qLeadTime"": " & _
                                     ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Update a specific record in table qLeadTime
  ''' </summary>
  ''' <param name="scConnection">SQL connection (assumed open)</param>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                           ByVal drRow As clsDrqLeadTime)

    Dim strSql As String

    Try
      ' Uses the same fixed statement as the overload above, but takes its values from a typed row
      ' instead of separate arguments.
      strSql = "UPDATE [qLeadTime] SET [LeadTimeDescription] = @LeadTimeDescription, [LeadTimeIsActive] = @LeadTimeIsActive" &
               " WHERE [LeadTimeID] = @LeadTimeID"
      Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 30
        ' Values are read from the row through the field-name constants and assigned as Object, so
        ' a DBNull in the row is sent as SQL NULL. The row's RowState is not changed by this
        ' method.
        cmdCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = drRow(FieldNameLeadTimeID)
        cmdCommand.Parameters.Add("@LeadTimeDescription", SqlDbType.VarChar).Value = drRow(FieldNameLeadTimeDescription)
        cmdCommand.Parameters.Add("@LeadTimeIsActive", SqlDbType.Bit).Value = drRow(FieldNameLeadTimeIsActive)
        ' Only the database is written; the row object keeps whatever change state it had before
        ' the call.
        cmdCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqLeadTime.Update: Error updating record in table ""qLeadTime"": " & _
                                     ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Update a specific record in the qLeadTime table
  ''' </summary>
  ''' <param name="scConnection">SQL connection (assumed open)</param>
  ''' <param name="aspParams">List of one or more sql parameters (if none, don't call this method)</param>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                           ByVal lngLeadTimeID As Long, _
                           ByVal ParamArray aspParams() As SqlParameter)

    Dim strSql As String
    Dim aListParams As New List(Of String)

    Try
      ' Same SET-list construction as the non-transactional overload with a ParamArray; the only
      ' difference is that the command below is enlisted in stTransaction.
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        aListParams.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
      Next
      ' An empty aspParams again yields an empty SET list, which the server rejects.
      strSql = "UPDATE [qLeadTime] SET " & String.Join(", ", aListParams.ToArray()) & _
               " WHERE [LeadTimeID] = @LeadTimeID"
      ' Passing the transaction lets this update commit or roll back together with the caller's
      ' other work on scConnection.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@LeadTimeID", SqlDbType.BigInt).Value = lngLeadTimeID
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqLeadTime.Update: " & _
                                     "Error updating record in table ""qLeadTime"": " & ex.Message, ex)
    End Try

  End Sub

#End Region

#End Region

#Region "Get Tables or Rows from Tables"

#Region "GetDataRow... Get List Of Data From e_qLeadTimeds"

  ''' <summary>
  ''' Get a single row of data from e_qLeadTimeds
  ''' </summary>
  Friend Shared Function GetDataRow() As clsDbqLeadTime.clsDrqLeadTime

    Dim strSql As String
    Dim drReturnRow As clsDbqLeadTime.clsDrqLeadTime = Nothing

    Try
      ' There is no WHERE and no ORDER BY, so the row returned is whichever row the server happens
      ' to deliver first.
      strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

      ' Opens a separate connection, so this read runs outside any transaction the caller may hold
      ' on another connection.
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          Using daAdapter As New SqlDataAdapter(scCommand)
            Using dtTable As New clsDbqLeadTime.clsDtqLeadTime()
              ' Fill issues the SELECT and adds one row per result record to the typed table.
              daAdapter.Fill(dtTable)
              If dtTable.Rows.Count > 0 Then
                ' The DirectCast relies on clsDtqLeadTime creating rows of type clsDrqLeadTime; if
                ' it does not, the cast fails and is reported through the wrapped exception.
                drReturnRow = DirectCast(dtTable.Rows(0), clsDbqLeadTime.clsDrqLeadTime)
              End If
            End Using
          End Using
        End Using
        ' The Using block still closes the connection when an exception skips this line.
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqLeadTime.GetDataRow: " & _
                                     "Error retrieving data from table ""qLeadTime"": " & _
                                     ex.Message, ex)
    End Try

    ' Returns Nothing when the table is empty; callers must check for it before use.
    Return drReturnRow

  End Function

  ''' <summary>
  ''' Returns the first row matching every supplied parameter by equality, with the terms joined by
  ''' AND. With no parameters it behaves like the overload with no arguments.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As _
          clsDbqLeadTime.clsDrqLeadTime

    Dim drReturnRow As clsDbqLeadTime.clsDrqLeadTime = Nothing

    Try
      Dim strSql As String
      Dim aListSqlWhere As New List(Of String)

      strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' For example, @LeadTimeIsActive set to True yields the term "[LeadTimeIsActive] =
        ' @LeadTimeIsActive".
        aListSqlWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
      Next
      If aListSqlWhere.Count > 0 Then
        ' Two parameters produce "WHERE [a] = @a AND [b] = @b"; the WHERE clause is omitted
        ' entirely when the list is empty.
        strSql &= " WHERE " & Join(aListSqlWhere.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' The caller's parameter objects are bound directly, so the names used in the SQL text
          ' match them exactly.
          scCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(scCommand)
            Using dtTable As New clsDbqLeadTime.clsDtqLeadTime()
              daAdapter.Fill(dtTable)
              If dtTable.Rows.Count > 0 Then
                drReturnRow = DirectCast(dtTable.Rows(0), clsDbqLeadTime.clsDrqLeadTime)
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqLeadTime.GetDataRow: " & _
                                     "Error retrieving data from table ""qLeadTime"": " & _
                                     ex.Message, ex)
    End Try

    Return drReturnRow

  End Function

  ''' <summary>
  ''' Like the equality version, except that string-valued parameters are compared with LIKE, so the
  ''' caller supplies any wildcards inside the value itself.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As _
          clsDbqLeadTime.clsDrqLeadTime

    Dim drReturnRow As clsDbqLeadTime.clsDrqLeadTime = Nothing

    Try
      Dim strSql As String
      Dim aListSqlWhere As New List(Of String)

      strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' For example, @LeadTimeDescription = "2%" yields "[LeadTimeDescription] LIKE
        ' @LeadTimeDescription", which matches descriptions starting with "2". A value without %
        ' or _ acts much like equality.
        If TypeOf spParameter.Value Is String Then
          aListSqlWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
        Else
          ' Non-string values, including DBNull, fall through to "="; under SQL Server's default
          ' ANSI_NULLS setting, "= NULL" matches no row.
          aListSqlWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
        End If
      Next
      If aListSqlWhere.Count > 0 Then
        strSql &= " WHERE " & Join(aListSqlWhere.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(scCommand)
            Using dtTable As New clsDbqLeadTime.clsDtqLeadTime()
              daAdapter.Fill(dtTable)
              If dtTable.Rows.Count > 0 Then
                drReturnRow = DirectCast(dtTable.Rows(0), clsDbqLeadTime.clsDrqLeadTime)
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqLeadTime.GetDataRow: " & _
                                     "Error retrieving data from table ""qLeadTime"": " & _
                                     ex.Message, ex)
    End Try

    Return drReturnRow

  End Function

  ''' <summary>
  ''' Get a specific row of data from e_qLeadTimeds
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal lngLeadTimeID As Long) As clsDbqLeadTime.clsDrqLeadTime

    Dim strSql As String
    Dim drReturnRow As clsDbqLeadTime.clsDrqLeadTime = Nothing

    Try
      ' Filters on the key and returns the first matching row, or Nothing when no row has this ID.
      strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]" & _
               " WHERE [LeadTimeID] = @LeadTimeID"

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' AddWithValue infers BigInt from the Long argument.
          scCommand.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)
          Using daAdapter As New SqlDataAdapter(scCommand)
            Using dtTable As New clsDbqLeadTime.clsDtqLeadTime()
              daAdapter.Fill(dtTable)
              If dtTable.Rows.Count > 0 Then
                drReturnRow = DirectCast(dtTable.Rows(0), clsDbqLeadTime.clsDrqLeadTime)
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqLeadTime.GetDataRow: " & _
                                     "Error retrieving data from table ""qLeadTime"": " & _
                                     ex.Message, ex)
    End Try

    Return drReturnRow

  End Function

#End Region

#Region "GetDataTable... Get List of Data From qLeadTime"

  ''' <summary>
  ''' Get Data Table for all data from [qLeadTime]
  ''' </summary>
  Friend Shared Function GetDataTable() As clsDbqLeadTime.clsDtqLeadTime

    ' Assigned inside the Using blocks; the exception handler always rethrows, so the Return below
    ' is only reached once a table has been filled.
    Dim dtTable As clsDbqLeadTime.clsDtqLeadTime

    Try
      Dim strSql As String

      strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          Using daAdapter As New SqlDataAdapter(scCommand)
            ' The table is created outside any Using because ownership passes to the caller, who
            ' is responsible for disposing it.
            dtTable = New clsDbqLeadTime.clsDtqLeadTime()
            ' When no rows exist the result is an empty table, not Nothing.
            daAdapter.Fill(dtTable)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqLeadTime.GetDataTable: " & _
                                     "Error retrieving data from table ""qLeadTime"": " & _
                                     ex.Message, ex)
    End Try

    Return dtTable

  End Function

  ''' <summary>
  ''' Get Data Table for all data from [qLeadTime]
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbqLeadTime.clsDtqLeadTime

    Dim dtTable As clsDbqLeadTime.clsDtqLeadTime

    Try
      Dim strSql As String

      ' ORDER BY cannot be sent as a SQL parameter, so the text is checked by IsSafeOrderBy before
      ' it is concatenated into the statement. A rejected value is thrown inside the Try and
      ' therefore arrives wrapped.
      If Not IsSafeOrderBy(strOrderBy) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
      ' For example, strOrderBy "[LeadTimeDescription] DESC" ends the statement with "ORDER BY
      ' [LeadTimeDescription] DESC".
      strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime] ORDER BY " & strOrderBy

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          Using daAdapter As New SqlDataAdapter(scCommand)
            dtTable = New clsDbqLeadTime.clsDtqLeadTime()
            daAdapter.Fill(dtTable)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqLeadTime.GetDataTable: " & _
                                     "Error retrieving data from table ""qLeadTime"": " & _
                                     ex.Message, ex)
    End Try

    Return dtTable

  End Function

  ''' <summary>
  ''' Get Data Table for data from [qLeadTime]
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDbqLeadTime.clsDtqLeadTime

    ' Returns every row matching all supplied parameters by equality; with no parameters it
    ' returns the whole table.
    Dim dtTable As clsDbqLeadTime.clsDtqLeadTime

    Try
      Dim strSql As String
      Dim aListSqlWhere As New List(Of String)

      strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' Each parameter becomes one "[Column] = @Column" term, and the terms are joined with AND
        ' below.
        aListSqlWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
      Next
      If aListSqlWhere.Count > 0 Then
        strSql &= " WHERE " & Join(aListSqlWhere.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(scCommand)
            dtTable = New clsDbqLeadTime.clsDtqLeadTime()
            daAdapter.Fill(dtTable)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqLeadTime.GetDataTable: " & _
                                     "Error retrieving data from table ""qLeadTime"": " & _
                                     ex.Message, ex)
    End Try

    Return dtTable

  End Function

  ''' <summary>
  ''' Get Data Table for data from [qLeadTime]
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                    ByVal ParamArray aspParams() As SqlParameter) As clsDbqLeadTime.clsDtqLeadTime

    ' Combines the equality filter of the overload above with a checked ORDER BY clause.
    Dim dtTable As clsDbqLeadTime.clsDtqLeadTime

    Try
      Dim strSql As String
      Dim aListSqlWhere As New List(Of String)

      strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        aListSqlWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
      Next
      If aListSqlWhere.Count > 0 Then
        strSql &= " WHERE " & Join(aListSqlWhere.ToArray, " AND ")
      End If
      ' The sort text is checked after the WHERE clause is built but before a connection is
      ' opened, so a rejected sort costs no round trip to the server.
      If Not IsSafeOrderBy(strOrderBy) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
      ' ORDER BY must follow WHERE in SQL, which is why it is appended last.
      strSql &= " ORDER BY " & strOrderBy

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(scCommand)
            dtTable = New clsDbqLeadTime.clsDtqLeadTime()
            daAdapter.Fill(dtTable)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqLeadTime.GetDataTable: " & _
                                     "Error retrieving data from table ""qLeadTime"": " & _
                                     ex.Message, ex)
    End Try

    Return dtTable

  End Function

  ''' <summary>
  ''' Get Data Table for data from [qLeadTime]
  ''' </summary>
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbqLeadTime.clsDtqLeadTime

    ' Returns all rows matching the filters, using LIKE for string-valued parameters and "=" for
    ' all others.
    Dim dtTable As clsDbqLeadTime.clsDtqLeadTime

    Try
      Dim strSql As String
      Dim aListSqlWhere As New List(Of String)

      strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' The choice between LIKE and "=" depends on the runtime type of Value, not on SqlDbType,
        ' so a string sent as a VarChar parameter uses LIKE.
        If TypeOf spParameter.Value Is String Then
          aListSqlWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
        Else
          aListSqlWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
        End If
      Next
      If aListSqlWhere.Count > 0 Then
        strSql &= " WHERE " & Join(aListSqlWhere.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(scCommand)
            dtTable = New clsDbqLeadTime.clsDtqLeadTime()
            daAdapter.Fill(dtTable)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqLeadTime.GetDataTable: " & _
                                     "Error retrieving data from table ""qLeadTime"": " & _
                                     ex.Message, ex)
    End Try

    Return dtTable

  End Function

  ''' <summary>
  ''' Get Data Table for data from [qLeadTime]
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String,
                                                        ByVal ParamArray aspParams() As SqlParameter) As clsDbqLeadTime.clsDtqLeadTime

    ' Combines the LIKE filtering of GetDataTableLike with a checked ORDER BY, appended after the
    ' WHERE clause.
    Dim dtTable As clsDbqLeadTime.clsDtqLeadTime

    Try
      Dim strSql As String
      Dim aListSqlWhere As New List(Of String)

      strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]"
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' Same type test as GetDataTableLike: only String values use LIKE.
        If TypeOf spParameter.Value Is String Then
          aListSqlWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
        Else
          aListSqlWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
        End If
      Next
      If aListSqlWhere.Count > 0 Then
        strSql &= " WHERE " & Join(aListSqlWhere.ToArray, " AND ")
      End If
      ' The same sort check as the other sort overloads, applied before any connection is opened.
      If Not IsSafeOrderBy(strOrderBy) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
      strSql &= " ORDER BY " & strOrderBy

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(scCommand)
            dtTable = New clsDbqLeadTime.clsDtqLeadTime()
            daAdapter.Fill(dtTable)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqLeadTime.GetDataTable: " & _
                                     "Error retrieving data from table ""qLeadTime"": " & _
                                     ex.Message, ex)
    End Try

    Return dtTable

  End Function

  ''' <summary>
  ''' Get Data Table for a specific e_qLeadTimed
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal lngLeadTimeID As Long) As clsDbqLeadTime.clsDtqLeadTime

    Dim dtTable As clsDbqLeadTime.clsDtqLeadTime

    Try
      Dim strSql As String

      ' The result holds only the rows whose key equals lngLeadTimeID, and is empty when no such
      ' row exists.
      strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]" & _
               " WHERE [LeadTimeID] = @LeadTimeID"

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' As in GetDataRow(Long), the parameter type is inferred as BigInt from the Long.
          scCommand.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)
          Using daAdapter As New SqlDataAdapter(scCommand)
            dtTable = New clsDbqLeadTime.clsDtqLeadTime()
            daAdapter.Fill(dtTable)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqLeadTime.GetDataTable: " & _
                                     "Error retrieving data from table ""qLeadTime"": " & _
                                     ex.Message, ex)
    End Try

    Return dtTable

  End Function

  ''' <summary>
  ''' Get Data Table for a specific e_qLeadTimed
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                    ByVal lngLeadTimeID As Long) As clsDbqLeadTime.clsDtqLeadTime

    Dim dtTable As clsDbqLeadTime.clsDtqLeadTime

    Try
      Dim strSql As String

      ' Checked before the SQL is built; the ORDER BY applies only to rows that already match the
      ' single key.
      If Not IsSafeOrderBy(strOrderBy) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
      ' For example, ID 5 with "LeadTimeID ASC" appends "WHERE [LeadTimeID] = @LeadTimeID ORDER BY
      ' LeadTimeID ASC".
      strSql = "SELECT [LeadTimeID], [LeadTimeDescription], [LeadTimeIsActive] FROM [qLeadTime]" & _
               " WHERE [LeadTimeID] = @LeadTimeID" & _
               " ORDER BY " & strOrderBy

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@LeadTimeID", lngLeadTimeID)
          Using daAdapter As New SqlDataAdapter(scCommand)
            dtTable = New clsDbqLeadTime.clsDtqLeadTime()
            daAdapter.Fill(dtTable)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqLeadTime.GetDataTable: " & _
                                     "Error retrieving data from table ""qLeadTime"": " & _
                                     ex.Message, ex)
    End Try

    Return dtTable

  End Function

  ''' <summary>
  ''' Accept only a list of column names, each with an optional ASC or DESC
  ''' </summary>
  Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
    ' Accepts one or more comma-separated word-character names, each optionally in brackets and
    ' optionally followed by ASC or DESC, matched case-insensitively. "[LeadTimeDescription] desc,
    ' LeadTimeID" passes, while "Lead Time", an empty string and Nothing return False. Names are
    ' not checked against the table, so an unknown column passes here and is rejected later by the
    ' server.
    Return strOrderBy IsNot Nothing AndAlso _
           Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase)
  End Function

#End Region

#End Region

End Class
