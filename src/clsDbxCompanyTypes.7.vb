Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxCompanyTypes
  ''' <summary>
  ''' Fills a dataset with all data from the table "xCompanyTypes".
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection)
    Try
      Dim strSQL As String = _
          "SELECT [CompanyTypeID], " & _
               "[CompanyTypeName], " & _
               "[CompanyTypeShow] " & _
          "FROM [xCompanyTypes]"
      Using sqlcmCommand As _
          New SqlCommand(strSQL, scConnection)
        ' Timeout is in seconds; a slower query raises a SqlException, which is wrapped below like
        ' any other failure.
        sqlcmCommand.CommandTimeout = 30
        'Create the DataAdapter & DataTable
        Using daAdapter As New SqlDataAdapter(sqlcmCommand)
          ' SqlDataAdapter.Fill opens scConnection if it is closed and closes it again afterwards;
          ' an open connection is left open. Rows are added to any existing "xCompanyTypes" table,
          ' so a second call duplicates rows unless that table has a primary key.
          daAdapter.Fill(dsDataSet, "xCompanyTypes")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged instead of being wrapped in ApplicationException.
      Throw
    Catch ex As Exception
      ' The original exception is kept as InnerException; callers see ApplicationException for any
      ' failure here.
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Fill: Error retrieving data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fills a dataset with all data from the table "xCompanyTypes",
  ''' in specified order.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection)
    Try
      ' strOrderBy is appended to the SQL text as given and must be a valid ORDER BY list; an
      ' empty string leaves out ORDER BY.
      Dim strSQL As String = _
          "SELECT [CompanyTypeID], " & _
               "[CompanyTypeName], " & _
               "[CompanyTypeShow] " & _
          "FROM [xCompanyTypes] " & _
          If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)
      Using sqlcmCommand As _
          New SqlCommand(strSQL, scConnection)
        sqlcmCommand.CommandTimeout = 30
        'Create the DataAdapter & DataTable
        Using daAdapter As New SqlDataAdapter(sqlcmCommand)
          daAdapter.Fill(dsDataSet, "xCompanyTypes")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Fill: Error retrieving data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fills a dataset with data from the table "xCompanyTypes",
  ''' using the specified SqlParameters.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim alWhereClause As New List(Of String)

      'Add parameters to Select and Where clauses
      strSQL = _
          "SELECT [CompanyTypeID], " & _
               "[CompanyTypeName], " & _
               "[CompanyTypeShow] " & _
          "FROM [xCompanyTypes]"
      For Each sParam As SqlParameter In aspParams
        If Not sParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sParam.ParameterName)
        End If
        ' Each parameter becomes one condition named after its column, e.g. "@CompanyTypeName"
        ' gives "[CompanyTypeName] = @CompanyTypeName"; the same names are bound by AddRange
        ' below, so the two must stay in step.
        alWhereClause.Add( _
            "[" & sParam.ParameterName.Trim("@"c) & "] = " & _
            sParam.ParameterName)
      Next
      ' Conditions are joined with AND, e.g. two parameters give "WHERE [a] = @a AND [b] = @b"; an
      ' empty ParamArray adds no WHERE and returns all rows.
      If alWhereClause.Count > 0 Then
        strSQL &= (" WHERE " & Join(alWhereClause.ToArray, _
            " AND "))
      End If

      Using sqlcmCommand As _
          New SqlCommand(strSQL, scConnection)
        sqlcmCommand.CommandTimeout = 30
        ' Binding the same array that built the WHERE text gives every placeholder a value.
        sqlcmCommand.Parameters.AddRange(aspParams)
        'Create the DataAdapter & DataTable
        Using daAdapter As New SqlDataAdapter(sqlcmCommand)
          daAdapter.Fill(dsDataSet, "xCompanyTypes")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Fill: Error retrieving data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fills a dataset with data from the table "xCompanyTypes",
  ''' using the specified SqlParameters, in specified order.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim alWhereClause As New List(Of String)

      'Add parameters to Select and Where clauses
      strSQL = _
          "SELECT [CompanyTypeID], " & _
               "[CompanyTypeName], " & _
               "[CompanyTypeShow] " & _
          "FROM [xCompanyTypes]"
      For Each sParam As SqlParameter In aspParams
        If Not sParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sParam.ParameterName)
        End If
        alWhereClause.Add( _
            "[" & sParam.ParameterName.Trim("@"c) & "] = " & _
            sParam.ParameterName)
      Next
      If alWhereClause.Count > 0 Then
        strSQL &= (" WHERE " & Join(alWhereClause.ToArray, _
            " AND "))
      End If
      ' strOrderBy is placed into the SQL text as given, so it must be a valid ORDER BY list such
      ' as "[CompanyTypeName] DESC"; an empty string leaves out ORDER BY.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= (" ORDER BY " & strOrderBy)

      Using sqlcmCommand As _
          New SqlCommand(strSQL, scConnection)
        sqlcmCommand.CommandTimeout = 30
        sqlcmCommand.Parameters.AddRange(aspParams)
        'Create the DataAdapter & DataTable
        Using daAdapter As New SqlDataAdapter(sqlcmCommand)
          daAdapter.Fill(dsDataSet, "xCompanyTypes")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Fill: Error retrieving data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fills a dataset with data from the table "xCompanyTypes",
  ''' using the specified SqlParameters.
  ''' String SqlParameters are implied to be "LIKE" SqlParameters.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim alWhereClause As New List(Of String)

      'Add parameters to Select and Where clauses
      strSQL = _
          "SELECT [CompanyTypeID], " & _
               "[CompanyTypeName], " & _
               "[CompanyTypeShow] " & _
          "FROM [xCompanyTypes]"
      For Each sParam As SqlParameter In aspParams
        If Not sParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sParam.ParameterName)
        End If
        ' Only String values get LIKE, so the caller puts any % or _ wildcards in the value; a
        ' string without them matches like equality. Numbers, booleans and DBNull use "=", and "=
        ' NULL" matches no rows under default settings.
        If TypeOf sParam.Value Is String Then
          alWhereClause.Add( _
              "[" & sParam.ParameterName.Trim("@"c) & "]" & _
              " LIKE " & _
              sParam.ParameterName)
        Else
          alWhereClause.Add( _
              "[" & sParam.ParameterName.Trim("@"c) & "] = " & _
              sParam.ParameterName)
        End If
      Next
      If alWhereClause.Count > 0 Then
        strSQL &= (" WHERE " & Join(alWhereClause.ToArray, _
            " AND "))
      End If

      Using sqlcmCommand As _
          New SqlCommand(strSQL, scConnection)
        sqlcmCommand.CommandTimeout = 30
        sqlcmCommand.Parameters.AddRange(aspParams)
        'Create the DataAdapter & DataTable
        Using daAdapter As New SqlDataAdapter(sqlcmCommand)
          daAdapter.Fill(dsDataSet, "xCompanyTypes")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Fill: Error retrieving data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fills a dataset with data from the table "xCompanyTypes",
  ''' using the specified SqlParameters, in specified order.
  ''' String SqlParameters are implied to be "LIKE" SqlParameters.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim alWhereClause As New List(Of String)

      'Add parameters to Select and Where clauses
      strSQL = _
          "SELECT [CompanyTypeID], " & _
               "[CompanyTypeName], " & _
               "[CompanyTypeShow] " & _
          "FROM [xCompanyTypes]"
      For Each sParam As SqlParameter In aspParams
        If Not sParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sParam.ParameterName)
        End If
        ' Same rule as FillLike: String values use LIKE with caller-supplied wildcards, all other
        ' values use "=".
        If TypeOf sParam.Value Is String Then
          alWhereClause.Add( _
              "[" & sParam.ParameterName.Trim("@"c) & "]" & _
              " LIKE " & _
              sParam.ParameterName)
        Else
          alWhereClause.Add( _
              "[" & sParam.ParameterName.Trim("@"c) & "] = " & _
              sParam.ParameterName)
        End If
      Next
      If alWhereClause.Count > 0 Then
        strSQL &= (" WHERE " & Join(alWhereClause.ToArray, _
            " AND "))
      End If
      ' ORDER BY must follow the WHERE clause, so it is appended only after the conditions.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= (" ORDER BY " & strOrderBy)

      Using sqlcmCommand As _
          New SqlCommand(strSQL, scConnection)
        sqlcmCommand.CommandTimeout = 30
        sqlcmCommand.Parameters.AddRange(aspParams)
        'Create the DataAdapter & DataTable
        Using daAdapter As New SqlDataAdapter(sqlcmCommand)
          daAdapter.Fill(dsDataSet, "xCompanyTypes")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Fill: Error retrieving data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fills a dataset with data from the table "xCompanyTypes",
  ''' using the Primary Key value(s) specified.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, _
      ByVal lngCompanyTypeID As Long)
    Try
      Dim strSQL As String

      ' Returns at most the rows whose key equals lngCompanyTypeID; an unknown key adds no rows
      ' and raises no error. The Long is sent as bigint.
      strSQL = _
          "SELECT [CompanyTypeID], " & _
               "[CompanyTypeName], " & _
               "[CompanyTypeShow] " & _
          "FROM [xCompanyTypes] " & _
          "WHERE [CompanyTypeID] = @CompanyTypeID"

      Using sqlcmCommand As _
          New SqlCommand(strSQL, scConnection)
        sqlcmCommand.CommandTimeout = 30
        'Create the SqlParameters
        sqlcmCommand.Parameters.AddWithValue( _
            "@CompanyTypeID", lngCompanyTypeID)
        'Create the DataAdapter & DataTable
        Using daAdapter As New SqlDataAdapter(sqlcmCommand)
          daAdapter.Fill(dsDataSet, "xCompanyTypes")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Fill: Error retrieving data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fills a dataset with data from the table "xCompanyTypes",
  ''' using the Primary Key value(s) specified, in specified order.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal lngCompanyTypeID As Long)
    Try
      Dim strSQL As String

      ' Same key filter as Fill by key, with strOrderBy appended as given.
      strSQL = _
          "SELECT [CompanyTypeID], " & _
               "[CompanyTypeName], " & _
               "[CompanyTypeShow] " & _
          "FROM [xCompanyTypes] " & _
          "WHERE [CompanyTypeID] = @CompanyTypeID " & _
          If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

      Using sqlcmCommand As _
          New SqlCommand(strSQL, scConnection)
        sqlcmCommand.CommandTimeout = 30
        'Create the SqlParameters
        sqlcmCommand.Parameters.AddWithValue( _
            "@CompanyTypeID", lngCompanyTypeID)
        'Create the DataAdapter & DataTable
        Using daAdapter As New SqlDataAdapter(sqlcmCommand)
          daAdapter.Fill(dsDataSet, "xCompanyTypes")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Fill: Error retrieving data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fills a dataset with all data from the table "xCompanyTypes".
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction)
    Try
      Dim strSQL As String = _
          "SELECT [CompanyTypeID], " & _
               "[CompanyTypeName], " & _
               "[CompanyTypeShow] " & _
          "FROM [xCompanyTypes]"
      ' stTransaction must belong to scConnection. While the connection has a pending transaction,
      ' SqlClient refuses commands that do not carry it, so calls made inside a transaction must
      ' use these overloads.
      Using sqlcmCommand As _
          New SqlCommand(strSQL, scConnection, stTransaction)
        sqlcmCommand.CommandTimeout = 30
        'Create the DataAdapter & DataTable
        Using daAdapter As New SqlDataAdapter(sqlcmCommand)
          daAdapter.Fill(dsDataSet, "xCompanyTypes")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Fill: Error retrieving data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fills a dataset with all data from the table "xCompanyTypes",
  ''' in specified order.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction)
    Try
      Dim strSQL As String = _
          "SELECT [CompanyTypeID], " & _
               "[CompanyTypeName], " & _
               "[CompanyTypeShow] " & _
          "FROM [xCompanyTypes] " & _
          If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)
      Using sqlcmCommand As _
          New SqlCommand(strSQL, scConnection, stTransaction)
        sqlcmCommand.CommandTimeout = 30
        'Create the DataAdapter & DataTable
        Using daAdapter As New SqlDataAdapter(sqlcmCommand)
          daAdapter.Fill(dsDataSet, "xCompanyTypes")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Fill: Error retrieving data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fills a dataset with data from the table "xCompanyTypes",
  ''' using the specified SqlParameters.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim alWhereClause As New List(Of String)

      'Add parameters to Select and Where clauses
      strSQL = _
          "SELECT [CompanyTypeID], " & _
               "[CompanyTypeName], " & _
               "[CompanyTypeShow] " & _
          "FROM [xCompanyTypes]"
      For Each sParam As SqlParameter In aspParams
        If Not sParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sParam.ParameterName)
        End If
        alWhereClause.Add( _
            "[" & sParam.ParameterName.Trim("@"c) & "] = " & _
            sParam.ParameterName)
      Next
      If alWhereClause.Count > 0 Then
        strSQL &= (" WHERE " & Join(alWhereClause.ToArray, _
            " AND "))
      End If

      ' The command carries stTransaction so it runs inside the caller's transaction on
      ' scConnection.
      Using sqlcmCommand As _
          New SqlCommand(strSQL, scConnection, stTransaction)
        sqlcmCommand.CommandTimeout = 30
        sqlcmCommand.Parameters.AddRange(aspParams)
        'Create the DataAdapter & DataTable
        Using daAdapter As New SqlDataAdapter(sqlcmCommand)
          daAdapter.Fill(dsDataSet, "xCompanyTypes")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Fill: Error retrieving data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fills a dataset with data from the table "xCompanyTypes",
  ''' using the specified SqlParameters, in specified order.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim alWhereClause As New List(Of String)

      'Add parameters to Select and Where clauses
      strSQL = _
          "SELECT [CompanyTypeID], " & _
               "[CompanyTypeName], " & _
               "[CompanyTypeShow] " & _
          "FROM [xCompanyTypes]"
      For Each sParam As SqlParameter In aspParams
        If Not sParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sParam.ParameterName)
        End If
        alWhereClause.Add( _
            "[" & sParam.ParameterName.Trim("@"c) & "] = " & _
            sParam.ParameterName)
      Next
      If alWhereClause.Count > 0 Then
        strSQL &= (" WHERE " & Join(alWhereClause.ToArray, _
            " AND "))
      End If
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= (" ORDER BY " & strOrderBy)

      Using sqlcmCommand As _
          New SqlCommand(strSQL, scConnection, stTransaction)
        sqlcmCommand.CommandTimeout = 30
        sqlcmCommand.Parameters.AddRange(aspParams)
        'Create the DataAdapter & DataTable
        Using daAdapter As New SqlDataAdapter(sqlcmCommand)
          daAdapter.Fill(dsDataSet, "xCompanyTypes")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Fill: Error retrieving data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fills a dataset with data from the table "xCompanyTypes",
  ''' using the specified SqlParameters.
  ''' String SqlParameters are implied to be "LIKE" SqlParameters.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim alWhereClause As New List(Of String)

      'Add parameters to Select and Where clauses
      strSQL = _
          "SELECT [CompanyTypeID], " & _
               "[CompanyTypeName], " & _
               "[CompanyTypeShow] " & _
          "FROM [xCompanyTypes]"
      For Each sParam As SqlParameter In aspParams
        If Not sParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sParam.ParameterName)
        End If
        ' String values use LIKE with caller-supplied wildcards; all other values, including
        ' DBNull, use "=".
        If TypeOf sParam.Value Is String Then
          alWhereClause.Add( _
              "[" & sParam.ParameterName.Trim("@"c) & "]" & _
              " LIKE " & _
              sParam.ParameterName)
        Else
          alWhereClause.Add( _
              "[" & sParam.ParameterName.Trim("@"c) & "] = " & _
              sParam.ParameterName)
        End If
      Next
      If alWhereClause.Count > 0 Then
        strSQL &= (" WHERE " & Join(alWhereClause.ToArray, _
            " AND "))
      End If

      Using sqlcmCommand As _
          New SqlCommand(strSQL, scConnection, stTransaction)
        sqlcmCommand.CommandTimeout = 30
        sqlcmCommand.Parameters.AddRange(aspParams)
        'Create the DataAdapter & DataTable
        Using daAdapter As New SqlDataAdapter(sqlcmCommand)
          daAdapter.Fill(dsDataSet, "xCompanyTypes")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Fill: Error retrieving data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fills a dataset with data from the table "xCompanyTypes",
  ''' using the specified SqlParameters, in specified order.
  ''' String SqlParameters are implied to be "LIKE" SqlParameters.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim alWhereClause As New List(Of String)

      'Add parameters to Select and Where clauses
      strSQL = _
          "SELECT [CompanyTypeID], " & _
               "[CompanyTypeName], " & _
               "[CompanyTypeShow] " & _
          "FROM [xCompanyTypes]"
      For Each sParam As SqlParameter In aspParams
        If Not sParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & _
              sParam.ParameterName)
        End If
        ' String values use LIKE with caller-supplied wildcards; all other values use "=".
        If TypeOf sParam.Value Is String Then
          alWhereClause.Add( _
              "[" & sParam.ParameterName.Trim("@"c) & "]" & _
              " LIKE " & _
              sParam.ParameterName)
        Else
          alWhereClause.Add( _
              "[" & sParam.ParameterName.Trim("@"c) & "] = " & _
              sParam.ParameterName)
        End If
      Next
      If alWhereClause.Count > 0 Then
        strSQL &= (" WHERE " & Join(alWhereClause.ToArray, _
            " AND "))
      End If
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= (" ORDER BY " & strOrderBy)

      Using sqlcmCommand As _
          New SqlCommand(strSQL, scConnection, stTransaction)
        sqlcmCommand.CommandTimeout = 30
        sqlcmCommand.Parameters.AddRange(aspParams)
        'Create the DataAdapter & DataTable
        Using daAdapter As New SqlDataAdapter(sqlcmCommand)
          daAdapter.Fill(dsDataSet, "xCompanyTypes")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Fill: Error retrieving data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fills a dataset with data from the table "xCompanyTypes",
  ''' using the Primary Key value(s) specified.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal lngCompanyTypeID As Long)
    Try
      Dim strSQL As String

      ' Key lookup inside the caller's transaction; an unknown key adds no rows.
      strSQL = _
          "SELECT [CompanyTypeID], " & _
               "[CompanyTypeName], " & _
               "[CompanyTypeShow] " & _
          "FROM [xCompanyTypes] " & _
          "WHERE [CompanyTypeID] = @CompanyTypeID"

      Using sqlcmCommand As _
          New SqlCommand(strSQL, scConnection, stTransaction)
        sqlcmCommand.CommandTimeout = 30
        'Create the SqlParameters
        sqlcmCommand.Parameters.AddWithValue( _
            "@CompanyTypeID", lngCompanyTypeID)
        'Create the DataAdapter & DataTable
        Using daAdapter As New SqlDataAdapter(sqlcmCommand)
          daAdapter.Fill(dsDataSet, "xCompanyTypes")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Fill: Error retrieving data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes a single record in the table "xCompanyTypes",
  ''' using the specified Primary Key value(s).
  ''' </summary>
  Friend Shared Sub Delete( _
      ByVal lngCompanyTypeID As Long)
    'Delete single item from the database
    Try
      Dim strSQL As String

      ' A missing key deletes nothing and raises no error, because the affected-row count from
      ' ExecuteNonQuery is not checked.
      strSQL = "DELETE FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID"

      ' Opens its own connection from g_strConnectionString, so this delete is not part of any
      ' transaction the caller holds on another connection.
      Using cnConnection As New SqlConnection(g_strConnectionString)
        cnConnection.Open()
        Using sqlcmCommand As New SqlCommand(strSQL, cnConnection)
          sqlcmCommand.CommandTimeout = 30
          'Create the SqlParameters
          sqlcmCommand.Parameters.AddWithValue( _
              "@CompanyTypeID", lngCompanyTypeID)
          sqlcmCommand.ExecuteNonQuery()
        End Using
        cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      'Rethrow
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Delete: Error deleting data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes records in the table "xCompanyTypes", using the specified SqlParameters.
  ''' </summary>
  Friend Shared Sub Delete( _
      ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim alWhereClause As New List(Of String)

      'Add parameters to Where clause
      strSQL = "DELETE FROM [xCompanyTypes]"
      ' This overload also uses its own connection, so it is not part of any caller's transaction.
      Using cnConnection As New SqlConnection(g_strConnectionString)
        cnConnection.Open()
        For Each sParam As SqlParameter In aspParams
          ' An unprefixed name throws before any DELETE runs, so no rows change; the already
          ' opened connection is closed by the Using block.
          If Not sParam.ParameterName.StartsWith("@") Then
            Throw New ApplicationException( _
                "Parameter name missing leading '@'. Parameter: " & _
                sParam.ParameterName)
          End If
          ' The name minus its '@' becomes the column name, e.g. "@CompanyTypeShow" gives
          ' "[CompanyTypeShow] = @CompanyTypeShow"; parameter names must match column names, and
          ' several parameters are joined with AND.
          alWhereClause.Add( _
              "[" & sParam.ParameterName.Trim("@"c) & "] = " & _
              sParam.ParameterName)
        Next
        ' With no parameters no WHERE clause is added, so the statement deletes every row in the
        ' table.
        If alWhereClause.Count > 0 Then
          strSQL &= (" WHERE " & Join(alWhereClause.ToArray, _
              " AND "))
        End If

        Using sqlcmCommand As New SqlCommand(strSQL, cnConnection)
          sqlcmCommand.CommandTimeout = 30
          ' The WHERE text and the bound values come from the same array, so every name in the
          ' text has a value.
          sqlcmCommand.Parameters.AddRange(aspParams)
          sqlcmCommand.ExecuteNonQuery()
        End Using
        cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      'Rethrow
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Delete: Error deleting data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes a single record in the table "xCompanyTypes",
  ''' using the specified Primary Key value(s).
  ''' </summary>
  Friend Shared Sub Delete( _
      ByVal scConnection As SqlConnection, _
      ByVal lngCompanyTypeID As Long)
    'Delete single item from the database
    Try
      Dim strSQL As String

      ' A missing key deletes nothing and raises no error.
      strSQL = "DELETE FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID"
      Using sqlcmCommand As New SqlCommand _
          (strSQL, scConnection)
        sqlcmCommand.CommandTimeout = 30
        'Create the SqlParameters
        sqlcmCommand.Parameters.AddWithValue( _
            "@CompanyTypeID", lngCompanyTypeID)
        ' ExecuteNonQuery does not open the connection, so scConnection must already be open,
        ' unlike the Fill overloads. If scConnection has a pending transaction, this command,
        ' which carries none, is refused.
        sqlcmCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      'Rethrow
      Throw New ApplicationException( _
          "clsDbxCompanyTypes.Delete: Error deleting data from table " & _
          """xCompanyTypes"": " & ex.Message, ex)
    End Try
  End Sub

End Class
