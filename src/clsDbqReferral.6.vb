Partial Friend NotInheritable Class clsDbqReferral

#Region " GetDataSet "

  ''' <summary>
  ''' Returns the rows that match every parameter, with string values compared by LIKE and other
  ''' values by '=', sorted by strOrderBy. It runs on the caller's connection and optional
  ''' transaction.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqReferral
    Try
      Dim strSql As String

      ' Create the SQL.
      Dim aList As New List(Of String)
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
                   "FROM [qReferral]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Add a 'like' condition for string parameter or an '=' condition for other parameters.
        If TypeOf spParam.Value Is String Then
          ' The column name is the parameter name without its '@', so it must be exactly a
          ' qReferral column. Example: "@ReferralDescription" with value "Web%" gives
          ' "[ReferralDescription] LIKE @ReferralDescription". Wildcards come only from the value,
          ' so a string without % or _ acts as an exact match.
          aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          ' Non-string values such as numbers, Booleans or DBNull take an equality test.
          aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      ' Conditions are joined with AND, so a row must match every parameter. With no parameters
      ' there is no WHERE, and every row is returned.
      If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")
      ' GetOrderBy throws on any term that is not a qReferral column with an optional ASC or DESC.
      ' The handler below wraps that error.
      strSql &= " ORDER BY " & GetOrderBy(strOrderBy)

      ' Create the data set and command object.
      Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        ' A SqlParameter can belong to only one parameter collection. These objects stay attached
        ' to this command, so each call needs its own parameter instances.
        cmdToExecute.Parameters.AddRange(aspParams)

        ' Fill the data set.
        Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
          ' A new data set is created on every call, so the result holds only this query's rows.
          GetDataSetLikeSort = New clsDsqReferral
          ' Fill opens a closed connection and closes it again, and it leaves an open one open. If
          ' the connection has a pending local transaction, stTransaction must be that
          ' transaction, or the query fails.
          daToFill.Fill(GetDataSetLikeSort, "qReferral")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' The abort is rethrown unwrapped so the general handler below does not turn it into an
      ' ApplicationException.
      Throw
    Catch ex As Exception
      ' Any other error, including a timeout after 30 seconds or an invalid column or sort name,
      ' is wrapped with the table name. The original error stays as the inner exception.
      Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns the rows whose ReferralID equals lngReferralID in a new data set. The result has zero
  ''' rows when no row matches.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngReferralID As Int64) As clsDsqReferral
    Try
      Dim strSql As String

      ' Create the SQL.
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
                   "FROM [qReferral] " & _
                   "WHERE [ReferralID] = @ReferralID"

      ' Create the data set and command object.
      Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        ' AddWithValue infers the type from the Int64 value, so the parameter is sent as bigint.
        cmdToExecute.Parameters.AddWithValue("@ReferralID", lngReferralID)

        ' Fill the data set.
        Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
          GetDataSet = New clsDsqReferral
          daToFill.Fill(GetDataSet, "qReferral")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Function

#End Region

#Region " GetRecord "

  ''' <summary>
  ''' This uses the same query, connection rules and result as GetDataSet by identifier. Only the
  ''' error text differs.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngReferralID As Int64) As clsDsqReferral
    Try
      Dim strSql As String

      ' Create the SQL.
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
                   "FROM [qReferral] " & _
                   "WHERE [ReferralID] = @ReferralID"

      ' Create the dataset and command object.
      Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddWithValue("@ReferralID", lngReferralID)

        ' Fill the dataset.
        Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
          GetRecord = New clsDsqReferral
          daToFill.Fill(GetRecord, "qReferral")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.GetRecord: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Every parameter becomes an equality test, strings included, so % and _ in a string value are
  ''' matched literally rather than as wildcards. Rows come back in no set order.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqReferral
    Try
      Dim strSql As String

      ' Create the SQL.
      Dim aList As New List(Of String)
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
                   "FROM [qReferral]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Add an '=' (equals) condition for the parameter.
        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

      ' Create the data set and command object.
      Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        ' The one-collection rule applies here as well: these parameter objects stay attached to
        ' this command.
        cmdToExecute.Parameters.AddRange(aspParams)

        ' Fill the data set.
        Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
          GetRecord = New clsDsqReferral
          daToFill.Fill(GetRecord, "qReferral")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.GetRecord: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' This builds the same conditions as GetDataSetLikeSort but has no ORDER BY, so row order is
  ''' whatever the server returns.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqReferral
    Try
      Dim strSql As String

      ' Create the SQL.
      Dim aList As New List(Of String)
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
                   "FROM [qReferral]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Add a 'like' condition for string parameter or an '=' condition for other parameters.
        If TypeOf spParam.Value Is String Then
          aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

      ' Create the data set and command object.
      Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)

        ' Fill the data set.
        Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
          GetRecordLike = New clsDsqReferral
          daToFill.Fill(GetRecordLike, "qReferral")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.GetRecord: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Function

#End Region

#Region " Fill "

  ''' <summary>
  ''' Retrieves all records from the qReferral table
  ''' and places them in the passed data set.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
    Try
      Dim strSql As String

      ' Create the SQL.
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
                   "FROM [qReferral]"

      ' Create the connection and command objects.
      Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
        ' A new connection is opened from g_strConnectionString for this call only. The Using
        ' block disposes it even when the query throws.
        scConnection.Open()
        Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30

          ' Fill the data set.
          Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
            ' Rows go into the passed data set's qReferral table, which is created when missing.
            ' Existing rows are kept, so a second call adds the rows again unless the table has a
            ' primary key to merge them on.
            daToFill.Fill(dsDataSet, "qReferral")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves all records from the qReferral table
  ''' and places them in the passed data set.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
    Try
      Dim strSql As String

      ' Create the SQL.
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
                   "FROM [qReferral] " & _
                   "ORDER BY " & GetOrderBy(strOrderBy)

      ' Create the connection and command objects.
      Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
        ' Runs the same as Fill, with the sort text checked by GetOrderBy before the connection
        ' opens, so an invalid sort never reaches the server.
        scConnection.Open()
        Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30

          ' Fill the data set.
          Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
            daToFill.Fill(dsDataSet, "qReferral")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves populated records from the qReferral table
  ''' and places them in the passed data set.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String

      ' Build the SQL.
      Dim aList As New List(Of String)
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
               "FROM [qReferral]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        ' The '@' prefix is required because the name is used both as the SQL parameter and,
        ' without '@', as the column name.
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' This gives an exact match only: string values are compared with '=' here, unlike in
        ' FillLike.
        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

      ' Create the connection and command objects.
      Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30
          ' These parameter objects stay attached to this command, so reusing them in another call
          ' fails.
          cmdToExecute.Parameters.AddRange(aspParams)

          ' Fill the data set.
          Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
            daToFill.Fill(dsDataSet, "qReferral")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves populated records from the qReferral table
  ''' and places them in the passed data set.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String

      ' Build the SQL.
      Dim aList As New List(Of String)
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
               "FROM [qReferral]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")
      strSql &= " ORDER BY " & GetOrderBy(strOrderBy)

      ' Create the connection and command objects.
      Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddRange(aspParams)

          ' Fill the data set.
          Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
            daToFill.Fill(dsDataSet, "qReferral")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves populated records from the qReferral table
  ''' and places them in the passed data set.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String

      ' Build the SQL.
      Dim aList As New List(Of String)
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
               "FROM [qReferral]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Add a 'like' condition for string parameter or an '=' condition for other parameters.
        If TypeOf spParam.Value Is String Then
          ' A string value is a LIKE pattern, so the caller adds % or _ wherever partial matching
          ' is wanted.
          aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

      ' Create the connection and command objects.
      Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddRange(aspParams)

          ' Fill the data set.
          Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
            daToFill.Fill(dsDataSet, "qReferral")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves populated records from the qReferral table
  ''' and places them in the passed data set.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String

      ' Build the SQL.
      Dim aList As New List(Of String)
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
               "FROM [qReferral]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Add a 'like' condition for string parameter or an '=' condition for other parameters.
        If TypeOf spParam.Value Is String Then
          ' LIKE for strings and '=' for other values, as in FillLike, with the sort checked by
          ' GetOrderBy.
          aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")
      strSql &= " ORDER BY " & GetOrderBy(strOrderBy)

      ' Create the connection and command objects.
      Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddRange(aspParams)

          ' Fill the data set.
          Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
            daToFill.Fill(dsDataSet, "qReferral")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves a single record from the qReferral table
  ''' and places it in the passed data set.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngReferralID As Int64)
    Try
      Dim strSql As String

      ' Create the SQL.
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
               "FROM [qReferral] " & _
               "WHERE [ReferralID] = @ReferralID"

      ' Create the connection and command objects.
      Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddWithValue("@ReferralID", lngReferralID)

          ' Fill the data set.
          Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
            ' When no row has this identifier, nothing is added and the table is left as it was.
            daToFill.Fill(dsDataSet, "qReferral")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves a single record from the qReferral table
  ''' and places it in the passed data set.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngReferralID As Int64)
    Try
      Dim strSql As String

      ' Create the SQL.
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
               "FROM [qReferral] " & _
               "WHERE [ReferralID] = @ReferralID " & _
               "ORDER BY " & GetOrderBy(strOrderBy)

      ' Create the connection and command objects.
      Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30
          ' The ORDER BY has little effect here, since the filter is on a single identifier, but
          ' strOrderBy must still pass GetOrderBy.
          cmdToExecute.Parameters.AddWithValue("@ReferralID", lngReferralID)

          ' Fill the data set.
          Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
            daToFill.Fill(dsDataSet, "qReferral")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves all records from the qReferral table
  ''' and places them in the passed data set.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
    Try
      Dim strSql As String

      ' Create the SQL.
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
                   "FROM [qReferral]"

      ' Create the command object.
      Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)
        cmdToExecute.CommandTimeout = 30

        ' Fill the data set.
        Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
          ' The connection is the caller's: Fill opens it if closed and closes it again, and
          ' leaves an open one open. There is no transaction argument, so this fails on a
          ' connection with a pending local transaction.
          daToFill.Fill(dsDataSet, "qReferral")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves all records from the qReferral table
  ''' and places them in the passed data set.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
    Try
      Dim strSql As String

      ' Create the SQL.
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
                   "FROM [qReferral] " & _
                   "ORDER BY " & GetOrderBy(strOrderBy)

      ' Create the command object.
      Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)
        cmdToExecute.CommandTimeout = 30

        ' Fill the data set.
        Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
          ' Same connection rules as the Fill above, with the sort checked by GetOrderBy.
          daToFill.Fill(dsDataSet, "qReferral")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves populated records from the qReferral table
  ''' and places them in the passed data set.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String

      ' Build the SQL.
      Dim aList As New List(Of String)
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
               "FROM [qReferral]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

      ' Create the command object.
      Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)
        cmdToExecute.CommandTimeout = 30
        ' Each call needs parameter objects that are not in any other command's collection.
        cmdToExecute.Parameters.AddRange(aspParams)

        ' Fill the data set.
        Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
          daToFill.Fill(dsDataSet, "qReferral")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves populated records from the qReferral table
  ''' and places them in the passed data set.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String

      ' Build the SQL.
      Dim aList As New List(Of String)
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
               "FROM [qReferral]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")
      strSql &= " ORDER BY " & GetOrderBy(strOrderBy)

      ' Create the command object.
      Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)

        ' Fill the data set.
        Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
          daToFill.Fill(dsDataSet, "qReferral")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves populated records from the qReferral table
  ''' and places them in the passed data set.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String

      ' Build the SQL.
      Dim aList As New List(Of String)
      strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] " & _
                   "FROM [qReferral]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Add a 'like' condition for string parameter or an '=' condition for other parameters.
        If TypeOf spParam.Value Is String Then
          aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

      ' Create the command object.
      Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)
        cmdToExecute.CommandTimeout = 30
        ' Same LIKE rules as FillLike, on the caller's connection and without a transaction.
        cmdToExecute.Parameters.AddRange(aspParams)

        ' Fill the data set.
        Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
          daToFill.Fill(dsDataSet, "qReferral")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table ""qReferral"": " & ex.Message, ex)
    End Try
  End Sub


#End Region

  ''' <summary>
  ''' Returns the ORDER BY list rebuilt from the qReferral columns it names.
  ''' </summary>
  Private Shared Function GetOrderBy(ByVal strOrderBy As String) As String
    Dim astrColumns() As String = {"ReferralID", "ReferralDescription", "ReferralIsActive"}
    Dim aList As New List(Of String)
    ' Each comma-separated term becomes one sort item. A Nothing order string fails here with a
    ' NullReferenceException. An empty string, or an empty term such as in
    ' "ReferralID,,ReferralDescription" or after a trailing comma, gives no words and is rejected
    ' on the next check.
    For Each strTerm As String In strOrderBy.Split(","c)
      ' Tabs and line breaks count as separators, so "ReferralID" followed by a line break and
      ' "DESC" reads the same as "ReferralID DESC".
      Dim astrWords() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
      ' A term is a column name with at most one direction word. Three words or none throw.
      If astrWords.Length < 1 OrElse astrWords.Length > 2 Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      Dim astrParts() As String = astrWords(0).Split("."c)
      ' An optional table prefix must be qReferral, with or without brackets.
      ' "[qReferral].ReferralID" passes, while "x.ReferralID" and three-part names like
      ' "a.qReferral.ReferralID" throw.
      If astrParts.Length > 2 OrElse (astrParts.Length = 2 AndAlso Not String.Equals(astrParts(0).Trim("["c, "]"c), "qReferral", StringComparison.OrdinalIgnoreCase)) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      Dim strColumn As String = astrParts(astrParts.Length - 1).Trim("["c, "]"c)
      ' Matching ignores case, so "referraldescription" finds ReferralDescription.
      Dim intIndex As Integer = Array.FindIndex(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
      If intIndex < 0 Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      ' The item is rebuilt from the fixed column list rather than from the caller's text, so the
      ' SQL only ever carries these three names in their listed casing.
      Dim strItem As String = "[" & astrColumns(intIndex) & "]"
      If astrWords.Length = 2 Then
        Dim strDirection As String = astrWords(1).ToUpperInvariant()
        ' Only ASC or DESC, in any case, is accepted, and it is emitted in upper case.
        If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        strItem &= " " & strDirection
      End If
      aList.Add(strItem)
    Next
    ' Example: "qReferral.[referralid] desc, ReferralDescription" returns "[ReferralID] DESC,
    ' [ReferralDescription]".
    Return Join(aList.ToArray, ", ")
  End Function

End Class
