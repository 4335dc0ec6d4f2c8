' Reads rows of the xCompanyTypes table into typed tables, datasets and single rows, always
' selecting CompanyTypeID, CompanyTypeName and CompanyTypeShow. Each reader builds its SELECT text
' and may add a WHERE clause, built either from an ID or from caller-supplied SqlParameters, and
' an ORDER BY that CheckOrderBy has checked. It then fills a new typed object through a
' SqlDataAdapter. The table and dataset readers open their own connection from
' g_strConnectionString, while the data row readers run on a connection passed in by the caller
' and return only the first row or Nothing. Failures come back wrapped in an ApplicationException
' naming the table, except ThreadAbortException, which is rethrown as is.
Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxCompanyTypes

#Region "Get Datatable Functions"
  ''' <summary>
  ''' Fills a typed table with the rows whose CompanyTypeID equals the given ID, sorted by
  ''' strOrderBy when it is not blank; a blank sort yields the same rows in whatever order the
  ''' server returns them.
  ''' </summary>
  Friend Shared Function GetDataTableSort( _
                                          ByVal strOrderBy As String, _
                                          ByVal lngCompanyTypeID As Long _
                                          ) As clsDtxCompanyTypes
    Try
      ' The sort text is spliced into the SQL rather than passed as a parameter, so it goes
      ' through CheckOrderBy first. For "CompanyTypeName DESC" the tail becomes " ORDER BY
      ' CompanyTypeName DESC", and for Nothing, "" or "  " no ORDER BY is added.
      Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy(strOrderBy))
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the Long argument, so the ID travels as a bigint
          ' parameter instead of being written into the SQL text.
          scCommand.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetDataTableSort = New clsDtxCompanyTypes
            ' Fill given only a DataTable loads the result rows into it; when nothing matches, the
            ' table comes back empty rather than Nothing.
            sdaDataAdapter.Fill(GetDataTableSort)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' This catch must stay ahead of the general one: a thread abort is rethrown unchanged
      ' instead of being wrapped, so the runtime still treats it as an abort.
      Throw
    Catch ex As Exception
      ' Any other failure is wrapped with the table name and the inner message, and the original
      ' is kept as InnerException. This covers opening the connection, running the query and a
      ' rejected sort expression.
      Throw (New ApplicationException("clsDbxCompanyTypes.GetDataTable: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex))
    Finally
    End Try
  End Function

#End Region

#Region "Get Dataset Functions"

  ''' <summary>
  ''' Loads every row of the table, unfiltered and unsorted, into a new typed dataset.
  ''' </summary>
  Friend Shared Function GetDataSet() As clsDsxCompanyTypes
    Try
      Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetDataSet = New clsDsxCompanyTypes
            ' Passing the source table name makes the adapter put the rows into the dataset's
            ' table called xCompanyTypes rather than into a table named Table.
            sdaDataAdapter.Fill(GetDataSet, "xCompanyTypes")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw (New ApplicationException("clsDbxCompanyTypes.GetDataSet: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex))
    Finally
    End Try
  End Function

  ''' <summary>
  ''' Same full-table read as the parameterless GetDataSet, with an ORDER BY added only when
  ''' strOrderBy is not null, empty or whitespace.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
                                        ByVal strOrderBy As String _
                                        ) As clsDsxCompanyTypes
    Try
      Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy(strOrderBy))
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetDataSetSort = New clsDsxCompanyTypes
            sdaDataAdapter.Fill(GetDataSetSort, "xCompanyTypes")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw (New ApplicationException("clsDbxCompanyTypes.GetDataSet: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex))
    Finally
    End Try
  End Function

  ''' <summary>
  ''' Filters by equality on one column per parameter, joined with AND; each parameter's name,
  ''' without its @, is used as the column name.
  ''' </summary>
  Friend Shared Function GetDataSet( _
                                      ByVal ParamArray aspParams() As SqlParameter _
                                      ) As clsDsxCompanyTypes
    Try
      Dim strSQL As String
      Dim splParameter As SqlParameter
      Dim lstClauses As New List(Of String)
      strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"
      ' For example, parameters @CompanyTypeShow = True and @CompanyTypeName = "Supplier" produce
      ' WHERE [CompanyTypeShow] = @CompanyTypeShow AND [CompanyTypeName] = @CompanyTypeName, in
      ' the order the parameters were given.
      For Each splParameter In aspParams
        ' The name check runs before anything is sent to the server; a name such as
        ' "CompanyTypeID" without @ throws here, and the catch below then wraps that exception.
        If Not splParameter.ParameterName.StartsWith("@") Then _
           Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParameter.ParameterName)
        ' Trim strips @ from both ends of the name, and the rest goes between brackets as it
        ' stands, so it has to match a real column or the server rejects the query.
        lstClauses.Add( _
                        "[" & splParameter.ParameterName.Trim("@"c) & "] = " & splParameter.ParameterName _
                        )
      Next
      ' With no parameters no WHERE is added, and the whole table comes back.
      If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          ' The same parameter objects whose names built the clauses are attached here, so every
          ' @name in the text has a matching value.
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetDataSet = New clsDsxCompanyTypes
            sdaDataAdapter.Fill(GetDataSet, "xCompanyTypes")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw (New ApplicationException("clsDbxCompanyTypes.GetDataSet: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex))
    Finally
    End Try
  End Function

  ''' <summary>
  ''' Combines the parameter filter of GetDataSet with the optional checked sort; ORDER BY is
  ''' appended after WHERE, as SQL requires.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
                                        ByVal strOrderBy As String, _
                                        ByVal ParamArray aspParams() As SqlParameter _
                                        ) As clsDsxCompanyTypes
    Try
      Dim strSQL As String
      Dim splParameter As SqlParameter
      Dim lstClauses As New List(Of String)
      strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"
      For Each splParameter In aspParams
        If Not splParameter.ParameterName.StartsWith("@") Then _
           Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParameter.ParameterName)
        lstClauses.Add( _
                        "[" & splParameter.ParameterName.Trim("@"c) & "] = " & splParameter.ParameterName _
                        )
      Next
      If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
      ' With strOrderBy "CompanyTypeName" and a single parameter @CompanyTypeShow, the text ends
      ' "WHERE [CompanyTypeShow] = @CompanyTypeShow ORDER BY CompanyTypeName".
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetDataSetSort = New clsDsxCompanyTypes
            sdaDataAdapter.Fill(GetDataSetSort, "xCompanyTypes")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw (New ApplicationException("clsDbxCompanyTypes.GetDataSet: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex))
    Finally
    End Try
  End Function

  ''' <summary>
  ''' Builds the per-parameter filter of GetDataSet, except that parameters holding a string are
  ''' matched with LIKE.
  ''' </summary>
  Friend Shared Function GetDataSetLike( _
                                      ByVal ParamArray aspParams() As SqlParameter _
                                      ) As clsDsxCompanyTypes
    Try
      Dim strSQL As String
      Dim splParameter As SqlParameter
      Dim lstClauses As New List(Of String)
      strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"
      For Each splParameter In aspParams
        If Not splParameter.ParameterName.StartsWith("@") Then _
           Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParameter.ParameterName)
        ' The test looks at the parameter's Value at call time. A String value such as "Sup%"
        ' gives [CompanyTypeName] LIKE @CompanyTypeName and matches names starting with Sup, while
        ' a Long, Boolean or unset value gets plain equality. No wildcards are added here, so the
        ' caller must supply them.
        If TypeOf splParameter.Value Is String Then
          lstClauses.Add(
                          "[" & splParameter.ParameterName.Trim("@"c) & "] LIKE " & splParameter.ParameterName)
        Else
          lstClauses.Add(
                          "[" & splParameter.ParameterName.Trim("@"c) & "] = " & splParameter.ParameterName)
        End If
      Next
      If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetDataSetLike = New clsDsxCompanyTypes
            sdaDataAdapter.Fill(GetDataSetLike, "xCompanyTypes")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw (New ApplicationException("clsDbxCompanyTypes.GetDataSet: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex))
    Finally
    End Try
  End Function

  ''' <summary>
  ''' Combines the LIKE-for-strings filter of GetDataSetLike with the optional checked sort.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort( _
                                             ByVal strOrderBy As String, _
                                             ByVal ParamArray aspParams() As SqlParameter _
                                             ) As clsDsxCompanyTypes
    Try
      Dim strSQL As String
      Dim splParameter As SqlParameter
      Dim lstClauses As New List(Of String)
      strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"
      For Each splParameter In aspParams
        If Not splParameter.ParameterName.StartsWith("@") Then _
           Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParameter.ParameterName)
        ' Same value-type test as GetDataSetLike: strings compare with LIKE, everything else with
        ' =.
        If TypeOf splParameter.Value Is String Then
          lstClauses.Add(
                          "[" & splParameter.ParameterName.Trim("@"c) & "] LIKE " & splParameter.ParameterName)
        Else
          lstClauses.Add(
                          "[" & splParameter.ParameterName.Trim("@"c) & "] = " & splParameter.ParameterName)
        End If
      Next
      If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetDataSetLikeSort = New clsDsxCompanyTypes
            sdaDataAdapter.Fill(GetDataSetLikeSort, "xCompanyTypes")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw (New ApplicationException("clsDbxCompanyTypes.GetDataSet: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex))
    Finally
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed dataset holding the row with the given CompanyTypeID, or an empty
  ''' xCompanyTypes table when no row has that ID.
  ''' </summary>
  Friend Shared Function GetDataSet( _
                                      ByVal lngCompanyTypeID As Long _
                                      ) As clsDsxCompanyTypes
    Try
      Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID"
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetDataSet = New clsDsxCompanyTypes
            sdaDataAdapter.Fill(GetDataSet, "xCompanyTypes")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw (New ApplicationException("clsDbxCompanyTypes.GetDataSet: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex))
    Finally
    End Try
  End Function

  ''' <summary>
  ''' The key lookup of the ID overload of GetDataSet, with the optional checked sort appended after
  ''' the WHERE clause.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
                                        ByVal strOrderBy As String, _
                                        ByVal lngCompanyTypeID As Long _
                                        ) As clsDsxCompanyTypes
    Try
      Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy(strOrderBy))
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetDataSetSort = New clsDsxCompanyTypes
            sdaDataAdapter.Fill(GetDataSetSort, "xCompanyTypes")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw (New ApplicationException("clsDbxCompanyTypes.GetDataSet: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex))
    Finally
    End Try
  End Function

#End Region

#Region "Get Record Functions"

  ''' <summary>
  ''' Same query and result as GetDataSet by ID; a missing ID gives an empty table rather than
  ''' Nothing or an exception.
  ''' </summary>
  Friend Shared Function GetRecord( _
                                    ByVal lngCompanyTypeID As Long _
                                    ) As clsDsxCompanyTypes
    Try
      Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID"
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetRecord = New clsDsxCompanyTypes
            sdaDataAdapter.Fill(GetRecord, "xCompanyTypes")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw (New ApplicationException("clsDbxCompanyTypes.GetRecord: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex))
    Finally
    End Try
  End Function

  ''' <summary>
  ''' Builds its equality filter the same way as GetDataSet's parameter overload. Nothing limits the
  ''' result to one row, and with no parameters the whole table is returned.
  ''' </summary>
  Friend Shared Function GetRecord( _
                                  ByVal ParamArray aspParams() As SqlParameter _
                                  ) As clsDsxCompanyTypes
    Try
      Dim strSQL As String
      Dim splParameter As SqlParameter
      Dim lstClauses As New List(Of String)
      strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"
      For Each splParameter In aspParams
        If Not splParameter.ParameterName.StartsWith("@") Then _
           Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParameter.ParameterName)
        lstClauses.Add(
                        "[" & splParameter.ParameterName.Trim("@"c) & "] = " & splParameter.ParameterName)
      Next
      ' Clauses are joined with AND, so every given parameter must match for a row to be included.
      If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetRecord = New clsDsxCompanyTypes
            sdaDataAdapter.Fill(GetRecord, "xCompanyTypes")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw (New ApplicationException("clsDbxCompanyTypes.GetRecord: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex))
    Finally
    End Try
  End Function

  ''' <summary>
  ''' Uses the LIKE-for-strings filter of GetDataSetLike and returns all matching rows in a typed
  ''' dataset.
  ''' </summary>
  Friend Shared Function GetRecordLike( _
      ByVal ParamArray aspParams() As SqlParameter _
      ) As clsDsxCompanyTypes
    Try
      Dim strSQL As String
      Dim splParameter As SqlParameter
      Dim lstClauses As New List(Of String)
      strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"
      For Each splParameter In aspParams
        If Not splParameter.ParameterName.StartsWith("@") Then _
           Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParameter.ParameterName)
        If TypeOf splParameter.Value Is String Then
          lstClauses.Add(
                          "[" & splParameter.ParameterName.Trim("@"c) & "] LIKE " & splParameter.ParameterName)
        Else
          lstClauses.Add(
                          "[" & splParameter.ParameterName.Trim("@"c) & "] = " & splParameter.ParameterName)
        End If
      Next
      If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetRecordLike = New clsDsxCompanyTypes
            sdaDataAdapter.Fill(GetRecordLike, "xCompanyTypes")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw (New ApplicationException("clsDbxCompanyTypes.GetRecord: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex))
    Finally
    End Try
  End Function

#End Region

#Region "Get Data Row Functions"

  ''' <summary>
  ''' Returns the first row of the unfiltered table, read on the caller's connection, or Nothing
  ''' when the table is empty; with no ORDER BY, which row comes first is up to the server.
  ''' </summary>
  Friend Shared Function GetDataRow( _
                                    ByVal scConnection As SqlConnection _
                                    ) As clsDrxCompanyTypes
    ' Set before Try so that an empty result leaves Nothing as the return value.
    GetDataRow = Nothing
    Try
      Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"
      ' The connection is neither opened nor closed here. Fill opens a closed connection for the
      ' call and closes it again, and leaves an already open connection open for the caller.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          Using dtx As New clsDtxCompanyTypes
            ' The cast below succeeds only when the rows this table creates are
            ' clsDrxCompanyTypes; otherwise the InvalidCastException is wrapped like any other
            ' failure.
            sdaDataAdapter.Fill(dtx)
            ' Only row 0 is returned; any further rows are read and then dropped.
            If dtx.Rows.Count > 0 Then
              GetDataRow = CType(dtx.Rows(0), clsDbxCompanyTypes.clsDrxCompanyTypes)
            End If
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw (New ApplicationException("clsDbxCompanyTypes.GetDataRow: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex))
    Finally
    End Try
  End Function

  ''' <summary>
  ''' Uses the same equality filter as GetDataSet's parameter overload and returns only the first
  ''' matching row, or Nothing, on the caller's connection.
  ''' </summary>
  Friend Shared Function GetDataRow( _
                                    ByVal scConnection As SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlParameter _
                                    ) As clsDrxCompanyTypes
    GetDataRow = Nothing
    Try
      Dim strSQL As String
      Dim splParameter As SqlParameter
      Dim lstClauses As New List(Of String)
      strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"
      For Each splParameter In aspParams
        If Not splParameter.ParameterName.StartsWith("@") Then _
           Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParameter.ParameterName)
        lstClauses.Add(
                        "[" & splParameter.ParameterName.Trim("@"c) & "] = " & splParameter.ParameterName)
      Next
      If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          Using dtx As New clsDtxCompanyTypes
            sdaDataAdapter.Fill(dtx)
            If dtx.Rows.Count > 0 Then
              GetDataRow = CType(dtx.Rows(0), clsDbxCompanyTypes.clsDrxCompanyTypes)
            End If
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw (New ApplicationException("clsDbxCompanyTypes.GetDataRow: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex))
    Finally
    End Try
  End Function

  Friend Shared Function GetDataRowLike( _
                                    ByVal scConnection As SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlParameter _
                                    ) As clsDrxCompanyTypes
    GetDataRowLike = Nothing
    Try
      Dim strSQL As String
      Dim splParameter As SqlParameter
      Dim lstClauses As New List(Of String)
      strSQL = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes]"
      For Each splParameter In aspParams
        If Not splParameter.ParameterName.StartsWith("@") Then _
           Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParameter.ParameterName)
        If TypeOf splParameter.Value Is String Then
          lstClauses.Add(
                          "[" & splParameter.ParameterName.Trim("@"c) & "] LIKE " & splParameter.ParameterName)
        Else
          lstClauses.Add(
                          "[" & splParameter.ParameterName.Trim("@"c) & "] = " & splParameter.ParameterName)
        End If
      Next
      If lstClauses.Count > 0 Then strSQL &= " WHERE " & Join(lstClauses.ToArray, " AND ")

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          Using dtx As New clsDtxCompanyTypes
            sdaDataAdapter.Fill(dtx)
            If dtx.Rows.Count > 0 Then
              GetDataRowLike = CType(dtx.Rows(0), clsDbxCompanyTypes.clsDrxCompanyTypes)
            End If
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw (New ApplicationException("clsDbxCompanyTypes.GetDataRow: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex))
    Finally
    End Try
  End Function


  ''' <summary>
  ''' Looks up one row by key on the caller's connection; Nothing means no row has that
  ''' CompanyTypeID.
  ''' </summary>
  Friend Shared Function GetDataRow( _
                                    ByVal scConnection As SqlConnection, _
                                    ByVal lngCompanyTypeID As Long _
                                    ) As clsDrxCompanyTypes
    GetDataRow = Nothing
    Try
      ' The ID is the only filter here, so at most the rows sharing that ID are read, and the
      ' first of them is returned.
      Dim strSQL As String = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID"
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          Using dtx As New clsDtxCompanyTypes
            sdaDataAdapter.Fill(dtx)
            If dtx.Rows.Count > 0 Then
              GetDataRow = CType(dtx.Rows(0), clsDbxCompanyTypes.clsDrxCompanyTypes)
            End If
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw (New ApplicationException("clsDbxCompanyTypes.GetDataRow: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex))
    Finally
    End Try
  End Function

#End Region

#Region "Helper Functions"

  ''' <summary>
  ''' Only a comma-separated list of column names passes, each optionally dotted or bracketed and
  ''' optionally followed by ASC or DESC. "[CompanyTypeName] DESC, CompanyTypeID" is accepted,
  ''' while a quote, semicolon, dash, parenthesis or further word makes it throw. Null or empty
  ''' comes back unchanged; the sort callers leave out ORDER BY for a null or blank sort
  ''' expression.
  ''' </summary>
  Private Shared Function CheckOrderBy( _
                                       ByVal strOrderBy As String _
                                       ) As String
    ' Traced example: "x.[Company Type] asc" passes, because brackets may hold letters, digits,
    ' underscores and spaces, a dot may join names, and IgnoreCase accepts lower-case asc. Only
    ' Nothing and "" skip the test. A whitespace-only string is tested and fails because at least
    ' one name is required, though the shown callers never pass one.
    If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
      Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
    End If
    ' The accepted text is returned unchanged, not normalized, so callers append exactly what they
    ' were given.
    Return strOrderBy
  End Function

#End Region

End Class
