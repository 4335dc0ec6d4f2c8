Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxAddressTypes

#Region " Methods - GetRecord LIKE Passed Parameters (works for strings and values [without %]) "

  ''' <summary>Returns a strongly typed DataSet containing the data retrieved from the table.</summary>
  ''' <param name="scConnection">An active SqlClient.SqlConnection object.</param>
  ''' <param name="aspParams">One or more SqlParameters to be used in the WHERE clause.</param>
  ''' <remarks>To build WHERE clause the parameter name is used. Name each parameter after its field, prefixed with an "@".</remarks>
  ''' <remarks>Strings are automaticly concatenated using the LIKE keyword. If you need additional wildcard placement (before or after only), then design a stored procedure for this function.</remarks>
  ''' <exception cref="ApplicationException"></exception>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsxAddressTypes
    ' This overload builds its command without a transaction, so it must not be called on a
    ' connection that has an open local transaction; SqlClient refuses to run such a command.
    ' String values are compared with LIKE, all others with equals, and every condition is joined
    ' with AND.
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim alstrWhere As New List(Of String)
      strSql = "" & _
        "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
        "FROM [xAddressTypes]"

      For Each spParam In aspParams
        ' The column name is taken from the parameter name, so "@AddressTypeName" becomes the
        ' condition [AddressTypeName] LIKE @AddressTypeName. A name without the "@" would not
        ' match the placeholder written into the SQL text, so it is rejected before anything runs.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ElseIf TypeOf spParam.Value Is String Then
          ' No wildcards are added here. The caller's value must already hold any % or _ it needs,
          ' and a value without them only matches whole values. Trim removes "@" from both ends of
          ' the name.
          alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName)
        Else
          ' Values that are not strings, including DBNull and Nothing, take the equals comparison.
          alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
        End If
      Next

      ' With no parameters nothing is appended and the whole table is returned; the Count check
      ' keeps a dangling " WHERE " out of the statement.
      If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

      Using scCommand As New SqlCommand(strSql, scConnection)
        ' The timeout is in seconds; a slower query raises a SqlException, which the outer Catch
        ' wraps.
        scCommand.CommandTimeout = 30

        ' The caller's own parameter objects are added, not copies. A SqlParameter can belong to
        ' only one collection, so the same objects cannot be passed to another call unless they
        ' are first removed from this command's collection.
        scCommand.Parameters.AddRange(aspParams)

        ' Fill opens the connection if it is closed and closes it again afterwards; an open
        ' connection is left open. The table name given to Fill decides which table of the typed
        ' DataSet receives the rows, and if the set has no table of that name Fill adds a plain
        ' one.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          'Create the DataSet
          GetRecordLike = New clsDsxAddressTypes

          'Fill the DataTable
          sdaDataAdapter.Fill(GetRecordLike, "xAddressTypes")

        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      ' ThreadAbortException is rethrown as it is, so an aborting thread is not reported as a data
      ' retrieval error.
      Throw
    Catch ex As Exception
      ' Every other failure, including the ApplicationException raised above for a bad parameter
      ' name, is wrapped once more with the table name; the original stays reachable through
      ' InnerException.
      Throw New ApplicationException("clsDbxAddressTypes.GetRecord: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

#End Region

#Region " Methods - GetDataRow "

  ''' <summary>Returns a populated DataRow containing the requested data</summary>
  ''' <param name="scConnection">An active SqlClient.SqlConnection object.</param>
  ''' <param name="stTransaction">An active SqlClient.SqlTransaction object.</param>
  ''' <exception cref="ApplicationException"></exception>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction _
                                              ) As clsDrxAddressTypes
    ' Returns only the first row of the whole table, or Nothing when the table is empty. With no
    ' ORDER BY the server decides which row comes first, so the result is not tied to any
    ' particular record.
    GetDataRow = Nothing

    Try
      Dim strSql As String
      strSql = "" & _
        "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
        "FROM [xAddressTypes]"

      ' Passing stTransaction runs the read inside the caller's transaction; it must be the
      ' transaction open on scConnection, or Nothing when none is open.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          'Create the Data Table
          Using dtDataTable As New clsDtxAddressTypes
            'Fill the DataTable
            sdaDataAdapter.Fill(dtDataTable)

            ' Rows after the first are dropped, and callers must check the result for Nothing.
            If dtDataTable.Rows.Count > 0 Then
              GetDataRow = CType(dtDataTable.Rows(0), clsDrxAddressTypes)
            End If
          End Using
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataRow: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

#End Region

#Region " Methods - GetDataRow By Parameters "

  ''' <summary>Returns a populated DataRow containing the requested data from the table.</summary>
  ''' <param name="scConnection">An active SqlClient.SqlConnection object.</param>
  ''' <param name="stTransaction">An active SqlClient.SqlTransaction object.</param>
  ''' <param name="aspParams">One or more SqlParameters to be used in the WHERE clause.</param>
  ''' <remarks>To build WHERE clause the parameter name is used. Name each parameter after its field, prefixed with an "@".</remarks>
  ''' <exception cref="ApplicationException"></exception>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                               ByVal stTransaction As SqlTransaction, _
                                               ByVal ParamArray aspParams As SqlParameter() _
                                               ) As clsDrxAddressTypes
    ' Every parameter becomes an equality condition, strings included, joined with AND. If the
    ' filters match several rows only the first is returned, and with no parameters this behaves
    ' like the overload without them.
    GetDataRow = Nothing

    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim alstrWhere As New List(Of String)
      strSql = "" & _
        "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
        "FROM [xAddressTypes]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' For example "@AddressTypeName" gives [AddressTypeName] = @AddressTypeName, so a %
          ' inside a string value is compared literally.
          alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
        End If
      Next

      If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' These parameter objects now belong to this command's collection and cannot be added to
        ' another command as they are.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          'Create the DataTable
          Using dtDataTable As New clsDtxAddressTypes
            'Fill the DataTable
            sdaDataAdapter.Fill(dtDataTable)

            ' Nothing is returned when no row matches.
            If dtDataTable.Rows.Count > 0 Then
              GetDataRow = CType(dtDataTable.Rows(0), clsDrxAddressTypes)
            End If
          End Using
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataRow: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>Returns a populated DataRow containing the requested data using the LIKE keyword.</summary>
  ''' <param name="scConnection">An active SqlClient.SqlConnection object.</param>
  ''' <param name="stTransaction">An active SqlClient.SqlTransaction object.</param>
  ''' <param name="aspParams">One or more SqlParameters to be used in the WHERE clause.</param>
  ''' <remarks>To build WHERE clause the parameter name is used. Name each parameter after its field, prefixed with an "@".</remarks>
  ''' <remarks>Strings are automaticly concatenated using the LIKE keyword. If you need additional wildcard placement (before or after only), then design a stored procedure for this function.</remarks>
  ''' <exception cref="ApplicationException"></exception>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                                  ByVal stTransaction As SqlTransaction, _
                                                  ByVal ParamArray aspParams As SqlParameter() _
                                                  ) As clsDrxAddressTypes
    ' Works like GetDataRow with parameters, except that string values use LIKE. A pattern such as
    ' "Ho%" may match several rows, and only the first one the server returns is kept.
    GetDataRowLike = Nothing

    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim alstrWhere As New List(Of String)
      strSql = "" & _
        "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
        "FROM [xAddressTypes]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ElseIf TypeOf spParam.Value Is String Then
          ' The value is used as the pattern without change; any % or _ must come from the caller.
          alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName)
        Else
          alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
        End If
      Next

      If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          'Create the DataTable
          Using dtDataTable As New clsDtxAddressTypes
            'Fill the DataTable
            sdaDataAdapter.Fill(dtDataTable)

            If dtDataTable.Rows.Count > 0 Then
              GetDataRowLike = CType(dtDataTable.Rows(0), clsDrxAddressTypes)
            End If
          End Using
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataRow: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>Returns a populated DataRow containing the requested data.</summary>
  ''' <param name="scConnection">An active SqlClient.SqlConnection object.</param>
  ''' <param name="stTransaction">An active SqlClient.SqlTransaction object.</param>
  ''' <param name="lngAddressTypeID">[AddressTypeID] parameter</param>
  ''' <exception cref="ApplicationException"></exception>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal lngAddressTypeID As Long _
                                              ) As clsDrxAddressTypes
    ' Looks up one record by its key and returns Nothing when no row has that AddressTypeID.
    GetDataRow = Nothing

    Try
      Dim strSql As String
      strSql = "" & _
        "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
        "FROM [xAddressTypes] " & _
        "WHERE [AddressTypeID] = @AddressTypeID"

      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' AddWithValue infers the SQL type from the Long, so the parameter is sent as bigint.
        scCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          'Create the DataTable
          Using dtDataTable As New clsDtxAddressTypes
            'Fill the DataTable
            sdaDataAdapter.Fill(dtDataTable)

            If dtDataTable.Rows.Count > 0 Then
              GetDataRow = CType(dtDataTable.Rows(0), clsDrxAddressTypes)
            End If
          End Using
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataRow: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

#End Region

#Region " Methods - GetDataTable "

  ''' <summary>Returns a populated DataTable containing the requested data.</summary>
  ''' <param name="scConnection">An active SqlClient.SqlConnection object.</param>
  ''' <param name="stTransaction">An active SqlClient.SqlTransaction object.</param>
  ''' <exception cref="ApplicationException"></exception>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction _
                                                ) As clsDtxAddressTypes
    ' Returns every row of the table, unsorted. An empty table gives an empty typed table, not
    ' Nothing.
    Try
      Dim strSql As String
      strSql = "" & _
        "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
        "FROM [xAddressTypes]"

      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          'Create the DataTable
          GetDataTable = New clsDtxAddressTypes

          'Fill the DataTable
          sdaDataAdapter.Fill(GetDataTable)

        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>Returns a populated DataTable containing the requested data.</summary>
  ''' <param name="scConnection">An active SqlClient.SqlConnection object.</param>
  ''' <param name="stTransaction">An active SqlClient.SqlTransaction object.</param>
  ''' <param name="strOrderBy">The column to sort on.</param>
  ''' <exception cref="ApplicationException"></exception>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlConnection, _
                                                    ByVal stTransaction As SqlTransaction _
                                                    ) As clsDtxAddressTypes
    ' strOrderBy is written into the SQL text itself, not passed as a parameter, so it is checked
    ' before the statement is built. An invalid or missing order throws before the database is
    ' contacted, and the outer Catch wraps that exception too.
    Try
      If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

      Dim strSql As String
      strSql = "" & _
        "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
        "FROM [xAddressTypes] " & _
        "ORDER BY " & strOrderBy

      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          'Create the DataTable
          GetDataTableSort = New clsDtxAddressTypes

          'Fill the DataTable
          sdaDataAdapter.Fill(GetDataTableSort)

        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>Returns a populated DataTable containing the requested data from the table.</summary>
  ''' <param name="scConnection">An active SqlClient.SqlConnection object.</param>
  ''' <param name="stTransaction">An active SqlClient.SqlTransaction object.</param>
  ''' <param name="aspParams">One or more SqlParameters to be used in the WHERE clause.</param>
  ''' <remarks>To build WHERE clause the parameter name is used. Name each parameter after its field, prefixed with an "@".</remarks>
  ''' <exception cref="ApplicationException"></exception>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams As SqlParameter() _
                                                ) As clsDtxAddressTypes
    ' All parameters are matched with equals and joined with AND. When nothing matches, an empty
    ' table is returned.
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim alstrWhere As New List(Of String)
      strSql = "" & _
        "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
        "FROM [xAddressTypes]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
        End If
      Next

      If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          'Create the DataTable
          GetDataTable = New clsDtxAddressTypes

          'Fill the DataTable
          sdaDataAdapter.Fill(GetDataTable)

        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>Returns a populated and sorted DataTable containing the requested data from the table.</summary>
  ''' <param name="strOrderBy">The column(s) to order by.</param>
  ''' <param name="scConnection">An active SqlClient.SqlConnection object.</param>
  ''' <param name="stTransaction">An active SqlClient.SqlTransaction object.</param>
  ''' <param name="aspParams">One or more SqlParameters to be used in the WHERE clause.</param>
  ''' <remarks>To build WHERE clause the parameter name is used. Name each parameter after its field, prefixed with an "@".</remarks>
  ''' <exception cref="ApplicationException"></exception>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlConnection, _
                                                    ByVal stTransaction As SqlTransaction, _
                                                    ByVal ParamArray aspParams As SqlParameter() _
                                                    ) As clsDtxAddressTypes
    ' Filters with equals like GetDataTable with parameters, then sorts by strOrderBy, which must
    ' pass IsValidOrderBy.
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim alstrWhere As New List(Of String)
      strSql = "" & _
        "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
        "FROM [xAddressTypes]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
        End If
      Next

      ' The WHERE clause is appended before ORDER BY, because SQL Server requires ORDER BY to come
      ' last.
      If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

      ' The sort order is checked only after the parameter names, so a bad parameter name is
      ' reported ahead of a bad sort order.
      If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

      strSql &= " ORDER BY " & strOrderBy

      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          'Create the DataTable
          GetDataTableSort = New clsDtxAddressTypes

          'Fill the DataTable
          sdaDataAdapter.Fill(GetDataTableSort)

        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>Returns a populated DataTable containing the requested data from the table using the LIKE keyword.</summary>
  ''' <param name="scConnection">An active SqlClient.SqlConnection object.</param>
  ''' <param name="stTransaction">An active SqlClient.SqlTransaction object.</param>
  ''' <param name="aspParams">One or more SqlParameters to be used in the WHERE clause.</param>
  ''' <remarks>To build WHERE clause the parameter name is used. Name each parameter after its field, prefixed with an "@".</remarks>
  ''' <remarks>Strings are automaticly concatenated using the LIKE keyword. If you need additional wildcard placement (before or after only), then design a stored procedure for this function.</remarks>
  ''' <exception cref="ApplicationException"></exception>
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                                    ByVal stTransaction As SqlTransaction, _
                                                    ByVal ParamArray aspParams As SqlParameter() _
                                                    ) As clsDtxAddressTypes
    ' Returns all matching rows. String values are matched with LIKE and other values with equals.
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim alstrWhere As New List(Of String)
      strSql = "" & _
        "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
        "FROM [xAddressTypes]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ElseIf TypeOf spParam.Value Is String Then
          alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName)
        Else
          alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
        End If
      Next

      If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          'Create the DataTable
          GetDataTableLike = New clsDtxAddressTypes

          'Fill the DataTable
          sdaDataAdapter.Fill(GetDataTableLike)

        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns a populated DataTable containing the requested data from the table using the LIKE keyword.
  ''' <exception cref="ApplicationException"></exception>
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                        ByVal scConnection As SqlConnection, _
                                                        ByVal stTransaction As SqlTransaction, _
                                                        ByVal ParamArray aspParams As SqlParameter() _
                                                        ) As clsDtxAddressTypes
    ' Combines LIKE filtering with a sort. strOrderBy must pass IsValidOrderBy, and string values
    ' must carry their own wildcards.
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim alstrWhere As New List(Of String)
      strSql = "" & _
        "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
        "FROM [xAddressTypes]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ElseIf TypeOf spParam.Value Is String Then
          alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName)
        Else
          alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
        End If
      Next

      ' The WHERE clause has to be in place before ORDER BY is added.
      If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

      If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

      strSql &= " ORDER BY " & strOrderBy

      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          'Create the DataTable
          GetDataTableLikeSort = New clsDtxAddressTypes

          'Fill the DataTable
          sdaDataAdapter.Fill(GetDataTableLikeSort)

        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>Returns a populated DataTable containing the requested data for the requested [AddressTypeID].</summary>
  ''' <param name="scConnection">An active SqlClient.SqlConnection object.</param>
  ''' <param name="stTransaction">An active SqlClient.SqlTransaction object.</param>
  ''' <param name="lngAddressTypeID">[AddressTypeID] parameter</param>
  ''' <exception cref="ApplicationException"></exception>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal lngAddressTypeID As Long _
                                                ) As clsDtxAddressTypes
    ' Returns a table holding the rows with that AddressTypeID, empty when there are none.
    Try
      Dim strSql As String
      strSql = "" & _
        "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
        "FROM [xAddressTypes] " & _
        "WHERE [AddressTypeID] = @AddressTypeID"

      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' The Long is sent as a bigint parameter.
        scCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          'Create the DataTable
          GetDataTable = New clsDtxAddressTypes

          'Fill the DataTable
          sdaDataAdapter.Fill(GetDataTable)

        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>Returns a populated DataTable containing the requested data for the requested [AddressTypeID].</summary>
  ''' <param name="strOrderBy">The column(s) to order by.</param>
  ''' <param name="scConnection">An active SqlClient.SqlConnection object.</param>
  ''' <param name="stTransaction">An active SqlClient.SqlTransaction object.</param>
  ''' <param name="lngAddressTypeID">[AddressTypeID] parameter</param>
  ''' <exception cref="ApplicationException"></exception>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlConnection, _
                                                    ByVal stTransaction As SqlTransaction, _
                                                    ByVal lngAddressTypeID As Long _
                                                    ) As clsDtxAddressTypes
    ' The sort applies only among rows with the given AddressTypeID. The order string is checked
    ' before the statement is built, because it goes into the SQL text.
    Try
      If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

      Dim strSql As String
      strSql = "" & _
        "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
        "FROM [xAddressTypes] " & _
        "WHERE [AddressTypeID] = @AddressTypeID" & _
        " ORDER BY " & strOrderBy

      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' Only the key is parameterised; the ORDER BY text was checked above.
        scCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          'Create the DataTable
          GetDataTableSort = New clsDtxAddressTypes

          'Fill the DataTable
          sdaDataAdapter.Fill(GetDataTableSort)

        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

#End Region

#Region " Methods - GetDataSet "

  ''' <summary>Returns a populated typed DataSet containing the requested data.</summary>
  ''' <param name="scConnection">An active SqlClient.SqlConnection object.</param>
  ''' <param name="stTransaction">An active SqlClient.SqlTransaction object.</param>
  ''' <exception cref="ApplicationException"></exception>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction _
                                              ) As clsDsxAddressTypes
    ' Returns the whole table inside a new typed DataSet.
    Try
      Dim strSql As String
      strSql = "" & _
        "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
        "FROM [xAddressTypes]"

      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' Rows go into the DataSet table named "xAddressTypes"; if the typed set had no table of
        ' that name, Fill would add a plain one.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          'Create the DataSet
          GetDataSet = New clsDsxAddressTypes

          'Fill the DataTable
          sdaDataAdapter.Fill(GetDataSet, "xAddressTypes")

        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>Returns a populated typed DataSet containing the requested data.</summary>
  ''' <param name="strOrderBy">The column(s) to sort.</param>
  ''' <param name="scConnection">An active SqlClient.SqlConnection object.</param>
  ''' <param name="stTransaction">An active SqlClient.SqlTransaction object.</param>
  ''' <exception cref="ApplicationException"></exception>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                  ByVal scConnection As SqlConnection, _
                                                  ByVal stTransaction As SqlTransaction _
                                                  ) As clsDsxAddressTypes
    ' Sorted variant of GetDataSet. strOrderBy is checked before any SQL is built, and a failing
    ' check throws.
    Try
      If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

      Dim strSql As String
      strSql = "" & _
        "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
        "FROM [xAddressTypes] " & _
        "ORDER BY " & strOrderBy

      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          'Create the DataSet
          GetDataSetSort = New clsDsxAddressTypes

          'Fill the DataTable
          sdaDataAdapter.Fill(GetDataSetSort, "xAddressTypes")

        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>Returns a populated DataSet containing the requested data from the table.</summary>
  ''' <param name="scConnection">An active SqlClient.SqlConnection object.</param>
  ''' <param name="stTransaction">An active SqlClient.SqlTransaction object.</param>
  ''' <param name="aspParams">One or more SqlParameters to be used in the WHERE clause.</param>
  ''' <remarks>To build WHERE clause the parameter name is used. Name each parameter after its field, prefixed with an "@".</remarks>
  ''' <exception cref="ApplicationException"></exception>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams As SqlParameter() _
                                              ) As clsDsxAddressTypes
    ' Filters with equals on every parameter and joins the conditions with AND; no parameters
    ' returns the whole table.
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim alstrWhere As New List(Of String)
      strSql = "" & _
        "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
        "FROM [xAddressTypes]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Without parameters nothing is appended and the query stays unfiltered.
      If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' The caller's SqlParameter objects become owned by this command's collection and cannot
        ' be reused elsewhere without removing them first.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          'Create the DataSet
          GetDataSet = New clsDsxAddressTypes

          'Fill the DataTable
          sdaDataAdapter.Fill(GetDataSet, "xAddressTypes")

        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data from table ""xAddressTypes"": " & ex.Message, ex)
    End Try
  End Function

#End Region

#Region " Methods - Helpers "

  ''' <summary>Checks that a sort order only names columns of the table, each optionally followed by ASC or DESC.</summary>
  Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean
    ' The pattern accepts one or more comma-separated column terms. Each term is one of the three
    ' columns of xAddressTypes, optionally in brackets, optionally prefixed by the table name and
    ' a dot, and optionally followed by ASC or DESC. For example "AddressTypeName DESC,
    ' [xAddressTypes].[AddressTypeID]" matches, while "AddressTypeName, 1" or anything holding a
    ' semicolon does not. A column added to the SELECT lists must also be added here before
    ' callers can sort on it.
    Const strColumn As String = "(\[?xAddressTypes\]?\.)?\[?(AddressTypeID|AddressTypeName|AddressTypeShow)\]?(\s+(ASC|DESC))?"
    ' Nothing becomes an empty string, which fails the match because at least one column is
    ' required, so a missing sort order throws instead of producing a bare ORDER BY. The anchors
    ' force the whole string to match, and IgnoreCase lets "addresstypename asc" through.
    Return Regex.IsMatch(If(strOrderBy, ""), "^\s*" & strColumn & "\s*(,\s*" & strColumn & "\s*)*$", RegexOptions.IgnoreCase)
  End Function

#End Region

End Class
