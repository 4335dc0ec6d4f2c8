Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqUserContact

#Region " Methods "

  ''' <summary>
  ''' Get a single row from the qUserContact view.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use.</param>
  ''' <param name="stTransaction">The SqlTransaction to use.</param>
  ''' <param name="aspParams">Params to specify in form "... WHERE &lt;param&gt;=...".</param>
  ''' <returns>An instance of clsDrqUserContact, containing the selected rows.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrqUserContact

    'Holds the row to receive.
    Dim drqUserContact As clsDrqUserContact = Nothing

    ' Every failure in this block leaves as an ApplicationException that wraps the original. This
    ' includes the missing '@' check below, so callers only need to catch one type.
    Try

      'Dim variables.
      Dim strSQL As String
      Dim prmParam As SqlParameter
      Dim lstWhere As New List(Of String)

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

      'Add the parameters to the Where statement.
      For Each prmParam In aspParams
        ' The parameter name is used twice. With its '@' removed it becomes the column name, so
        ' "@UserID" filters on [UserID]. The name must therefore match a column of the view.
        If Not prmParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                    "Parameter: " & prmParam.ParameterName)
        ElseIf TypeOf prmParam.Value Is String Then
          ' Only String values get LIKE, so "%" and "_" inside the value act as wildcards. For
          ' example, "5%" matches 5, 50 and 512.
          lstWhere.Add("[" & prmParam.ParameterName. _
                        Trim(New Char() {"@"c}) & "] LIKE " & _
                        prmParam.ParameterName)
        Else
          ' Non-string values get "=", and that includes DBNull. In SQL, "= NULL" is never true,
          ' so a DBNull value returns no rows.
          lstWhere.Add("[" & prmParam.ParameterName. _
                       Trim(New Char() {"@"c}) & "] = " & _
                       prmParam.ParameterName)
        End If
      Next
      ' If no parameters are given, no WHERE is added and the whole view is read. This method then
      ' returns the first row of the view.
      If lstWhere.Count > 0 Then
        ' Example: "@UserID" = 7 and "@ContactID" = 3 produce "... WHERE [UserID] = @UserID AND
        ' [ContactID] = @ContactID".
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        ' The timeout is in seconds. A slower query raises SqlException, which is rewrapped below.
        cmdSelect.CommandTimeout = 30
        ' The caller's own SqlParameter objects are attached to this command. A parameter can
        ' belong to only one collection at a time, so each call needs new parameter instances.
        cmdSelect.Parameters.AddRange(aspParams)

        ' Fill opens a closed connection and closes it again afterwards. An already open
        ' connection stays open. If the connection has a pending transaction, stTransaction must
        ' be that transaction or the command will not run.
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          Using dtqUserContact As New clsDtqUserContact

            'Fill the DataSet.
            daAdapter.Fill(dtqUserContact)

            'Check a record was found.
            If dtqUserContact.Rows.Count > 0 Then
              ' Without ORDER BY, the server decides which row comes first when several match. The
              ' other rows are dropped. If nothing matches, Nothing is returned.
              drqUserContact = DirectCast(dtqUserContact.Rows(0), clsDrqUserContact)
            End If
          End Using
        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      ' The thread abort is rethrown unchanged so the handler below does not turn it into a data
      ' error.
      Throw

    Catch ex As Exception
      ' The original exception is kept as InnerException, so SqlException details such as the
      ' error number can still be read.
      Throw New ApplicationException("clsDbqUserContact.GetDataRow: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

    'Return the record.
    Return drqUserContact

  End Function

  ''' <summary>
  ''' Get a single row from the qUserContact view.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use.</param>
  ''' <param name="stTransaction">The SqlTransaction to use.</param>
  ''' <returns>An instance of clsDrqUserContact, containing the selected row.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngUserContactID As Long) As clsDrqUserContact

    'Holds the row to receive.
    Dim drqUserContact As clsDrqUserContact = Nothing

    ' A failure here comes back as ApplicationException. A missing key does not fail; it returns
    ' Nothing.
    Try

      'Dim variables.
      Dim strSQL As String

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] WHERE [UserContactID] = @UserContactID"

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        ' The Long is sent as a bigint parameter, so the key never becomes part of the SQL text.
        cmdSelect.Parameters.AddWithValue("@UserContactID", lngUserContactID)

        Using daAdapter As New SqlDataAdapter(cmdSelect)
          Using dtqUserContact As New clsDtqUserContact

            'Fill the DataSet.
            daAdapter.Fill(dtqUserContact)

            'Check a record was found.
            If dtqUserContact.Rows.Count > 0 Then
              ' If more than one row has this key, only the first one read is returned.
              drqUserContact = DirectCast(dtqUserContact.Rows(0), clsDrqUserContact)
            End If
          End Using
        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataRow: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

    'Return the record.
    Return drqUserContact

  End Function

  ''' <summary>
  ''' Get all rows from the qUserContact view.
  ''' </summary>
  ''' <returns>An instance of clsDtqUserContact, containing the selected rows.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtqUserContact

    ' This overload has no filter and returns every row of the view in the order the server
    ' chooses.
    Try

      'Dim local variables.
      Dim strSQL As String

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

        'Set timeout, create table and fill it.
        cmdSelect.CommandTimeout = 30
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          ' The result is assigned before Fill. If Fill throws, the caller gets the exception and
          ' never sees the partly filled table.
          GetDataTable = New clsDtqUserContact
          daAdapter.Fill(GetDataTable)
        End Using

      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Get all rows from the qUserContact view.
  ''' </summary>
  ''' <returns>An instance of clsDtqUserContact, containing the selected rows.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtqUserContact

    ' ValidateqUserContactOrderBy runs inside this Try. A bad sort list therefore reaches the
    ' caller as ApplicationException with an inner ArgumentException, and this happens before the
    ' database is called.
    Try

      'Dim local variables.
      Dim strSQL As String

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] " & _
          "FROM [qUserContact] " & _
          "ORDER BY " & ValidateqUserContactOrderBy(strOrderBy)

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

        'Set timeout, create table and fill it.
        cmdSelect.CommandTimeout = 30
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          GetDataTableSort = New clsDtqUserContact
          daAdapter.Fill(GetDataTableSort)
        End Using

      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Get selected rows from the qUserContact view.
  ''' </summary>
  ''' <param name="aspParams">Params to specify in form "... WHERE &lt;param&gt;=...".</param>
  ''' <returns>An instance of clsDtqUserContact, containing the selected rows.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqUserContact

    Try

      'Dim variables.
      Dim strSQL As String
      Dim prmParam As SqlParameter
      Dim lstWhere As New List(Of String)

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

      'Add the parameters to the Where statement.
      For Each prmParam In aspParams
        ' Unlike the Like methods, this one uses "=" for every value, strings included, so "%" and
        ' "_" are matched literally.
        If Not prmParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                    "Parameter: " & prmParam.ParameterName)
        Else
          ' Example: "@ContactID" becomes "[ContactID] = @ContactID".
          lstWhere.Add("[" & prmParam.ParameterName. _
                       Trim(New Char() {"@"c}) & "] = " & _
                       prmParam.ParameterName)
        End If
      Next
      ' If the parameter list is empty, all rows of the view are returned.
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

        'Set timeout and params, then create table and fill it.
        cmdSelect.CommandTimeout = 30
        ' The same parameter objects must not be passed to another call while they are still
        ' attached here.
        cmdSelect.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          GetDataTable = New clsDtqUserContact
          daAdapter.Fill(GetDataTable)
        End Using

      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Get selected rows from the qUserContact view.
  ''' </summary>
  ''' <param name="aspParams">Params to specify in form "... WHERE &lt;param&gt;=...".</param>
  ''' <returns>An instance of clsDtqUserContact, containing the selected rows.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqUserContact

    Try

      'Dim variables.
      Dim strSQL As String
      Dim prmParam As SqlParameter
      Dim lstWhere As New List(Of String)

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

      'Add the parameters to the Where statement.
      For Each prmParam In aspParams
        If Not prmParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                    "Parameter: " & prmParam.ParameterName)
        Else
          ' Filters are combined with AND, so each extra parameter can only narrow the result.
          lstWhere.Add("[" & prmParam.ParameterName. _
                       Trim(New Char() {"@"c}) & "] = " & _
                       prmParam.ParameterName)
        End If
      Next
      ' With no parameters, only the sort is applied and the whole view comes back.
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If
      ' ORDER BY is appended after WHERE because SQL requires that order. Column names cannot be
      ' sent as parameters, so the list is checked against the view's columns instead.
      strSQL &= " ORDER BY " & ValidateqUserContactOrderBy(strOrderBy)

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

        'Set timeout and params, then create table and fill it.
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          GetDataTableSort = New clsDtqUserContact
          daAdapter.Fill(GetDataTableSort)
        End Using

      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Get selected rows from the qUserContact view.
  ''' </summary>
  ''' <param name="aspParams">Params to specify in form "... WHERE &lt;param&gt; LIKE ...".</param>
  ''' <returns>An instance of clsDtqUserContact, containing the selected rows.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqUserContact

    Try

      'Dim variables.
      Dim strSQL As String
      Dim prmParam As SqlParameter
      Dim lstWhere As New List(Of String)

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

      'Add the parameters to the Where statement.
      For Each prmParam In aspParams
        ' The '@' check runs for each parameter before the query is built, so one bad name stops
        ' the whole call.
        If Not prmParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                    "Parameter: " & prmParam.ParameterName)
        ElseIf TypeOf prmParam.Value Is String Then
          ' Strings use LIKE here; a string value with no wildcards matches only that text.
          lstWhere.Add("[" & prmParam.ParameterName. _
                        Trim(New Char() {"@"c}) & "] LIKE " & _
                        prmParam.ParameterName)
        Else
          ' Numeric and other non-string values keep exact matching, even in this Like method.
          lstWhere.Add("[" & prmParam.ParameterName. _
                       Trim(New Char() {"@"c}) & "] = " & _
                       prmParam.ParameterName)
        End If
      Next
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

        'Set timeout and params, then create table and fill it.
        cmdSelect.CommandTimeout = 30
        ' The parameter names in the WHERE text must match the names attached here, which holds
        ' because both come from the same objects.
        cmdSelect.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          GetDataTableLike = New clsDtqUserContact
          daAdapter.Fill(GetDataTableLike)
        End Using

      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Get selected rows from the qUserContact view.
  ''' </summary>
  ''' <param name="aspParams">Params to specify in form "... WHERE &lt;param&gt; LIKE ...".</param>
  ''' <returns>An instance of clsDtqUserContact, containing the selected rows.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqUserContact

    Try

      'Dim variables.
      Dim strSQL As String
      Dim prmParam As SqlParameter
      Dim lstWhere As New List(Of String)

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

      'Add the parameters to the Where statement.
      For Each prmParam In aspParams
        If Not prmParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                    "Parameter: " & prmParam.ParameterName)
        ElseIf TypeOf prmParam.Value Is String Then
          ' String values use LIKE and everything else uses "=". Mixing the two in one call is
          ' allowed.
          lstWhere.Add("[" & prmParam.ParameterName. _
                        Trim(New Char() {"@"c}) & "] LIKE " & _
                        prmParam.ParameterName)
        Else
          lstWhere.Add("[" & prmParam.ParameterName. _
                       Trim(New Char() {"@"c}) & "] = " & _
                       prmParam.ParameterName)
        End If
      Next
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If
      ' The sort list is checked only after the WHERE text is built, but still before the database
      ' is called.
      strSQL &= " ORDER BY " & ValidateqUserContactOrderBy(strOrderBy)

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

        'Set timeout and params, then create table and fill it.
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          GetDataTableLikeSort = New clsDtqUserContact
          daAdapter.Fill(GetDataTableLikeSort)
        End Using

      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Get selected rows from the qUserContact view.
  ''' </summary>
  ''' <param name="lngUserContactID">. Matching records will be retrieved.</param>
  ''' <returns>An instance of clsDtqUserContact, containing the selected rows.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngUserContactID As Long) As clsDtqUserContact

    Try

      'Dim local variables.
      Dim strSQL As String

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] WHERE [UserContactID] = @UserContactID"

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

        'Set timeout, then create table and fill it.
        cmdSelect.CommandTimeout = 30
        ' No match gives an empty table, not Nothing and not an error.
        cmdSelect.Parameters.AddWithValue("@UserContactID", lngUserContactID)
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          GetDataTable = New clsDtqUserContact
          daAdapter.Fill(GetDataTable)
        End Using

      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Get selected rows from the qUserContact view.
  ''' </summary>
  ''' <param name="lngUserContactID">. Matching records will be retrieved.</param>
  ''' <returns>An instance of clsDtqUserContact, containing the selected rows.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngUserContactID As Long) As clsDtqUserContact

    ' The key filter runs first, so the sort only reorders rows that share this UserContactID.
    Try

      'Dim local variables.
      Dim strSQL As String

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] " & _
          "WHERE [UserContactID] = @UserContactID " & _
          "ORDER BY " & ValidateqUserContactOrderBy(strOrderBy)

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

        'Set timeout and parameter, then create table and fill it.
        cmdSelect.CommandTimeout = 30
        ' The parameter is added after the SQL text, which names it as @UserContactID. The two
        ' names must stay identical.
        cmdSelect.Parameters.AddWithValue("@UserContactID", lngUserContactID)
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          GetDataTableSort = New clsDtqUserContact
          daAdapter.Fill(GetDataTableSort)
        End Using

      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataTable: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Get all rows from the qUserContact view.
  ''' </summary>
  ''' <returns>An instance of clsDsqUserContact, containing the selected rows.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsqUserContact

    Try

      'Dim local variables.
      Dim strSQL As String

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

        'Set timeout, create table and fill it.
        cmdSelect.CommandTimeout = 30
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          GetDataSet = New clsDsqUserContact
          ' Rows go into the data set table named "qUserContact". If clsDsqUserContact had no
          ' table of that name, Fill would add a new untyped table instead.
          daAdapter.Fill(GetDataSet, "qUserContact")
        End Using

      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataSet: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Get all rows from the qUserContact view.
  ''' </summary>
  ''' <returns>An instance of clsDsqUserContact, containing the selected rows.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsqUserContact

    ' Failures, including a rejected sort list, come back as ApplicationException.
    Try

      'Dim local variables.
      Dim strSQL As String

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] " & _
          "ORDER BY " & ValidateqUserContactOrderBy(strOrderBy)

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

        'Set timeout, create table and fill it.
        cmdSelect.CommandTimeout = 30
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          GetDataSetSort = New clsDsqUserContact
          ' The table name passed here has to stay the same as the one the typed data set defines.
          daAdapter.Fill(GetDataSetSort, "qUserContact")
        End Using

      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataSet: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Get selected rows from the qUserContact view.
  ''' </summary>
  ''' <param name="aspParams">Params to specify in form "... WHERE &lt;param&gt;=...".</param>
  ''' <returns>An instance of clsDsqUserContact, containing the selected rows.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqUserContact

    Try

      'Dim variables.
      Dim strSQL As String
      Dim prmParam As SqlParameter
      Dim lstWhere As New List(Of String)

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

      'Add the parameters to the Where statement.
      For Each prmParam In aspParams
        If Not prmParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                    "Parameter: " & prmParam.ParameterName)
        Else
          ' Every value is compared with "=" here, strings included.
          lstWhere.Add("[" & prmParam.ParameterName. _
                       Trim(New Char() {"@"c}) & "] = " & _
                       prmParam.ParameterName)
        End If
      Next
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

        'Set timeout and params, then create table and fill it.
        cmdSelect.CommandTimeout = 30
        ' The parameter objects are attached here, so the caller must not reuse them in another
        ' command.
        cmdSelect.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          GetDataSet = New clsDsqUserContact
          daAdapter.Fill(GetDataSet, "qUserContact")
        End Using

      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataSet: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Get selected rows from the qUserContact view.
  ''' </summary>
  ''' <param name="aspParams">Params to specify in form "... WHERE &lt;param&gt;=...".</param>
  ''' <returns>An instance of clsDsqUserContact, containing the selected rows.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqUserContact

    Try

      'Dim variables.
      Dim strSQL As String
      Dim prmParam As SqlParameter
      Dim lstWhere As New List(Of String)

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

      'Add the parameters to the Where statement.
      For Each prmParam In aspParams
        If Not prmParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                    "Parameter: " & prmParam.ParameterName)
        Else
          lstWhere.Add("[" & prmParam.ParameterName. _
                       Trim(New Char() {"@"c}) & "] = " & _
                       prmParam.ParameterName)
        End If
      Next
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If
      ' The sort list is validated last, and it must come after WHERE in the SQL text.
      strSQL &= " ORDER BY " & ValidateqUserContactOrderBy(strOrderBy)

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

        'Set timeout and params, then create table and fill it.
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          GetDataSetSort = New clsDsqUserContact
          ' The data set is created fresh on each call, so rows from earlier calls never mix in.
          daAdapter.Fill(GetDataSetSort, "qUserContact")
        End Using

      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataSet: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Get selected rows from the qUserContact view.
  ''' </summary>
  ''' <param name="aspParams">Params to specify in form "... WHERE &lt;param&gt; LIKE ...".</param>
  ''' <returns>An instance of clsDsqUserContact, containing the selected rows.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqUserContact

    Try

      'Dim variables.
      Dim strSQL As String
      Dim prmParam As SqlParameter
      Dim lstWhere As New List(Of String)

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

      'Add the parameters to the Where statement.
      For Each prmParam In aspParams
        If Not prmParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                    "Parameter: " & prmParam.ParameterName)
        ElseIf TypeOf prmParam.Value Is String Then
          ' Only string values become LIKE patterns. DBNull still falls into the "=" branch and
          ' matches no rows.
          lstWhere.Add("[" & prmParam.ParameterName. _
                        Trim(New Char() {"@"c}) & "] LIKE " & _
                        prmParam.ParameterName)
        Else
          lstWhere.Add("[" & prmParam.ParameterName. _
                       Trim(New Char() {"@"c}) & "] = " & _
                       prmParam.ParameterName)
        End If
      Next
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

        'Set timeout and params, then create table and fill it.
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          GetDataSetLike = New clsDsqUserContact
          ' If there are no parameters, the whole view is loaded into the data set.
          daAdapter.Fill(GetDataSetLike, "qUserContact")
        End Using

      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataSet: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Get selected rows from the qUserContact view.
  ''' </summary>
  ''' <param name="aspParams">Params to specify in form "... WHERE &lt;param&gt; LIKE ...".</param>
  ''' <returns>An instance of clsDsqUserContact, containing the selected rows.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqUserContact

    Try

      'Dim variables.
      Dim strSQL As String
      Dim prmParam As SqlParameter
      Dim lstWhere As New List(Of String)

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"

      'Add the parameters to the Where statement.
      For Each prmParam In aspParams
        If Not prmParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                    "Parameter: " & prmParam.ParameterName)
        ElseIf TypeOf prmParam.Value Is String Then
          lstWhere.Add("[" & prmParam.ParameterName. _
                        Trim(New Char() {"@"c}) & "] LIKE " & _
                        prmParam.ParameterName)
        Else
          lstWhere.Add("[" & prmParam.ParameterName. _
                       Trim(New Char() {"@"c}) & "] = " & _
                       prmParam.ParameterName)
        End If
      Next
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If
      ' Wildcard filters and sorting combine as "WHERE ... LIKE ... ORDER BY ...".
      strSQL &= " ORDER BY " & ValidateqUserContactOrderBy(strOrderBy)

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

        'Set timeout and params, then create table and fill it.
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          GetDataSetLikeSort = New clsDsqUserContact
          ' Fill adds rows to the "qUserContact" table of the new data set.
          daAdapter.Fill(GetDataSetLikeSort, "qUserContact")
        End Using

      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataSet: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Get selected rows from the qUserContact view.
  ''' </summary>
  ''' <param name="lngUserContactID">. Matching records will be retrieved.</param>
  ''' <returns>An instance of clsDsqUserContact, containing the selected rows.</returns>
  ''' <exception cref="System.ApplicationException">If the database query fails.</exception>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngUserContactID As Long) As clsDsqUserContact

    Try

      'Dim local variables.
      Dim strSQL As String

      'Build the SQL statement.
      strSQL = _
          "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact] WHERE [UserContactID] = @UserContactID"

      'Now build the Sql command and data adapter.
      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

        'Set timeout, then create table and fill it.
        cmdSelect.CommandTimeout = 30
        ' The Long key travels as a bigint parameter. No match leaves the table in the data set
        ' empty.
        cmdSelect.Parameters.AddWithValue("@UserContactID", lngUserContactID)
        Using daAdapter As New SqlDataAdapter(cmdSelect)
          GetDataSet = New clsDsqUserContact
          ' The table name must match the typed table for the rows to be typed.
          daAdapter.Fill(GetDataSet, "qUserContact")
        End Using

      End Using

    Catch exThread As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataSet: Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Check that an ORDER BY list names only columns of the qUserContact view.
  ''' </summary>
  ''' <param name="strOrderBy">Comma separated columns, each optionally followed by ASC or DESC.</param>
  ''' <returns>The checked ORDER BY list.</returns>
  ''' <exception cref="System.ArgumentException">If the list is empty or holds anything else.</exception>
  Private Shared Function ValidateqUserContactOrderBy(ByVal strOrderBy As String) As String

    Dim strTerm As String

    ' Nothing, an empty string or only spaces is rejected, since "ORDER BY " with nothing after it
    ' is invalid SQL.
    If strOrderBy Is Nothing OrElse strOrderBy.Trim.Length = 0 Then
      Throw New ArgumentException("Order by clause is empty.")
    End If

    ' The list is split on commas. A trailing or doubled comma gives an empty term, which fails
    ' the pattern. For example, "UserID DESC, [qUserContact].[ContactID]" gives two terms and both
    ' pass.
    For Each strTerm In strOrderBy.Split(","c)
      ' Each term may have an optional qUserContact qualifier, must name one of the three view
      ' columns, and may end in ASC or DESC. Any letter case and surrounding spaces are allowed.
      ' "Name" or "UserID DESC NULLS" fail.
      If Not Regex.IsMatch(strTerm, _
          "^\s*(\[?qUserContact\]?\.)?\[?(UserContactID|ContactID|UserID)\]?(\s+(ASC|DESC))?\s*$", _
          RegexOptions.IgnoreCase) Then
        ' The message quotes the rejected term as written, so callers can see which entry failed.
        Throw New ArgumentException("Invalid order by term: " & strTerm)
      End If
    Next

    ' The list is returned exactly as given, with its spacing and case, because every term has
    ' already matched.
    Return strOrderBy

  End Function

#End Region

End Class
