Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuoteSection

#Region "Helper functions"

  ' Checks that an ORDER BY clause holds only column names with an optional sort direction.
  Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
    ' One item is a name in optional square brackets, optionally dotted into parts, then an
    ' optional ASC or DESC. For example "[qQuoteSection].[QuoteID] DESC, QuoteSectionCode" passes,
    ' while "QuoteID;" or "QuoteID + 1" fails.
    Dim strItem As String = "\[?\w+\]?(\.\[?\w+\]?)*(\s+(ASC|DESC))?"
    ' The whole string must be one or more such items separated by commas. A null, empty or
    ' all-blank value fails, because each item needs at least one word character. IgnoreCase lets
    ' "asc" and "desc" through.
    If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*" & strItem & "(\s*,\s*" & strItem & ")*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
      Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
    End If
    ' The text is returned unchanged, surrounding spaces included, so callers must use this return
    ' value rather than a cleaned copy.
    Return strOrderBy
  End Function

#Region "GetDataRow"

  ''' <summary>
  ''' Returns the first row whose columns equal every given parameter, or Nothing when none match.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrqQuoteSection
    Dim drq As clsDrqQuoteSection = Nothing

    Try ' to get the specified data row from the "qQuoteSection" table.
      Dim strSQL As String
      Dim asWheres As New List(Of String)
      Dim spParam As SqlParameter

      ' Set the base SELECT statement to get all fields from the "qQuoteSection" table.
      strSQL = "SELECT " & _
               "[QuoteSectionID], " & _
               "[QuoteID], " & _
               "[QuoteSectionDesc], " & _
               "[QuoteSectionSubTotal], " & _
               "[QuoteSectionCode], " & _
               "[HideQuoteItemPrice] " & _
               "FROM [qQuoteSection]"

      ' Add the WHERE statements.
      For Each spParam In aspParams
        ' Every parameter name must begin with '@'. The name serves both as the SQL placeholder
        ' and, once stripped, as the column to compare.
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' The column name is the parameter name with its '@' removed. For example, "@QuoteID"
          ' becomes "[QuoteID] = @QuoteID". A name that is not a column of qQuoteSection fails on
          ' the server and surfaces through the catch below.
          asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      ' All conditions are joined with AND, so a row must match every parameter. With no
      ' parameters there is no WHERE clause and every row is read.
      If asWheres.Count > 0 Then strSQL &= " WHERE " & Join(asWheres.ToArray, " AND ")

      ' Fill the data set.
      Using cnn As New SqlConnection(g_strConnectionString)
        cnn.Open()

        Using cmd As New SqlCommand(strSQL, cnn)
          ' 30 seconds, the same value as the SqlCommand default.
          cmd.CommandTimeout = 30
          ' The caller's parameter objects become part of this command's collection. ADO.NET
          ' rejects a SqlParameter already held by another command's collection, so every call
          ' needs fresh parameter objects.
          cmd.Parameters.AddRange(aspParams)

          Using da As New SqlDataAdapter(cmd)
            Using dt As New clsDtqQuoteSection
              da.Fill(dt)
              ' Only the first row is kept. When several rows match there is no ORDER BY, so which
              ' row comes first is not fixed. Nothing is returned when no row matches.
              If dt.Rows.Count > 0 Then drq = dt.Rows(0)
            End Using
          End Using
        End Using

        ' The Using block disposes the connection even when an exception skips this Close.
        cnn.Close()
      End Using

    Catch te As System.Threading.ThreadAbortException
      ' This handler comes before the general one, so an abort is rethrown as is instead of being
      ' wrapped into an ApplicationException.
      Throw  ' to maintain thread abort.
    Catch ex As Exception
      ' Any failure, including an open or timeout error, is rewrapped with the method name, and
      ' the cause is kept as the inner exception.
      Throw New ApplicationException("clsDbqQuoteSection.GetDataRow: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
    End Try

    Return drq
  End Function

  ''' <summary>
  ''' Returns the first row matching every parameter, with strings compared by pattern and other
  ''' values by equality, or Nothing when none match.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrqQuoteSection
    Dim drq As clsDrqQuoteSection = Nothing

    Try ' to get the specified data row from the "qQuoteSection" table.
      Dim strSQL As String
      Dim asWheres As New List(Of String)
      Dim spParam As SqlParameter

      ' Set the base SELECT statement to get all fields from the "qQuoteSection" table.
      strSQL = "SELECT " & _
               "[QuoteSectionID], " & _
               "[QuoteID], " & _
               "[QuoteSectionDesc], " & _
               "[QuoteSectionSubTotal], " & _
               "[QuoteSectionCode], " & _
               "[HideQuoteItemPrice] " & _
               "FROM [qQuoteSection]"

      ' Add the WHERE statements.
      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' Only String values are compared with LIKE, so the caller puts wildcards in the value;
          ' for example "AB%" matches codes starting with AB. Every other value type, numbers and
          ' booleans included, is compared with "=".
          If TypeOf spParam.Value Is String Then
            asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
          Else
            asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
          End If
        End If
      Next
      If asWheres.Count > 0 Then strSQL &= " WHERE " & Join(asWheres.ToArray, " AND ")

      ' Fill the data set.
      Using cnn As New SqlConnection(g_strConnectionString)
        cnn.Open()

        Using cmd As New SqlCommand(strSQL, cnn)
          cmd.CommandTimeout = 30
          cmd.Parameters.AddRange(aspParams)

          Using da As New SqlDataAdapter(cmd)
            Using dt As New clsDtqQuoteSection
              da.Fill(dt)
              ' As with the exact-match form, only the first row is kept and Nothing is returned
              ' when no row matches.
              If dt.Rows.Count > 0 Then drq = dt.Rows(0)
            End Using
          End Using
        End Using

        cnn.Close()
      End Using

    Catch te As System.Threading.ThreadAbortException
      Throw  ' to maintain thread abort.
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteSection.GetDataRow: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
    End Try

    Return drq
  End Function

  ''' <summary>
  ''' Returns the row with the given QuoteSectionID, or Nothing when there is none.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal lngQuoteSectionID As Int64) As clsDrqQuoteSection
    Dim drq As clsDrqQuoteSection = Nothing

    Try ' to get the specified data row from the "qQuoteSection" table.
      Dim strSQL As String

      ' Set the base Select statement to get all fields from the "qQuoteSection" table.
      strSQL = "SELECT " & _
               "[QuoteSectionID], " & _
               "[QuoteID], " & _
               "[QuoteSectionDesc], " & _
               "[QuoteSectionSubTotal], " & _
               "[QuoteSectionCode], " & _
               "[HideQuoteItemPrice] " & _
               "FROM [qQuoteSection] " & _
               "WHERE [QuoteSectionID] = @QuoteSectionID"

      ' Fill the data set.
      Using cnn As New SqlConnection(g_strConnectionString)
        cnn.Open()

        Using cmd As New SqlCommand(strSQL, cnn)
          cmd.CommandTimeout = 30
          ' AddWithValue infers BigInt from the Int64 argument.
          cmd.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)

          Using da As New SqlDataAdapter(cmd)
            Using dt As New clsDtqQuoteSection
              da.Fill(dt)
              If dt.Rows.Count > 0 Then drq = dt.Rows(0)
            End Using
          End Using
        End Using

        cnn.Close()
      End Using

    Catch te As System.Threading.ThreadAbortException
      Throw  ' to maintain thread abort.
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteSection.GetDataRow: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
    End Try

    Return drq
  End Function

#End Region

#Region "GetDataTable"

  ''' <summary>
  ''' Returns every row of qQuoteSection in no guaranteed order. The table is empty, not Nothing,
  ''' when there are no rows.
  ''' </summary>
  Friend Shared Function GetDataTable() As clsDtqQuoteSection
    Try ' to get all data from the "qQuoteSection" table.
      Dim dt As clsDtqQuoteSection
      Dim strSQL As String

      ' Set the base Select statement to get all fields from the "qQuoteSection" table.
      strSQL = "SELECT " & _
               "[QuoteSectionID], " & _
               "[QuoteID], " & _
               "[QuoteSectionDesc], " & _
               "[QuoteSectionSubTotal], " & _
               "[QuoteSectionCode], " & _
               "[HideQuoteItemPrice] " & _
               "FROM [qQuoteSection]"

      ' Fill the data set.
      Using cnn As New SqlConnection(g_strConnectionString)
        cnn.Open()

        Using cmd As New SqlCommand(strSQL, cnn)
          cmd.CommandTimeout = 30

          Using da As New SqlDataAdapter(cmd)
            dt = New clsDtqQuoteSection
            da.Fill(dt)
          End Using
        End Using

        cnn.Close()
      End Using

      Return dt

    Catch te As System.Threading.ThreadAbortException
      Throw  ' to maintain thread abort.
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns every row sorted by strOrderBy. The clause is checked while the query is built, so an
  ''' invalid clause throws before any connection opens.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtqQuoteSection
    Try ' to get all data from the "qQuoteSection" table ordered by the "strOrderBy".
      Dim dt As clsDtqQuoteSection
      Dim strSQL As String

      ' Set the base SELECT statement to get all fields from the "qQuoteSection" table ordered by the "strOrderBy".
      strSQL = "SELECT " & _
               "[QuoteSectionID], " & _
               "[QuoteID], " & _
               "[QuoteSectionDesc], " & _
               "[QuoteSectionSubTotal], " & _
               "[QuoteSectionCode], " & _
               "[HideQuoteItemPrice] " & _
               "FROM [qQuoteSection] " & _
               "ORDER BY " & SafeOrderBy(strOrderBy)

      ' Fill the data set.
      Using cnn As New SqlConnection(g_strConnectionString)
        cnn.Open()

        Using cmd As New SqlCommand(strSQL, cnn)
          cmd.CommandTimeout = 30

          Using da As New SqlDataAdapter(cmd)
            dt = New clsDtqQuoteSection
            da.Fill(dt)
          End Using
        End Using

        cnn.Close()
      End Using

      Return dt

    Catch te As System.Threading.ThreadAbortException
      Throw  ' to maintain thread abort.
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns every row whose columns equal all the given parameters. With no arguments, the call
  ''' goes to the parameterless overload instead.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuoteSection
    Try ' to get all data from the "qQuoteSection" table.
      Dim dt As clsDtqQuoteSection
      Dim strSQL As String
      Dim asWheres As New List(Of String)
      Dim spParam As SqlParameter

      ' Set the base SELECT statement to get all fields from the "qQuoteSection" table.
      strSQL = "SELECT " & _
               "[QuoteSectionID], " & _
               "[QuoteID], " & _
               "[QuoteSectionDesc], " & _
               "[QuoteSectionSubTotal], " & _
               "[QuoteSectionCode], " & _
               "[HideQuoteItemPrice] " & _
               "FROM [qQuoteSection]"

      ' Add the WHERE statements.
      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If asWheres.Count > 0 Then strSQL &= " WHERE " & Join(asWheres.ToArray, " AND ")

      ' Fill the data set.
      Using cnn As New SqlConnection(g_strConnectionString)
        cnn.Open()

        Using cmd As New SqlCommand(strSQL, cnn)
          cmd.CommandTimeout = 30
          cmd.Parameters.AddRange(aspParams)

          Using da As New SqlDataAdapter(cmd)
            dt = New clsDtqQuoteSection
            da.Fill(dt)
          End Using
        End Using

        cnn.Close()
      End Using

      Return dt

    Catch te As System.Threading.ThreadAbortException
      Throw  ' to maintain thread abort.
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Like the exact-match filter above, with the rows sorted by strOrderBy. An invalid clause
  ''' throws inside the Try and arrives wrapped by the catch below.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuoteSection
    Try ' to get all data from the "qQuoteSection" table ordered by the "strOrderBy" having fields that match the specified parameters.
      Dim dt As clsDtqQuoteSection
      Dim strSQL As String
      Dim asWheres As New List(Of String)
      Dim spParam As SqlParameter

      ' Set the base SELECT statement to get all fields from the "qQuoteSection" table having fields that match the specified parameters.
      strSQL = "SELECT " & _
               "[QuoteSectionID], " & _
               "[QuoteID], " & _
               "[QuoteSectionDesc], " & _
               "[QuoteSectionSubTotal], " & _
               "[QuoteSectionCode], " & _
               "[HideQuoteItemPrice] " & _
               "FROM [qQuoteSection]"

      ' Add the WHERE statements.
      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      ' The WHERE clause has to be in place before the ORDER BY is appended, because SQL accepts
      ' only that order.
      If asWheres.Count > 0 Then strSQL &= " WHERE " & Join(asWheres.ToArray, " AND ")

      ' Add the ORDER BY statement.
      strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

      ' Fill the data set.
      Using cnn As New SqlConnection(g_strConnectionString)
        cnn.Open()

        Using cmd As New SqlCommand(strSQL, cnn)
          cmd.CommandTimeout = 30
          cmd.Parameters.AddRange(aspParams)

          Using da As New SqlDataAdapter(cmd)
            dt = New clsDtqQuoteSection
            da.Fill(dt)
          End Using
        End Using

        cnn.Close()
      End Using

      Return dt

    Catch te As System.Threading.ThreadAbortException
      Throw  ' to maintain thread abort.
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns every row matching all the parameters, with strings compared by LIKE and other values
  ''' by "=".
  ''' </summary>
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuoteSection
    Try ' to get all data from the "qQuoteSection" table.
      Dim dt As clsDtqQuoteSection
      Dim strSQL As String
      Dim asWheres As New List(Of String)
      Dim spParam As SqlParameter

      ' Set the base SELECT statement to get all fields from the "qQuoteSection" table.
      strSQL = "SELECT " & _
               "[QuoteSectionID], " & _
               "[QuoteID], " & _
               "[QuoteSectionDesc], " & _
               "[QuoteSectionSubTotal], " & _
               "[QuoteSectionCode], " & _
               "[HideQuoteItemPrice] " & _
               "FROM [qQuoteSection]"

      ' Add the WHERE statements.
      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          If TypeOf spParam.Value Is String Then
            asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
          Else
            asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
          End If
        End If
      Next
      If asWheres.Count > 0 Then strSQL &= " WHERE " & Join(asWheres.ToArray, " AND ")

      ' Fill the data set.
      Using cnn As New SqlConnection(g_strConnectionString)
        cnn.Open()

        Using cmd As New SqlCommand(strSQL, cnn)
          cmd.CommandTimeout = 30
          cmd.Parameters.AddRange(aspParams)

          Using da As New SqlDataAdapter(cmd)
            dt = New clsDtqQuoteSection
            da.Fill(dt)
          End Using
        End Using

        cnn.Close()
      End Using

      Return dt

    Catch te As System.Threading.ThreadAbortException
      Throw  ' to maintain thread abort.
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' The pattern filter of GetDataTableLike, with the rows sorted by strOrderBy.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtqQuoteSection
    Try ' to get all data from the "qQuoteSection" table ordered by the "strOrderBy" having fields that match the specified parameters.
      Dim dt As clsDtqQuoteSection
      Dim strSQL As String
      Dim asWheres As New List(Of String)
      Dim spParam As SqlParameter

      ' Set the base SELECT statement to get all fields from the "qQuoteSection" table having fields that match the specified parameters.
      strSQL = "SELECT " & _
               "[QuoteSectionID], " & _
               "[QuoteID], " & _
               "[QuoteSectionDesc], " & _
               "[QuoteSectionSubTotal], " & _
               "[QuoteSectionCode], " & _
               "[HideQuoteItemPrice] " & _
               "FROM [qQuoteSection]"

      ' Add the WHERE statements.
      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          If TypeOf spParam.Value Is String Then
            asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
          Else
            asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
          End If
        End If
      Next
      ' As above, WHERE is appended first and ORDER BY after it.
      If asWheres.Count > 0 Then strSQL &= " WHERE " & Join(asWheres.ToArray, " AND ")

      ' Add the ORDER BY statement.
      strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

      ' Fill the data set.
      Using cnn As New SqlConnection(g_strConnectionString)
        cnn.Open()

        Using cmd As New SqlCommand(strSQL, cnn)
          cmd.CommandTimeout = 30
          cmd.Parameters.AddRange(aspParams)

          Using da As New SqlDataAdapter(cmd)
            dt = New clsDtqQuoteSection
            da.Fill(dt)
          End Using
        End Using

        cnn.Close()
      End Using

      Return dt

    Catch te As System.Threading.ThreadAbortException
      Throw  ' to maintain thread abort.
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns a table holding the rows with the given QuoteSectionID. It is empty when there is no
  ''' match.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal lngQuoteSectionID As Int64) As clsDtqQuoteSection
    Try ' to get the data from the "qQuoteSection" table having the specified quote section ID.
      Dim dt As clsDtqQuoteSection
      Dim strSQL As String

      ' Set the base SELECT statement to get all fields from the "qQuoteSection" table having the specified quote section ID.
      strSQL = "SELECT " & _
               "[QuoteSectionID], " & _
               "[QuoteID], " & _
               "[QuoteSectionDesc], " & _
               "[QuoteSectionSubTotal], " & _
               "[QuoteSectionCode], " & _
               "[HideQuoteItemPrice] " & _
               "FROM [qQuoteSection] " & _
               "WHERE [QuoteSectionID] = @QuoteSectionID"

      ' Fill the data set.
      Using cnn As New SqlConnection(g_strConnectionString)
        cnn.Open()

        Using cmd As New SqlCommand(strSQL, cnn)
          cmd.CommandTimeout = 30
          cmd.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)

          Using da As New SqlDataAdapter(cmd)
            dt = New clsDtqQuoteSection
            da.Fill(dt)
          End Using
        End Using

        cnn.Close()
      End Using

      Return dt

    Catch te As System.Threading.ThreadAbortException
      Throw  ' to maintain thread abort.
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' The single-ID filter, with the result sorted by strOrderBy.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngQuoteSectionID As Int64) As clsDtqQuoteSection
    Try ' to get all data from the "qQuoteSection" table ordered by the "strOrderBy" having fields that match the specified parameters.
      Dim dt As clsDtqQuoteSection
      Dim strSQL As String

      ' Set the base SELECT statement to get all fields from the "qQuoteSection" table having fields that match the specified parameters.
      strSQL = "SELECT " & _
               "[QuoteSectionID], " & _
               "[QuoteID], " & _
               "[QuoteSectionDesc], " & _
               "[QuoteSectionSubTotal], " & _
               "[QuoteSectionCode], " & _
               "[HideQuoteItemPrice] " & _
               "FROM [qQuoteSection] " & _
               "WHERE [QuoteSectionID] = @QuoteSectionID " & _
               "ORDER BY " & SafeOrderBy(strOrderBy)

      ' Fill the data set.
      Using cnn As New SqlConnection(g_strConnectionString)
        cnn.Open()

        Using cmd As New SqlCommand(strSQL, cnn)
          cmd.CommandTimeout = 30
          cmd.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)

          Using da As New SqlDataAdapter(cmd)
            dt = New clsDtqQuoteSection
            da.Fill(dt)
          End Using
        End Using

        cnn.Close()
      End Using

      Return dt

    Catch te As System.Threading.ThreadAbortException
      Throw  ' to maintain thread abort.
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteSection.GetDataTable: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
    End Try
  End Function

#End Region

#Region "GetDataSet"

  ''' <summary>
  ''' Returns a data set holding every row in its "qQuoteSection" table.
  ''' </summary>
  Friend Shared Function GetDataSet() As clsDsqQuoteSection
    Try ' to get all data from the "qQuoteSection" table.
      Dim ds As clsDsqQuoteSection
      Dim strSQL As String

      ' Set the base SELECT statement to get all fields from the "qQuoteSection" table.
      strSQL = "SELECT " & _
               "[QuoteSectionID], " & _
               "[QuoteID], " & _
               "[QuoteSectionDesc], " & _
               "[QuoteSectionSubTotal], " & _
               "[QuoteSectionCode], " & _
               "[HideQuoteItemPrice] " & _
               "FROM [qQuoteSection]"

      ' Fill the data set.
      Using cnn As New SqlConnection(g_strConnectionString)
        cnn.Open()

        Using cmd As New SqlCommand(strSQL, cnn)
          cmd.CommandTimeout = 30

          Using da As New SqlDataAdapter(cmd)
            ds = New clsDsqQuoteSection
            ' The rows go into the data set table named "qQuoteSection". If the data set has no
            ' table by that name, the adapter creates one, so the name must match the typed table
            ' for its schema to apply.
            da.Fill(ds, "qQuoteSection")
          End Using
        End Using

        cnn.Close()
      End Using

      Return ds

    Catch te As System.Threading.ThreadAbortException
      Throw  ' to maintain thread abort.
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns a data set of every row sorted by strOrderBy. The clause is checked before the
  ''' connection opens.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsqQuoteSection
    Try ' to get all data from the "qQuoteSection" table ordered by the Order By string.
      Dim ds As clsDsqQuoteSection
      Dim strSQL As String

      ' Set the base SELECT statement to get all fields from the "qQuoteSection" table ordered by the Order By string.
      strSQL = "SELECT " & _
               "[QuoteSectionID], " & _
               "[QuoteID], " & _
               "[QuoteSectionDesc], " & _
               "[QuoteSectionSubTotal], " & _
               "[QuoteSectionCode], " & _
               "[HideQuoteItemPrice] " & _
               "FROM [qQuoteSection] " & _
               "ORDER BY " & SafeOrderBy(strOrderBy)

      ' Fill the data set.
      Using cnn As New SqlConnection(g_strConnectionString)
        cnn.Open()

        Using cmd As New SqlCommand(strSQL, cnn)
          cmd.CommandTimeout = 30

          Using da As New SqlDataAdapter(cmd)
            ds = New clsDsqQuoteSection
            da.Fill(ds, "qQuoteSection")
          End Using
        End Using

        cnn.Close()
      End Using

      Return ds

    Catch te As System.Threading.ThreadAbortException
      Throw  ' to maintain thread abort.
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns a data set of the rows whose columns equal every given parameter, or of all rows when
  ''' none are given.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteSection
    Try ' to get the specified data from the "qQuoteSection" table.
      Dim ds As clsDsqQuoteSection
      Dim strSQL As String
      Dim asWheres As New List(Of String)
      Dim spParam As SqlParameter

      ' Set the base SELECT statement to get all fields from the "qQuoteSection" table.
      strSQL = "SELECT " & _
               "[QuoteSectionID], " & _
               "[QuoteID], " & _
               "[QuoteSectionDesc], " & _
               "[QuoteSectionSubTotal], " & _
               "[QuoteSectionCode], " & _
               "[HideQuoteItemPrice] " & _
               "FROM [qQuoteSection]"

      ' Add the WHERE statements.
      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If asWheres.Count > 0 Then strSQL &= " WHERE " & Join(asWheres.ToArray, " AND ")

      ' Fill the data set.
      Using cnn As New SqlConnection(g_strConnectionString)
        cnn.Open()

        Using cmd As New SqlCommand(strSQL, cnn)
          cmd.CommandTimeout = 30
          cmd.Parameters.AddRange(aspParams)

          Using da As New SqlDataAdapter(cmd)
            ds = New clsDsqQuoteSection
            da.Fill(ds, "qQuoteSection")
          End Using
        End Using

        cnn.Close()
      End Using

      Return ds

    Catch te As System.Threading.ThreadAbortException
      Throw  ' to maintain thread abort.
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' The exact-match filter of GetDataSet, with the rows sorted by strOrderBy.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteSection
    Try ' to get the specified data from the "qQuoteSection" table ordered by the Order By string.
      Dim ds As clsDsqQuoteSection
      Dim strSQL As String
      Dim asWheres As New List(Of String)
      Dim spParam As SqlParameter

      ' Set the base SELECT statement to get all fields from the "qQuoteSection" table.
      strSQL = "SELECT " & _
               "[QuoteSectionID], " & _
               "[QuoteID], " & _
               "[QuoteSectionDesc], " & _
               "[QuoteSectionSubTotal], " & _
               "[QuoteSectionCode], " & _
               "[HideQuoteItemPrice] " & _
               "FROM [qQuoteSection]"

      ' Add the WHERE statements.
      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          asWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If asWheres.Count > 0 Then strSQL &= " WHERE " & Join(asWheres.ToArray, " AND ")

      ' Add the ORDER BY statement.
      strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

      ' Fill the data set.
      Using cnn As New SqlConnection(g_strConnectionString)
        cnn.Open()

        Using cmd As New SqlCommand(strSQL, cnn)
          cmd.CommandTimeout = 30
          cmd.Parameters.AddRange(aspParams)

          Using da As New SqlDataAdapter(cmd)
            ds = New clsDsqQuoteSection
            da.Fill(ds, "qQuoteSection")
          End Using
        End Using

        cnn.Close()
      End Using

      Return ds

    Catch te As System.Threading.ThreadAbortException
      Throw  ' to maintain thread abort.
    Catch ex As Exception
      Throw New ApplicationException("clsDbqQuoteSection.GetDataSet: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)
    End Try
  End Function

#End Region

#End Region

End Class
