Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxDepartment

  ' Columns that a sort expression may name.
  Private Shared ReadOnly s_astrSortColumns() As String = {"DepartmentID", "DepartmentCode", "DepartmentName"}

  ' Checks that a sort expression only names known columns, each with an optional ASC or DESC.
  Private Shared Function ValidateOrderBy(strOrderBy As String) As String

    ' Each comma-separated item is checked on its own. The string is returned unchanged, so
    ' whatever passes goes into ORDER BY word for word. For example, "DepartmentCode DESC,
    ' [DepartmentName]" passes as two items.
    Dim strItem As String
    Dim astrWords() As String

    For Each strItem In strOrderBy.Split(","c)

      ' Empty entries are dropped, so repeated spaces are allowed and "DepartmentCode   DESC"
      ' still gives two words.
      astrWords = strItem.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)

      ' An empty or all-space item yields zero words and is rejected. This covers an empty sort
      ' string, a trailing comma and ",,". A third word after the direction is rejected too.
      If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
        Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
      End If

      ' Square brackets around the name are stripped before the lookup, and the match ignores
      ' case, so "[departmentname]" is accepted.
      If Not s_astrSortColumns.Contains(astrWords(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase) Then
        Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
      End If

      ' Only ASC or DESC, in any case, may follow the column name.
      If astrWords.Length = 2 AndAlso _
         Not String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) AndAlso _
         Not String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
        Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
      End If

    Next

    Return strOrderBy

  End Function

  '****************************
  '*** GET ITEMS FROM TABLE ***
  '****************************

  Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDsxDepartment

    ' Each parameter is also a filter. Its name without the '@' is taken as the column, and all
    ' filters are joined with AND. A SqlParameter can belong to only one command's parameter
    ' collection, so callers need fresh parameter objects for every call.
    Try

      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim alstrCriteria As New List(Of String)

      ' Define the base SQL query. 
      strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                  "FROM [xDepartment]"

      ' Add conditions for each specified parameter. 
      For Each spParam In aspParams

        ' The name check runs before the connection is opened, so a bad name fails without
        ' reaching the server. The general handler below wraps this exception.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Trim removes every leading and trailing '@', so "@DepartmentCode" gives
        ' "[DepartmentCode] = @DepartmentCode". The parameter name must therefore be the exact
        ' column name.
        alstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

      Next

      ' Add the criteria to the SQL query. 
      If alstrCriteria.Count > 0 Then
        ' With no parameters no WHERE is added, and every row in the table is returned.
        strSelect &= " WHERE " & String.Join(" AND ", alstrCriteria.ToArray)
      End If

      ' Define the SqlConnection instance. 
      Using sqlConn As New SqlConnection(g_strConnectionString)

        ' Open the database connection. 
        sqlConn.Open()

        ' Define the SqlCommand instance. 
        Using sqlCmd As New SqlCommand(strSelect, sqlConn)

          ' Set the SqlCommand properties. 
          sqlCmd.CommandTimeout = 30
          ' Add each parameter specified by the caller. 
          sqlCmd.Parameters.AddRange(aspParams)

          ' Define the SqlDataAdapter which defines the connection commands. 
          Using sdaData As New SqlDataAdapter(sqlCmd)

            ' Define the DataSet to contain the data. 
            GetDataSet = New clsDsxDepartment
            ' Fill the DataSet using the SqlDataAdapter. 
            sdaData.Fill(GetDataSet, "xDepartment")

          End Using

        End Using

        ' Close the database connection. 
        sqlConn.Close()

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Rethrown unchanged so a thread abort is not wrapped as an ApplicationException by the
      ' handler below.
      Throw

    Catch ex As Exception

      ' Any other failure reaches callers as an ApplicationException, with the original exception
      ' as InnerException. This includes the '@' check above.
      Throw New ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Filters the same way as GetDataSet, then appends a sort that has passed ValidateOrderBy.
  ''' ValidateOrderBy runs inside the Try, so an empty or rejected sort string also surfaces as an
  ''' ApplicationException.
  ''' </summary>
  Friend Shared Function GetDataSetSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsxDepartment

    Try

      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim alstrCriteria As New List(Of String)

      ' Define the base SQL query. 
      strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                  "FROM [xDepartment]"

      ' Add conditions for each specified parameter. 
      For Each spParam In aspParams

        ' Checked before the query string is finished, so no connection is opened for a bad name.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' The same name-to-column rule as in GetDataSet applies here.
        alstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

      Next

      ' Add the criteria to the SQL query. 
      If alstrCriteria.Count > 0 Then
        strSelect &= " WHERE " & String.Join(" AND ", alstrCriteria.ToArray)
      End If

      ' Add the Sort expression to the SQL query. 
      strSelect &= " ORDER BY " & ValidateOrderBy(strOrderBy)

      ' Define the SqlConnection instance. 
      Using sqlConn As New SqlConnection(g_strConnectionString)

        ' Open the database connection. 
        sqlConn.Open()

        ' Define the SqlCommand instance. 
        Using sqlCmd As New SqlCommand(strSelect, sqlConn)

          ' Set the SqlCommand properties. 
          sqlCmd.CommandTimeout = 30
          ' Add each parameter specified by the caller. 
          sqlCmd.Parameters.AddRange(aspParams)

          ' Define the SqlDataAdapter which defines the connection commands. 
          Using sdaData As New SqlDataAdapter(sqlCmd)

            ' Define the DataSet to contain the data. 
            GetDataSetSort = New clsDsxDepartment
            ' Fill the DataSet using the SqlDataAdapter. 
            sdaData.Fill(GetDataSetSort, "xDepartment")

          End Using

        End Using

        ' Close the database connection. 
        sqlConn.Close()

      End Using

    Catch ex As Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' String values are compared with LIKE, so the caller supplies any % or _ wildcards. A string
  ''' without wildcards matches much as equality would. Every other value, including Nothing and
  ''' DBNull, is compared with "=".
  ''' </summary>
  Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlParameter) As clsDsxDepartment

    Try

      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim alstrCriteria As New List(Of String)

      ' Define the base SQL query. 
      strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                  "FROM [xDepartment]"

      ' Add conditions for each specified parameter. 
      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' The choice depends on the runtime type of Value, not on SqlDbType. A numeric column
        ' given a string value is therefore compared with LIKE.
        If TypeOf spParam.Value Is String Then
          alstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          alstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      ' Add the criteria to the SQL query. 
      If alstrCriteria.Count > 0 Then
        strSelect &= " WHERE " & String.Join(" AND ", alstrCriteria.ToArray)
      End If

      ' Define the SqlConnection instance. 
      Using sqlConn As New SqlConnection(g_strConnectionString)

        ' Open the database connection. 
        sqlConn.Open()

        ' Define the SqlCommand instance. 
        Using sqlCmd As New SqlCommand(strSelect, sqlConn)

          ' Set the SqlCommand properties. 
          sqlCmd.CommandTimeout = 30
          ' Add each parameter specified by the caller. 
          sqlCmd.Parameters.AddRange(aspParams)

          ' Define the SqlDataAdapter which defines the connection commands. 
          Using sdaData As New SqlDataAdapter(sqlCmd)

            ' Define the DataSet to contain the data. 
            GetDataSetLike = New clsDsxDepartment
            ' Fill the DataSet using the SqlDataAdapter. 
            sdaData.Fill(GetDataSetLike, "xDepartment")

          End Using

        End Using

        ' Close the database connection. 
        sqlConn.Close()

      End Using

    Catch ex As Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Combines the LIKE filtering of GetDataSetLike with a sort checked by ValidateOrderBy.
  ''' Parameter objects must be fresh for each call, as in GetDataSet.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsxDepartment

    Try

      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim alstrCriteria As New List(Of String)

      ' Define the base SQL query. 
      strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                  "FROM [xDepartment]"

      ' Add conditions for each specified parameter. 
      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Strings get LIKE and other values get "=", as in GetDataSetLike.
        If TypeOf spParam.Value Is String Then
          alstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          alstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      ' Add the criteria to the SQL query. 
      If alstrCriteria.Count > 0 Then
        strSelect &= " WHERE " & String.Join(" AND ", alstrCriteria.ToArray)
      End If

      ' Add the Sort expression to the SQL query. 
      strSelect &= " ORDER BY " & ValidateOrderBy(strOrderBy)

      ' Define the SqlConnection instance. 
      Using sqlConn As New SqlConnection(g_strConnectionString)

        ' Open the database connection. 
        sqlConn.Open()

        ' Define the SqlCommand instance. 
        Using sqlCmd As New SqlCommand(strSelect, sqlConn)

          ' Set the SqlCommand properties. 
          sqlCmd.CommandTimeout = 30
          ' Add each parameter specified by the caller. 
          sqlCmd.Parameters.AddRange(aspParams)

          ' Define the SqlDataAdapter which defines the connection commands. 
          Using sdaData As New SqlDataAdapter(sqlCmd)

            ' Define the DataSet to contain the data. 
            GetDataSetLikeSort = New clsDsxDepartment
            ' Fill the DataSet using the SqlDataAdapter. 
            sdaData.Fill(GetDataSetLikeSort, "xDepartment")

          End Using

        End Using

        ' Close the database connection. 
        sqlConn.Close()

      End Using

    Catch ex As Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' A Long passed through AddWithValue is sent as a bigint parameter. When no row has this ID, the
  ''' result holds an empty xDepartment table.
  ''' </summary>
  Friend Shared Function GetDataSet(lngDepartmentID As Long) As clsDsxDepartment

    Try

      Dim strSelect As String

      ' Define the base SQL query. 
      strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                  "FROM [xDepartment] " & _
                  "WHERE [DepartmentID] = @DepartmentID"

      ' Define the SqlConnection instance. 
      Using sqlConn As New SqlConnection(g_strConnectionString)

        ' Open the database connection. 
        sqlConn.Open()

        ' Define the SqlCommand instance. 
        Using sqlCmd As New SqlCommand(strSelect, sqlConn)

          ' Set the SqlCommand properties. 
          sqlCmd.CommandTimeout = 30
          ' Add the required parameters. 
          sqlCmd.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)

          ' Define the SqlDataAdapter which defines the connection commands. 
          Using sdaData As New SqlDataAdapter(sqlCmd)

            ' Define the DataSet to contain the data. 
            GetDataSet = New clsDsxDepartment
            ' Fill the DataSet using the SqlDataAdapter. 
            sdaData.Fill(GetDataSet, "xDepartment")

          End Using

        End Using

        ' Close the database connection. 
        sqlConn.Close()

      End Using

    Catch ex As Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' The sort string is validated while the query text is built, before the connection opens, and
  ''' it comes first in the argument list.
  ''' </summary>
  Friend Shared Function GetDataSetSort(strOrderBy As String, lngDepartmentID As Long) As clsDsxDepartment

    Try

      Dim strSelect As String

      ' Define the base SQL query. 
      strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                  "FROM [xDepartment] " & _
                  "WHERE [DepartmentID] = @DepartmentID " & _
                  "ORDER BY " & ValidateOrderBy(strOrderBy)

      ' Define the SqlConnection instance. 
      Using sqlConn As New SqlConnection(g_strConnectionString)

        ' Open the database connection. 
        sqlConn.Open()

        ' Define the SqlCommand instance. 
        Using sqlCmd As New SqlCommand(strSelect, sqlConn)

          ' Set the SqlCommand properties. 
          sqlCmd.CommandTimeout = 30
          ' Add the required parameters. 
          sqlCmd.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)

          ' Define the SqlDataAdapter which defines the connection commands. 
          Using sdaData As New SqlDataAdapter(sqlCmd)

            ' Define the DataSet to contain the data. 
            GetDataSetSort = New clsDsxDepartment
            ' Fill the DataSet using the SqlDataAdapter. 
            sdaData.Fill(GetDataSetSort, "xDepartment")

          End Using

        End Using

        ' Close the database connection. 
        sqlConn.Close()

      End Using

    Catch ex As Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)

    End Try

  End Function

  '************************************
  '*** GET RECORD FROM TABLE BY KEY ***
  '************************************

  Friend Shared Function GetRecord(lngDepartmentID As Long) As clsDsxDepartment

    ' Runs the same query as GetDataSet(Long). The result is a DataSet, not a single row, and it
    ' is empty when the ID is not found.
    Try

      Dim strSelect As String

      ' Define the base SQL query. 
      strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                  "FROM [xDepartment] " & _
                  "WHERE [DepartmentID] = @DepartmentID"

      ' Define the SqlConnection instance. 
      Using sqlConn As New SqlConnection(g_strConnectionString)

        ' Open the database connection. 
        sqlConn.Open()

        ' Define the SqlCommand instance. 
        Using sqlCmd As New SqlCommand(strSelect, sqlConn)

          ' Set the SqlCommand properties. 
          sqlCmd.CommandTimeout = 30
          ' Add the required parameters.
          sqlCmd.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)

          ' Define the SqlDataAdapter instance. 
          Using sdaData As New SqlDataAdapter(sqlCmd)

            ' Define the DataSet which will contain the data. 
            GetRecord = New clsDsxDepartment
            ' Fill the DataSet. 
            sdaData.Fill(GetRecord, "xDepartment")

          End Using

        End Using

        ' Close the database connection. 
        sqlConn.Close()

      End Using

    Catch ex As Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbxDepartment.GetRecord: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)

    End Try

  End Function

  '**************************************
  '*** GET RECORD FROM TABLE BY QUERY ***
  '**************************************

  Friend Shared Function GetRecord(ParamArray aspParams() As SqlParameter) As clsDsxDepartment

    ' Every matching row is returned, because the query has no row limit. With no parameters the
    ' whole table is returned.
    Try

      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim alstrCriteria As New List(Of String)

      ' Define the base SQL query. 
      strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                  "FROM [xDepartment]"

      ' Add conditions for each specified parameter. 
      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        alstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

      Next

      ' Add the criteria to the SQL query. 
      If alstrCriteria.Count > 0 Then
        strSelect &= " WHERE " & String.Join(" AND ", alstrCriteria.ToArray)
      End If

      ' Define the SqlConnection instance. 
      Using sqlConn As New SqlConnection(g_strConnectionString)

        ' Open the database connection. 
        sqlConn.Open()

        ' Define the SqlCommand instance. 
        Using sqlCmd As New SqlCommand(strSelect, sqlConn)

          ' Set the SqlCommand properties. 
          sqlCmd.CommandTimeout = 30
          ' Add each parameter specified by the caller. 
          sqlCmd.Parameters.AddRange(aspParams)

          ' Define the SqlDataAdapter which defines the connection commands. 
          Using sdaData As New SqlDataAdapter(sqlCmd)

            ' Define the DataSet to contain the data. 
            GetRecord = New clsDsxDepartment
            ' Fill the DataSet using the SqlDataAdapter. 
            sdaData.Fill(GetRecord, "xDepartment")

          End Using

        End Using

        ' Close the database connection. 
        sqlConn.Close()

      End Using

    Catch ex As Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbxDepartment.GetRecord: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Uses the LIKE-for-strings rule of GetDataSetLike. Every matching row is returned, not only the
  ''' first.
  ''' </summary>
  Friend Shared Function GetRecordLike(ParamArray aspParams() As SqlParameter) As clsDsxDepartment

    Try

      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim alstrCriteria As New List(Of String)

      ' Define the base SQL query. 
      strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                  "FROM [xDepartment]"

      ' Add conditions for each specified parameter. 
      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        If TypeOf spParam.Value Is String Then
          alstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          alstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      ' Add the criteria to the SQL query. 
      If alstrCriteria.Count > 0 Then
        strSelect &= " WHERE " & String.Join(" AND ", alstrCriteria.ToArray)
      End If

      ' Define the SqlConnection instance. 
      Using sqlConn As New SqlConnection(g_strConnectionString)

        ' Open the database connection. 
        sqlConn.Open()

        ' Define the SqlCommand instance. 
        Using sqlCmd As New SqlCommand(strSelect, sqlConn)

          ' Set the SqlCommand properties. 
          sqlCmd.CommandTimeout = 30
          ' Add each parameter specified by the caller. 
          sqlCmd.Parameters.AddRange(aspParams)

          ' Define the SqlDataAdapter which defines the connection commands. 
          Using sdaData As New SqlDataAdapter(sqlCmd)

            ' Define the DataSet to contain the data. 
            GetRecordLike = New clsDsxDepartment
            ' Fill the DataSet using the SqlDataAdapter. 
            sdaData.Fill(GetRecordLike, "xDepartment")

          End Using

        End Using

        ' Close the database connection. 
        sqlConn.Close()

      End Using

    Catch ex As Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbxDepartment.GetRecord: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)

    End Try

  End Function

  '***********************************
  '*** GET A SINGLE ROW FROM TABLE ***
  '***********************************

  Friend Shared Function GetDataRow(scConnection As SqlConnection) As clsDrxDepartment

    ' Set before the Try so that an empty result returns Nothing. The caller owns the connection.
    ' Fill opens it if it is closed and closes it again afterwards, but leaves an already open
    ' connection open.
    GetDataRow = Nothing

    Try

      ' The query has neither WHERE nor ORDER BY, so which row comes back first is not defined.
      Dim strSelect As String

      ' Define the SQL query. 
      strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                  "FROM [xDepartment]"

      ' Define the SqlCommand instance. 
      Using sqlCmd As New SqlCommand(strSelect, scConnection)

        ' Set the SqlCommand properties. 
        sqlCmd.CommandTimeout = 30

        ' Define the SqlDataAdapter instance. 
        Using sdaData As New SqlDataAdapter(sqlCmd)

          ' Define the DataTable which will contain the data. 
          Using dtData As New clsDtxDepartment

            ' Fill the DataTable. 
            sdaData.Fill(dtData)

            ' Check that we got a row. 
            If dtData.Rows.Count > 0 Then GetDataRow = dtData.Rows(0)

          End Using

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbxDepartment.GetDataRow: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Only the first matching row is kept, and any further matches are discarded. When nothing
  ''' matches, the result is Nothing.
  ''' </summary>
  Friend Shared Function GetDataRow(scConnection As SqlConnection, ParamArray aspParams As SqlParameter()) As clsDrxDepartment

    GetDataRow = Nothing

    Try

      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim alstrCriteria As New List(Of String)

      ' Define the base SQL query. 
      strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                  "FROM [xDepartment]"

      ' Add conditions for each specified parameter. 
      For Each spParam In aspParams

        ' Checked before the command is built, so the caller's connection is not used for a bad
        ' name.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' The parameter name without the '@' must be the exact column name.
        alstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

      Next

      ' Add the criteria to the SQL query. 
      If alstrCriteria.Count > 0 Then
        strSelect &= " WHERE " & String.Join(" AND ", alstrCriteria.ToArray)
      End If

      ' Define the SqlCommand instance. 
      Using sqlCmd As New SqlCommand(strSelect, scConnection)

        ' Set the SqlCommand properties. 
        sqlCmd.CommandTimeout = 30
        ' Add each parameter specified by the caller. 
        sqlCmd.Parameters.AddRange(aspParams)

        ' Define the SqlDataAdapter instance. 
        Using sdaData As New SqlDataAdapter(sqlCmd)

          ' Define the DataTable which will contain the data. 
          Using dtData As New clsDtxDepartment

            ' Fill the DataTable. 
            sdaData.Fill(dtData)

            ' Check that we got a row. 
            If dtData.Rows.Count > 0 Then GetDataRow = dtData.Rows(0)

          End Using

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbxDepartment.GetDataRow: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)

    End Try

  End Function

  Friend Shared Function GetDataRowLike(scConnection As SqlConnection, ParamArray aspParams As SqlParameter()) As clsDrxDepartment

    ' Set before the Try so that no match returns Nothing.
    GetDataRowLike = Nothing

    Try

      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim alstrCriteria As New List(Of String)

      ' Define the base SQL query. 
      strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                  "FROM [xDepartment]"

      ' Add conditions for each specified parameter. 
      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Strings get LIKE and other values, including Nothing and DBNull, get "=". With several
        ' matches, which one comes first is not defined, because there is no ORDER BY.
        If TypeOf spParam.Value Is String Then
          alstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          alstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      ' Add the criteria to the SQL query. 
      If alstrCriteria.Count > 0 Then
        strSelect &= " WHERE " & String.Join(" AND ", alstrCriteria.ToArray)
      End If

      ' Define the SqlCommand instance. 
      Using sqlCmd As New SqlCommand(strSelect, scConnection)

        ' Set the SqlCommand properties. 
        sqlCmd.CommandTimeout = 30
        ' Add each parameter specified by the caller. 
        sqlCmd.Parameters.AddRange(aspParams)

        ' Define the SqlDataAdapter instance. 
        Using sdaData As New SqlDataAdapter(sqlCmd)

          ' Define the DataTable which will contain the data. 
          Using dtData As New clsDtxDepartment

            ' Fill the DataTable. 
            sdaData.Fill(dtData)

            ' Check that we got a row. 
            If dtData.Rows.Count > 0 Then GetDataRowLike = dtData.Rows(0)

          End Using

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbxDepartment.GetDataRow: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Returns Nothing when no row has this ID. The connection is handled as in the other GetDataRow
  ''' overloads: opened and closed by Fill only if it was closed.
  ''' </summary>
  Friend Shared Function GetDataRow(scConnection As SqlConnection, lngDepartmentID As Long) As clsDrxDepartment

    GetDataRow = Nothing

    Try

      Dim strSelect As String

      ' Define the base SQL query. 
      strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                  "FROM [xDepartment] " & _
                  "WHERE [DepartmentID] = @DepartmentID"

      ' Define the SqlCommand instance. 
      Using sqlCmd As New SqlCommand(strSelect, scConnection)

        ' Set the SqlCommand properties. 
        sqlCmd.CommandTimeout = 30
        ' Add the required parameters. 
        sqlCmd.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)

        ' Define the SqlDataAdapter instance. 
        Using sdaData As New SqlDataAdapter(sqlCmd)

          ' Define the DataTable which will contain the data. 
          Using dtData As New clsDtxDepartment

            ' Fill the DataTable. 
            sdaData.Fill(dtData)

            ' Check that we got a record. 
            If dtData.Rows.Count > 0 Then GetDataRow = dtData.Rows(0)

          End Using

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbxDepartment.GetDataRow: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)

    End Try

  End Function

  '**********************************
  '*** GET A DATATABLE FROM TABLE ***
  '**********************************

  Friend Shared Function GetDataTable(scConnection As SqlConnection) As clsDtxDepartment

    ' Returns the whole table in no defined order. It returns an empty table, not Nothing, when
    ' there are no rows.
    Try

      Dim strSelect As String

      ' Define the base SQL query. 
      strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                  "FROM [xDepartment]"

      ' Define the SqlCommand instance. 
      Using sqlCmd As New SqlCommand(strSelect, scConnection)

        ' Set the SqlCommand properties. 
        sqlCmd.CommandTimeout = 30

        ' Define the SqlDataAdapter instance. 
        Using sdaData As New SqlDataAdapter(sqlCmd)

          ' Define the DataTable which will contain the data. 
          GetDataTable = New clsDtxDepartment
          ' Fill the DataTable. 
          sdaData.Fill(GetDataTable)

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' The sort string comes before the connection in the argument list, the reverse of the other
  ''' overloads' order. It is validated before the command is created.
  ''' </summary>
  Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection) As clsDtxDepartment

    Try

      Dim strSelect As String

      ' Define the base SQL query. 
      strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                  "FROM [xDepartment] " & _
                  "ORDER BY " & ValidateOrderBy(strOrderBy)

      ' Define the SqlCommand instance. 
      Using sqlCmd As New SqlCommand(strSelect, scConnection)

        ' Set the SqlCommand properties. 
        sqlCmd.CommandTimeout = 30

        ' Define the SqlDataAdapter instance. 
        Using sdaData As New SqlDataAdapter(sqlCmd)

          ' Define the DataTable which will contain the data. 
          GetDataTableSort = New clsDtxDepartment
          ' Fill the DataTable.
          sdaData.Fill(GetDataTableSort)

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Filters by exact match only, with every parameter joined by AND. Parameter objects must be
  ''' fresh for each call because each one is added to this command's collection.
  ''' </summary>
  Friend Shared Function GetDataTable(scConnection As SqlConnection, ParamArray aspParams As SqlParameter()) As clsDtxDepartment

    Try

      Dim strSelect As String
      Dim spParam As SqlParameter
      Dim alstrCriteria As New List(Of String)

      ' Define the base SQL query. 
      strSelect = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                  "FROM [xDepartment]"

      ' Add conditions for each specified parameter. 
      For Each spParam In aspParams

        ' Checked before the command is built, so a bad name does not touch the caller's
        ' connection.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        alstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

      Next

      ' Add the criteria to the SQL query. 
      If alstrCriteria.Count > 0 Then
        strSelect &= " WHERE " & String.Join(" AND ", alstrCriteria.ToArray)
      End If

      ' Define the SqlCommand instance. 
      Using sqlCmd As New SqlCommand(strSelect, scConnection)

        ' Set the SqlCommand properties. 
        sqlCmd.CommandTimeout = 30
        ' Add each parameter specified by the caller. 
        sqlCmd.Parameters.AddRange(aspParams)

        ' Define the SqlDataAdapter instance. 
        Using sdaData As New SqlDataAdapter(sqlCmd)

          ' Define the DataTable which will contain the data. 
          GetDataTable = New clsDtxDepartment
          ' Fill the DataTable.
          sdaData.Fill(GetDataTable)

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException

      ' Rethrown unchanged so a thread abort keeps its type.
      Throw

    Catch ex As Exception

      ' Both the name check and any database error reach callers as an ApplicationException that
      ' wraps the original.
      Throw New ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)

    End Try

  End Function

End Class
