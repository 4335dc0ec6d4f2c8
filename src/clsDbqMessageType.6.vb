Option Strict On
Option Explicit On

Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbqMessageType
#Region " Fill Methods "

#Region " FillSort "

#Region " FillSort Sub with global connection "

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the global _
  '''  connection string, with optional SQL WHERE and ORDER BY clauses.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="strOrderBy">The ORDER BY clause (without the words 'ORDER BY').</param>
  ''' <param name="aspParams">Optional array of parameters for the WHERE clause. If you need _
  '''  to specify the order of the results but don't require a WHERE clause, pass _
  '''  New SqlClient.SqlParameter(-1) {}.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  ''' <remarks>The 'FillSort' method overloads allow you to sort the DataSet by one or _
  '''  more columns, but which columns are not necessarily part of the primary key.  The _
  '''  sort clause is appended to the end of the SELECT statement's ORDER BY clause.</remarks>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim strSQL As String
      Dim aLstWhereClauses As New List(Of String)
      strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"
      ' An empty array adds no WHERE clause, so every row is returned. Passing Nothing in place of
      ' an array fails in this loop.
      For Each p As SqlParameter In aspParams
        ' This exception is thrown inside the Try, so the caller receives it wrapped in the
        ' ApplicationException built in the Catch below. A Nothing element in the array raises a
        ' NullReferenceException here and is wrapped the same way.
        If Not p.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & p.ParameterName)
        End If

        ' The parameter name, with every leading and trailing '@' trimmed, is used as the column
        ' name. For example, "@Name" yields "[Name] = @Name". Each parameter must therefore be
        ' named after a column of qMessageType.
        aLstWhereClauses.Add("[" & _
                             p.ParameterName.Trim(New Char() {"@"c}) & _
                             "] = " & p.ParameterName)
      Next

      If aLstWhereClauses.Count > 0 Then
        ' The clauses are joined with AND, so every parameter must match. With @MessageTypeID and
        ' @Name this gives "... WHERE [MessageTypeID] = @MessageTypeID AND [Name] = @Name".
        strSQL &= " WHERE " & Join(aLstWhereClauses.ToArray, " AND ")
      End If
      ' ORDER BY has to follow the WHERE clause. An invalid sort string raises here, before any
      ' connection is opened.
      strSQL &= " ORDER BY " & BuildOrderByClause(strOrderBy)

      Using cn As New SqlConnection(g_strConnectionString)

        ' The Using block closes this connection. SqlDataAdapter.Fill leaves an already open
        ' connection open.
        cn.Open()

        Using cmd As New SqlCommand(strSQL, cn)

          ' The value is in seconds. A query running longer raises a SqlException, which reaches
          ' the caller through the Catch below.
          cmd.CommandTimeout = 30

          ' AddRange attaches the caller's SqlParameter objects themselves. A parameter can belong
          ' to only one parameter collection, so each call needs newly created parameter objects.
          cmd.Parameters.AddRange(aspParams)

          Using da As New SqlDataAdapter(cmd)
            ' Rows are appended to the DataTable named "qMessageType", which is created if absent.
            ' A repeated call without clearing the table adds the rows again, unless the table has
            ' a primary key; in that case matching rows are updated instead.
            da.Fill(dsDataSet, "qMessageType")
          End Using
        End Using

        cn.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' The exception is rethrown unchanged so callers see the abort rather than an
      ' ApplicationException. The runtime would raise it again at the end of the Catch in any
      ' case.
      Throw

    Catch ex As Exception
      ' Every other failure surfaces as this type, with the original as InnerException. This
      ' includes the ArgumentException from BuildOrderByClause and the '@' check above. The
      ' message names Fill in every overload, so only the stack trace shows which overload failed.
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

#End Region  ' FillSort Sub with global connection

#End Region  ' FillSort

#Region " FillLike "

#Region " FillLike Sub with global connection "

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the global _
  '''  connection string, with optional SQL WHERE clause.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="aspParams">Optional array of parameters for the WHERE clause. If you need _
  '''  to specify the order of the results but don't require a WHERE clause, pass _
  '''  New SqlClient.SqlParameter(-1) {}.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  ''' <remarks>The 'FillLike' method overloads allow you to assume that all parameters _
  '''  that contain strings should be matched on substrings.  For instance, wherever your _
  '''  'MessageType' data set contains a column that is a string-type, you could pass such _
  '''  a column in to this method's WHERE clause without adding a wildcard.  When the SQL _
  '''  statement is constructed, it will use the 'LIKE' clause instead of an '=' for such a _
  '''  parameter.</remarks>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                             ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim strSQL As String
      Dim aLstWhereClauses As New List(Of String)
      strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"
      For Each p As SqlParameter In aspParams
        If Not p.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & p.ParameterName)
        End If

        ' Only a String value selects LIKE. No wildcard is added, so the value's own '%' and '_'
        ' decide the match: "%log%" finds any Name containing "log", while "log" matches only the
        ' whole value.
        If TypeOf p.Value Is String Then
          aLstWhereClauses.Add("[" & _
                               p.ParameterName.Trim(New Char() {"@"c}) & _
                               "] LIKE " & p.ParameterName)
        Else
          ' Any other value, including DBNull, uses '='. Under SQL Server's default ANSI_NULLS
          ' setting, comparing with a NULL parameter through '=' matches no row.
          aLstWhereClauses.Add("[" & _
                               p.ParameterName.Trim(New Char() {"@"c}) & _
                               "] = " & p.ParameterName)
        End If
      Next

      If aLstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(aLstWhereClauses.ToArray, " AND ")
      End If

      ' Without ORDER BY, rows come back in whatever order SQL Server returns them, which is not
      ' guaranteed.
      Using cn As New SqlConnection(g_strConnectionString)

        cn.Open()

        Using cmd As New SqlCommand(strSQL, cn)

          cmd.CommandTimeout = 30

          cmd.Parameters.AddRange(aspParams)

          Using da As New SqlDataAdapter(cmd)
            da.Fill(dsDataSet, "qMessageType")
          End Using
        End Using

        cn.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

#End Region  ' FillLike Sub with global connection

#End Region  ' FillLike

#Region " FillLikeSort "

#Region " FillLikeSort Sub with global connection "

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the global _
  '''  connection string, with optional SQL WHERE and ORDER BY clauses.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="strOrderBy">The ORDER BY clause (without the words 'ORDER BY').</param>
  ''' <param name="aspParams">Optional array of parameters for the WHERE clause. If you need _
  '''  to specify the order of the results but don't require a WHERE clause, pass _
  '''  New SqlClient.SqlParameter(-1) {}.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  ''' <remarks>The 'FillLikeSort' method overloads allow you to sort the DataSet by one or _
  '''  more columns, but which columns are not necessarily part of the primary key.  The _
  '''  sort clause is appended to the end of the SELECT statement's ORDER BY clause.  In _
  '''  addition, they assume that all parameters that contain strings should be matched on _
  '''  substrings.  Wherever your 'MessageType' data set contains a column that is a _
  '''  string-type, you could pass such a column in to this method's WHERE clause without _
  '''  adding a wildcard.  When the SQL statement is constructed, it will use the 'LIKE' _
  '''  clause instead of an '=' for such a parameter.</remarks>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                 ByVal strOrderBy As String, _
                                 ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim strSQL As String
      Dim aLstWhereClauses As New List(Of String)
      strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"
      For Each p As SqlParameter In aspParams
        If Not p.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & p.ParameterName)
        End If

        ' The same LIKE rule as FillLike applies: only String values use LIKE, and wildcards must
        ' be in the value itself.
        If TypeOf p.Value Is String Then
          aLstWhereClauses.Add("[" & _
                               p.ParameterName.Trim(New Char() {"@"c}) & _
                               "] LIKE " & p.ParameterName)
        Else
          aLstWhereClauses.Add("[" & _
                               p.ParameterName.Trim(New Char() {"@"c}) & _
                               "] = " & p.ParameterName)
        End If
      Next

      If aLstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(aLstWhereClauses.ToArray, " AND ")
      End If
      ' The sort is appended after the WHERE clause. An invalid sort string raises before the
      ' connection is opened.
      strSQL &= " ORDER BY " & BuildOrderByClause(strOrderBy)

      Using cn As New SqlConnection(g_strConnectionString)

        cn.Open()

        Using cmd As New SqlCommand(strSQL, cn)

          cmd.CommandTimeout = 30

          cmd.Parameters.AddRange(aspParams)

          Using da As New SqlDataAdapter(cmd)
            da.Fill(dsDataSet, "qMessageType")
          End Using
        End Using

        cn.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

#End Region  ' FillLikeSort Sub with global connection

#End Region  ' FillLikeSort

#End Region  ' Fill Methods

#Region " Fill Single Methods "

#Region " Fill with global connection and primary key "

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the global _
  '''  connection string, using the primary key.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="intMessageTypeID">MessageTypeID of the MessageType row containing _
  '''  the data to be fetched.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal intMessageTypeID As Integer)

    Try

      ' The key is sent as a parameter and never concatenated into the SQL text.
      Dim strSQL As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType] " & _
        "WHERE " & _
        "[MessageTypeID] = @MessageTypeID"

      Using cn As New SqlConnection(g_strConnectionString)

        cn.Open()

        Using cmd As New SqlCommand(strSQL, cn)

          cmd.CommandTimeout = 30

          ' AddWithValue infers SqlDbType.Int from the Integer argument.
          cmd.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)

          Using da As New SqlDataAdapter(cmd)
            ' When no row has this ID, nothing is added and no error is raised. The caller must
            ' check the table's row count.
            da.Fill(dsDataSet, "qMessageType")
          End Using
        End Using

        cn.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the global _
  '''  connection string, using the primary key, with an SQL ORDER BY clause.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="strOrderBy">The ORDER BY clause (without the words 'ORDER BY').</param>
  ''' <param name="intMessageTypeID">MessageTypeID of the MessageType row containing _
  '''  the data to be fetched.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal intMessageTypeID As Integer)

    Try

      ' BuildOrderByClause runs while this string is built. A bad sort therefore fails before any
      ' connection is opened.
      Dim strSQL As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType] " & _
        "WHERE " & _
        "[MessageTypeID] = @MessageTypeID " & _
        "ORDER BY " & BuildOrderByClause(strOrderBy)

      Using cn As New SqlConnection(g_strConnectionString)

        cn.Open()

        Using cmd As New SqlCommand(strSQL, cn)

          cmd.CommandTimeout = 30

          cmd.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)

          Using da As New SqlDataAdapter(cmd)
            da.Fill(dsDataSet, "qMessageType")
          End Using
        End Using

        cn.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

#End Region  ' Fill with global connection and primary key

#Region " Fill with specified connection without primary key "

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the _
  '''  specified connection, no ORDER BY.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="scConnection">The SqlClient.SqlConnection object to use for the _
  '''  query.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  ''' <remarks>Executed without a transaction.</remarks>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlConnection)

    Try

      Dim strSQL As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType]"

      ' The caller owns scConnection, and it is not disposed here. Fill opens it if it is closed
      ' and closes it again afterwards; an open connection is left open. A connection with a
      ' pending local transaction needs the transaction overloads, because SqlClient rejects a
      ' command on it whose Transaction is not set.
      Using cmd As New SqlCommand(strSQL, scConnection)

        cmd.CommandTimeout = 30

        Using da As New SqlDataAdapter(cmd)
          da.Fill(dsDataSet, "qMessageType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the _
  '''  specified connection, with an ORDER BY clause.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="strOrderBy">The ORDER BY clause (without the words 'ORDER BY').</param>
  ''' <param name="scConnection">The SqlClient.SqlConnection object to use for the _
  '''  query.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  ''' <remarks>Executed without a transaction.</remarks>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal scConnection As SqlConnection)

    Try

      Dim strSQL As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType] " & _
        "ORDER BY " & BuildOrderByClause(strOrderBy)

      ' Ownership of the connection is the same as in the Fill overload above. An invalid sort
      ' string raises before the connection is used.
      Using cmd As New SqlCommand(strSQL, scConnection)

        cmd.CommandTimeout = 30

        Using da As New SqlDataAdapter(cmd)
          da.Fill(dsDataSet, "qMessageType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the _
  '''  specified connection, with optional SQL WHERE clause.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="scConnection">The SqlClient.SqlConnection object to use for the _
  '''  query.</param>
  ''' <param name="aspParams">Optional array of parameters for the WHERE clause. If you need _
  '''  to specify the order of the results but don't require a WHERE clause, pass _
  '''  New SqlClient.SqlParameter(-1) {}.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  ''' <remarks>Executed without a transaction.</remarks>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlConnection, _
                         ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim strSQL As String
      Dim aLstWhereClauses As New List(Of String)
      strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"
      For Each p As SqlParameter In aspParams
        If Not p.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & p.ParameterName)
        End If

        ' The same name-to-column rule as the global-connection FillSort applies: "@Name" becomes
        ' "[Name] = @Name".
        aLstWhereClauses.Add("[" & _
                             p.ParameterName.Trim(New Char() {"@"c}) & _
                             "] = " & p.ParameterName)
      Next

      If aLstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(aLstWhereClauses.ToArray, " AND ")
      End If

      Using cmd As New SqlCommand(strSQL, scConnection)

        cmd.CommandTimeout = 30

        ' These are the caller's parameter objects; they are not copied, so they cannot be reused
        ' in another call.
        cmd.Parameters.AddRange(aspParams)

        Using da As New SqlDataAdapter(cmd)
          da.Fill(dsDataSet, "qMessageType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the _
  '''  specified connection, with optional SQL WHERE and ORDER BY clauses.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="strOrderBy">The ORDER BY clause (without the words 'ORDER BY').</param>
  ''' <param name="scConnection">The SqlClient.SqlConnection object to use for the _
  '''  query.</param>
  ''' <param name="aspParams">Optional array of parameters for the WHERE clause. If you need _
  '''  to specify the order of the results but don't require a WHERE clause, pass _
  '''  New SqlClient.SqlParameter(-1) {}.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  ''' <remarks>Executed without a transaction.</remarks>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal scConnection As SqlConnection, _
                             ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim strSQL As String
      Dim aLstWhereClauses As New List(Of String)
      strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"
      For Each p As SqlParameter In aspParams
        If Not p.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & p.ParameterName)
        End If

        ' The same name-to-column rule applies. The WHERE clause must be complete before ORDER BY
        ' is appended below.
        aLstWhereClauses.Add("[" & _
                             p.ParameterName.Trim(New Char() {"@"c}) & _
                             "] = " & p.ParameterName)
      Next

      If aLstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(aLstWhereClauses.ToArray, " AND ")
      End If
      ' BuildOrderByClause can raise an ArgumentException here, which the Catch below wraps.
      strSQL &= " ORDER BY " & BuildOrderByClause(strOrderBy)

      Using cmd As New SqlCommand(strSQL, scConnection)

        cmd.CommandTimeout = 30

        cmd.Parameters.AddRange(aspParams)

        Using da As New SqlDataAdapter(cmd)
          da.Fill(dsDataSet, "qMessageType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the _
  '''  specified connection, with optional SQL WHERE clause.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="scConnection">The SqlClient.SqlConnection object to use for the _
  '''  query.</param>
  ''' <param name="aspParams">Optional array of parameters for the WHERE clause. If you need _
  '''  to specify the order of the results but don't require a WHERE clause, pass _
  '''  New SqlClient.SqlParameter(-1) {}.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  ''' <remarks>Executed without a transaction.  The 'FillLike' method overloads allow _
  '''  you to assume that all parameters that contain strings should be matched on _
  '''  substrings.  Wherever your 'MessageType' data set contains a column that is a _
  '''  string-type, you could pass such a column in to this method's WHERE clause _
  '''  without adding a wildcard.  When the SQL statement is constructed, it will use _
  '''  the 'LIKE' clause instead of an '=' for such a parameter.</remarks>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                             ByVal scConnection As SqlConnection, _
                             ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim strSQL As String
      Dim aLstWhereClauses As New List(Of String)
      strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"
      For Each p As SqlParameter In aspParams
        If Not p.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & p.ParameterName)
        End If

        ' Only String values use LIKE, and any wildcard must already be in the value.
        If TypeOf p.Value Is String Then
          aLstWhereClauses.Add("[" & _
                               p.ParameterName.Trim(New Char() {"@"c}) & _
                               "] LIKE " & p.ParameterName)
        Else
          aLstWhereClauses.Add("[" & _
                               p.ParameterName.Trim(New Char() {"@"c}) & _
                               "] = " & p.ParameterName)
        End If
      Next

      If aLstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(aLstWhereClauses.ToArray, " AND ")
      End If

      Using cmd As New SqlCommand(strSQL, scConnection)

        cmd.CommandTimeout = 30

        cmd.Parameters.AddRange(aspParams)

        Using da As New SqlDataAdapter(cmd)
          da.Fill(dsDataSet, "qMessageType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the _
  '''  specified connection, with optional SQL WHERE and ORDER BY clauses.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="strOrderBy">The ORDER BY clause (without the words 'ORDER BY').</param>
  ''' <param name="scConnection">The SqlClient.SqlConnection object to use for the _
  '''  query.</param>
  ''' <param name="aspParams">Optional array of parameters for the WHERE clause. If you need _
  '''  to specify the order of the results but don't require a WHERE clause, pass _
  '''  New SqlClient.SqlParameter(-1) {}.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  ''' <remarks>Executed without a transaction.  The 'FillLikeSort' method overloads allow _
  '''  you to sort the DataSet by one or more columns, but which columns are not _
  '''  necessarily part of the primary key.  The sort clause is appended to the end of _
  '''  the 'SELECT' statement's ORDER BY clause.  In addition, they assume that all _
  '''  parameters that contain strings should be matched on substrings.  Wherever your _
  '''  'MessageType' data set contains a column that is a string-type, you could pass _
  '''  such a column in to this method's WHERE clause without adding a wildcard.  When _
  '''  the SQL statement is constructed, it will use the 'LIKE' clause instead of an '=' _
  '''  for such a parameter.</remarks>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                 ByVal strOrderBy As String, _
                                 ByVal scConnection As SqlConnection, _
                                 ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim strSQL As String
      Dim aLstWhereClauses As New List(Of String)
      strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"
      For Each p As SqlParameter In aspParams
        If Not p.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & p.ParameterName)
        End If

        ' The same LIKE rule applies. The sort is validated after the WHERE clause is built.
        If TypeOf p.Value Is String Then
          aLstWhereClauses.Add("[" & _
                               p.ParameterName.Trim(New Char() {"@"c}) & _
                               "] LIKE " & p.ParameterName)
        Else
          aLstWhereClauses.Add("[" & _
                               p.ParameterName.Trim(New Char() {"@"c}) & _
                               "] = " & p.ParameterName)
        End If
      Next

      If aLstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(aLstWhereClauses.ToArray, " AND ")
      End If
      strSQL &= " ORDER BY " & BuildOrderByClause(strOrderBy)

      Using cmd As New SqlCommand(strSQL, scConnection)

        cmd.CommandTimeout = 30

        cmd.Parameters.AddRange(aspParams)

        Using da As New SqlDataAdapter(cmd)
          da.Fill(dsDataSet, "qMessageType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

#End Region  ' Fill with specified connection without primary key

#Region " Fill with specified connection and primary key "

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the _
  '''  specified connection, using the primary key.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="scConnection">The SqlClient.SqlConnection object to use for the _
  '''  query.</param>
  ''' <param name="intMessageTypeID">MessageTypeID of the MessageType _
  '''  row containing the data to be fetched.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  ''' <remarks>Executed without a transaction.</remarks>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlConnection, _
                         ByVal intMessageTypeID As Integer)

    Try

      Dim strSQL As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType] " & _
        "WHERE " & _
        "[MessageTypeID] = @MessageTypeID"

      ' The caller's connection is used as given. Fill opens a closed connection and leaves an
      ' open one open.
      Using cmd As New SqlCommand(strSQL, scConnection)

        cmd.CommandTimeout = 30

        ' The parameter is typed as Int, inferred from the Integer argument.
        cmd.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)

        Using da As New SqlDataAdapter(cmd)
          da.Fill(dsDataSet, "qMessageType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the _
  '''  specified connection, using the primary key, with an SQL ORDER BY clause.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="strOrderBy">The ORDER BY clause (without the words 'ORDER BY').</param>
  ''' <param name="scConnection">The SqlClient.SqlConnection object to use for the _
  '''  query.</param>
  ''' <param name="intMessageTypeID">MessageTypeID of the MessageType _
  '''  row containing the data to be fetched.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  ''' <remarks>Executed without a transaction.</remarks>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal scConnection As SqlConnection, _
                             ByVal intMessageTypeID As Integer)

    Try

      Dim strSQL As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType] " & _
        "WHERE " & _
        "[MessageTypeID] = @MessageTypeID " & _
        "ORDER BY " & BuildOrderByClause(strOrderBy)

      ' The sort string was validated while strSQL was built, so an invalid one fails before this
      ' command exists.
      Using cmd As New SqlCommand(strSQL, scConnection)

        cmd.CommandTimeout = 30

        cmd.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)

        Using da As New SqlDataAdapter(cmd)
          da.Fill(dsDataSet, "qMessageType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

#End Region  ' Fill with specified connection and primary key

#End Region  ' Fill Single Methods

#Region " Fill with specified transaction "

#Region " Fill with specified transaction without primary key "

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the _
  '''  specified transaction, no ORDER BY.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="scConnection">The SqlClient.SqlConnection object to use for the _
  '''  database transaction.</param>
  ''' <param name="stTransaction">The SqlClient.SqlTransaction object describing the _
  '''  transaction to use for the query.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  ''' <remarks>Executed with a transaction.</remarks>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlConnection, _
                         ByVal stTransaction As SqlTransaction)

    Try

      Dim strSQL As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType]"

      ' The command must carry stTransaction: SqlClient rejects a command on a connection with a
      ' pending local transaction unless its Transaction is set. stTransaction must belong to
      ' scConnection. The transaction is neither committed nor rolled back here, including when
      ' the query fails.
      Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)

        cmd.CommandTimeout = 30

        Using da As New SqlDataAdapter(cmd)
          da.Fill(dsDataSet, "qMessageType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the _
  '''  specified transaction, with an ORDER BY clause.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="strOrderBy">The ORDER BY clause (without the words 'ORDER BY').</param>
  ''' <param name="scConnection">The SqlClient.SqlConnection object to use for the _
  '''  database transaction.</param>
  ''' <param name="stTransaction">The SqlClient.SqlTransaction object describing the _
  '''  transaction to use for the query.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  ''' <remarks>Executed with a transaction.</remarks>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction)

    Try

      Dim strSQL As String = _
        "SELECT [MessageTypeID], [Name] " & _
        "FROM [qMessageType] " & _
        "ORDER BY " & BuildOrderByClause(strOrderBy)

      ' The same transaction rule as the Fill overload above applies.
      Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)

        cmd.CommandTimeout = 30

        Using da As New SqlDataAdapter(cmd)
          da.Fill(dsDataSet, "qMessageType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the _
  '''  specified transaction, with optional SQL WHERE clause.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="scConnection">The SqlClient.SqlConnection object to use for the _
  '''  database transaction.</param>
  ''' <param name="stTransaction">The SqlClient.SqlTransaction object describing the _
  '''  transaction to use for the query.</param>
  ''' <param name="aspParams">Optional array of parameters for the WHERE clause. If you need _
  '''  to specify the order of the results but don't require a WHERE clause, pass _
  '''  New SqlClient.SqlParameter(-1) {}.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  ''' <remarks>Executed with a transaction.</remarks>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlConnection, _
                         ByVal stTransaction As SqlTransaction, _
                         ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim strSQL As String
      Dim aLstWhereClauses As New List(Of String)
      strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"
      For Each p As SqlParameter In aspParams
        If Not p.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & p.ParameterName)
        End If

        ' Parameter names become column names after the '@' is trimmed, and the clauses are joined
        ' with AND.
        aLstWhereClauses.Add("[" & _
                             p.ParameterName.Trim(New Char() {"@"c}) & _
                             "] = " & p.ParameterName)
      Next

      If aLstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(aLstWhereClauses.ToArray, " AND ")
      End If

      ' The query runs inside stTransaction, which remains open for the caller to commit or roll
      ' back.
      Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)

        cmd.CommandTimeout = 30

        cmd.Parameters.AddRange(aspParams)

        Using da As New SqlDataAdapter(cmd)
          da.Fill(dsDataSet, "qMessageType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the _
  '''  specified transaction, with optional SQL WHERE and ORDER BY clauses.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="strOrderBy">The ORDER BY clause (without the words 'ORDER BY').</param>
  ''' <param name="scConnection">The SqlClient.SqlConnection object to use for the _
  '''  database transaction.</param>
  ''' <param name="stTransaction">The SqlClient.SqlTransaction object describing the _
  '''  transaction to use for the query.</param>
  ''' <param name="aspParams">Optional array of parameters for the WHERE clause. If you need _
  '''  to specify the order of the results but don't require a WHERE clause, pass _
  '''  New SqlClient.SqlParameter(-1) {}.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  ''' <remarks>Executed with a transaction.</remarks>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim strSQL As String
      Dim aLstWhereClauses As New List(Of String)
      strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"
      For Each p As SqlParameter In aspParams
        If Not p.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & p.ParameterName)
        End If

        ' The same name-to-column rule applies. The ORDER BY clause is appended after the WHERE
        ' clause.
        aLstWhereClauses.Add("[" & _
                             p.ParameterName.Trim(New Char() {"@"c}) & _
                             "] = " & p.ParameterName)
      Next

      If aLstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(aLstWhereClauses.ToArray, " AND ")
      End If
      ' An invalid sort raises an ArgumentException before the command is created, so the
      ' transaction is not touched.
      strSQL &= " ORDER BY " & BuildOrderByClause(strOrderBy)

      Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)

        cmd.CommandTimeout = 30

        cmd.Parameters.AddRange(aspParams)

        Using da As New SqlDataAdapter(cmd)
          da.Fill(dsDataSet, "qMessageType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

  ''' <summary>Retrieves data from table 'MessageType' into a DataSet using the _
  '''  specified transaction, with optional SQL WHERE clause.</summary>
  ''' <param name="dsDataSet">The DataSet that is to receive the data.</param>
  ''' <param name="scConnection">The SqlClient.SqlConnection object to use for the _
  '''  database transaction.</param>
  ''' <param name="stTransaction">The SqlClient.SqlTransaction object describing the _
  '''  transaction to use for the query.</param>
  ''' <param name="aspParams">Optional array of parameters for the WHERE clause. If you need _
  '''  to specify the order of the results but don't require a WHERE clause, pass _
  '''  New SqlClient.SqlParameter(-1) {}.</param>
  ''' <exception cref="ThreadAbortException">Thrown when the calling thread is aborted _
  '''  by a call to its Abort method.</exception>
  ''' <exception cref="ApplicationException">Thrown if any other error occurs while _
  '''  retrieving the data.</exception>
  ''' <remarks>Executed with a transaction.  The 'FillLike' method overloads allow you _
  '''  to assume that all parameters that contain strings should be matched on substrings. _
  '''  Wherever your 'MessageType' data set contains a column that is a string-type, you _
  '''  could pass such a column in to this method's WHERE clause without adding a wildcard. _
  '''  When the SQL statement is constructed, it will use the 'LIKE' clause instead of an '=' _
  '''  for such a parameter.</remarks>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                             ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim strSQL As String
      Dim aLstWhereClauses As New List(Of String)
      strSQL = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"
      For Each p As SqlParameter In aspParams
        If Not p.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & p.ParameterName)
        End If

        ' Only String values use LIKE, with no wildcard added. DBNull and other types use '='.
        If TypeOf p.Value Is String Then
          aLstWhereClauses.Add("[" & _
                               p.ParameterName.Trim(New Char() {"@"c}) & _
                               "] LIKE " & p.ParameterName)
        Else
          aLstWhereClauses.Add("[" & _
                               p.ParameterName.Trim(New Char() {"@"c}) & _
                               "] = " & p.ParameterName)
        End If
      Next

      If aLstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(aLstWhereClauses.ToArray, " AND ")
      End If

      ' The command must carry stTransaction, which belongs to scConnection. Commit and rollback
      ' are left to the caller.
      Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)

        cmd.CommandTimeout = 30

        cmd.Parameters.AddRange(aspParams)

        Using da As New SqlDataAdapter(cmd)
          da.Fill(dsDataSet, "qMessageType")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("" & _
                                     "clsDbqMessageType.Fill: Error retrieving data from " & _
                                     "table ""qMessageType"": " & ex.Message, _
                                     ex)
    End Try

  End Sub

#End Region  ' Fill with specified transaction without primary key

#End Region  ' Fill with specified transaction

#Region " Helper Methods "

  ''' <summary>Rebuilds an ORDER BY clause from the columns of 'qMessageType', each _
  '''  optionally followed by ASC or DESC.</summary>
  ''' <param name="strOrderBy">The ORDER BY clause (without the words 'ORDER BY').</param>
  ''' <returns>The ORDER BY clause with quoted column names.</returns>
  Private Shared Function BuildOrderByClause(ByVal strOrderBy As String) As String

    ' Only these names can reach the SQL text. Each item is rebuilt from this list or from a
    ' parsed position, so the caller's own spelling never goes into the statement. The position
    ' range 1 to 2 comes from this array's length. A column added to the SELECT lists therefore
    ' has to be added here as well before it can be sorted on.
    Dim astrColumns() As String = New String() {"MessageTypeID", "Name"}
    Dim aLstItems As New List(Of String)

    ' Empty and Nothing input are rejected. "" splits into one empty item, which fails the token
    ' check below, and Nothing raises a NullReferenceException. A trailing comma, as in "Name,",
    ' also yields an empty item and fails.
    For Each strItem As String In strOrderBy.Split(","c)
      ' Spaces, tabs and line breaks all separate a column from its direction, so "Name   DESC"
      ' gives the same two tokens as "Name DESC".
      Dim astrTokens() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
                                                 StringSplitOptions.RemoveEmptyEntries)
      ' An item with more than two tokens, such as "Name DESC X", is rejected rather than passed
      ' through.
      If astrTokens.Length < 1 OrElse astrTokens.Length > 2 Then
        ' The Fill methods wrap this ArgumentException in their own ApplicationException, with
        ' this exception as InnerException.
        Throw New ArgumentException("Invalid ORDER BY item: " & strItem)
      End If

      Dim strColumn As String = Nothing
      Dim intOrdinal As Integer
      ' A numeric item is a position in the select list. It is written back from the parsed
      ' integer, so "01" becomes "1". Positions outside 1 to 2 leave strColumn as Nothing and fail
      ' below.
      If Integer.TryParse(astrTokens(0), intOrdinal) Then
        If intOrdinal >= 1 AndAlso intOrdinal <= astrColumns.Length Then
          strColumn = intOrdinal.ToString()
        End If
      Else
        ' A name may be bare or qualified by qMessageType only. "qMessageType.Name" and
        ' "[qMessageType].[Name]" are accepted. A three-part name or another table prefix leaves
        ' strColumn as Nothing.
        Dim astrParts() As String = astrTokens(0).Split("."c)
        ' Brackets are trimmed from both ends before the case-insensitive comparison, so "[name]"
        ' resolves to "[Name]".
        Dim strName As String = astrParts(astrParts.Length - 1).Trim(New Char() {"["c, "]"c})
        If astrParts.Length = 1 OrElse _
           (astrParts.Length = 2 AndAlso _
            String.Equals(astrParts(0).Trim(New Char() {"["c, "]"c}), "qMessageType", _
                          StringComparison.OrdinalIgnoreCase)) Then
          For Each strKnown As String In astrColumns
            If String.Equals(strName, strKnown, StringComparison.OrdinalIgnoreCase) Then
              ' The output takes the spelling and brackets from the list, not from the caller's
              ' text.
              strColumn = "[" & strKnown & "]"
            End If
          Next
        End If
      End If

      If strColumn Is Nothing Then
        Throw New ArgumentException("Invalid ORDER BY item: " & strItem)
      End If

      ' The direction is upper-cased, and anything other than ASC or DESC fails. An item without a
      ' direction keeps SQL Server's default ascending order.
      If astrTokens.Length = 2 Then
        Dim strDirection As String = astrTokens(1).ToUpperInvariant()
        If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
          Throw New ArgumentException("Invalid ORDER BY item: " & strItem)
        End If
        strColumn &= " " & strDirection
      End If

      aLstItems.Add(strColumn)
    Next

    ' Example: " name desc , 1" becomes "[Name] DESC, 1", and "qMessageType.MessageTypeID asc"
    ' becomes "[MessageTypeID] ASC".
    Return String.Join(", ", aLstItems.ToArray())

  End Function

#End Region  ' Helper Methods

End Class
