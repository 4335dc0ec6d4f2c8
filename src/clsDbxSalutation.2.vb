' Reads rows of the xSalutation table (SalutationID and SalutationName) into clsDrxSalutation,
' clsDtxSalutation or clsDsxSalutation objects through ADO.NET. Each Get method opens its own
' SqlConnection from g_strConnectionString and closes it before returning. The SELECT text can
' carry a WHERE clause, built either from caller-supplied SqlParameter names or from a fixed
' @SalutationID filter, and an ORDER BY clause that must first pass ValidateOrderBy. A
' SqlDataAdapter then fills the result. Row methods keep only the first returned row, or Nothing
' when there is none, while table and data set methods return every row. Failures other than
' ThreadAbortException reach the caller as an ApplicationException that names the table and holds
' the original exception as InnerException.
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxSalutation


#Region "Get Routines"

   ''' <summary>
   ''' Returns the caller's ORDER BY text unchanged when the whole string is a comma-separated list
   ''' of sort items, and throws ApplicationException otherwise. The result is concatenated straight
   ''' into the SQL text instead of being passed as a parameter, so this pattern is the only limit
   ''' on which sort text can reach the command.
   ''' </summary>
   Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
      ' One sort item is an optional table prefix ending in a dot, then a column name of word
      ' characters with optional square brackets, then optional whitespace and ASC or DESC. For
      ' example, both "[SalutationName] DESC" and "x.SalutationID asc" match, and IgnoreCase
      ' accepts any letter case in the keyword.
      Const strItem As String = "(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?"
      ' The ^ and $ anchors force the whole string to match, and whitespace is allowed at the ends
      ' and around commas. "SalutationName, SalutationID DESC" passes, while an empty string, a
      ' blank string or a trailing comma fails because every item needs at least one word
      ' character. Nothing is tested first so that Regex.IsMatch never receives a null input.
      If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strItem & "(\s*,\s*" & strItem & ")*\s*$", RegexOptions.IgnoreCase) Then
         ' The rejected text is placed in the message. When the argument is Nothing, the
         ' concatenation just leaves the tail empty.
         Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      End If
      Return strOrderBy
   End Function


   ''' <summary>
   ''' Runs an unfiltered SELECT and returns only the first row read, or Nothing when the table is
   ''' empty. There is no ORDER BY, so the server decides which row comes first.
   ''' </summary>
   Friend Shared Function GetDataRow() As clsDrxSalutation

      Dim drxReturn As clsDrxSalutation = Nothing

      Try
         Dim strSelect As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
         ' A new connection is used for every call. The Using block disposes it even when Open or
         ' Fill throws, so the explicit Close below runs only when everything succeeds.
         Using cn As New SqlClient.SqlConnection(g_strConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSelect, cn)
               ' 30 seconds is the limit for the query. A slower query raises an SqlException,
               ' which the general Catch below rewraps.
               cmd.CommandTimeout = 30
               Using da As New SqlClient.SqlDataAdapter(cmd)
                  Using dtx As New clsDtxSalutation
                     da.Fill(dtx)
                     ' Any rows after the first are discarded. With zero rows, drxReturn keeps its
                     ' initial Nothing, and that value is returned.
                     If dtx.Rows.Count > 0 Then drxReturn = dtx.Rows(0)
                  End Using
               End Using
            End Using
            cn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         ' ThreadAbortException is caught ahead of the general handler and rethrown as is, so an
         ' aborting thread is not reported as a data retrieval error.
         Throw
      Catch ex As Exception
         ' Every other failure becomes an ApplicationException that carries the original message
         ' and keeps the original exception as InnerException. Connection, SQL and parameter
         ' problems therefore all look the same to the caller.
         Throw New ApplicationException("clsDbxSalutation.GetDataRow: Error retrieving data from table ""xSalutation"": " _
                                          & ex.Message, ex)
      End Try

      Return drxReturn

   End Function


   Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxSalutation

      Dim drxReturn As clsDrxSalutation = Nothing

      Try
         Dim litems As New List(Of String)
         Dim strSelect As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
         For Each p As SqlClient.SqlParameter In aspParams
            ' The name is used twice: as the SQL placeholder, and with the @ removed as the
            ' bracketed column. A name without @ therefore cannot serve as a placeholder. The
            ' exception is thrown inside the Try, so the Catch below wraps it a second time.
            If Not p.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
            End If
            ' Trim("@"c) strips @ characters from both ends, so "@SalutationID" becomes the column
            ' [SalutationID]. The parameter name must therefore match a column of xSalutation, or
            ' the server rejects the query.
            litems.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
         Next
         ' Join is the Visual Basic Strings.Join. Testing the count first keeps a bare " WHERE "
         ' off the end of the query when no parameters were passed.
         If litems.Count > 0 Then strSelect &= " WHERE " & Join(litems.ToArray, " AND ")

         Using cn As New SqlClient.SqlConnection(g_strConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSelect, cn)
               cmd.CommandTimeout = 30
               ' The caller's own SqlParameter objects are attached to this command, so their
               ' values and types are sent exactly as the caller set them.
               cmd.Parameters.AddRange(aspParams)
               Using da As New SqlClient.SqlDataAdapter(cmd)
                  Using dtx As New clsDtxSalutation
                     da.Fill(dtx)
                     If dtx.Rows.Count > 0 Then drxReturn = dtx.Rows(0)
                  End Using
               End Using
            End Using
            cn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbxSalutation.GetDataRow: Error retrieving data from table ""xSalutation"": " _
                                          & ex.Message, ex)
      End Try

      Return drxReturn

   End Function


   Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxSalutation

      Dim drxReturn As clsDrxSalutation = Nothing

      Try
         Dim litems As New List(Of String)
         Dim strSelect As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
         For Each p As SqlClient.SqlParameter In aspParams
            If Not p.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
            End If
            ' The type of p.Value is checked while the SQL text is being built. A value of
            ' Nothing, DBNull or any non-string type falls through to an equality test.
            If TypeOf p.Value Is String Then
               litems.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
            Else
               litems.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            End If
         Next
         If litems.Count > 0 Then strSelect &= " WHERE " & Join(litems.ToArray, " AND ")

         Using cn As New SqlClient.SqlConnection(g_strConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSelect, cn)
               cmd.CommandTimeout = 30
               cmd.Parameters.AddRange(aspParams)
               Using da As New SqlClient.SqlDataAdapter(cmd)
                  Using dtx As New clsDtxSalutation
                     da.Fill(dtx)
                     If dtx.Rows.Count > 0 Then drxReturn = dtx.Rows(0)
                  End Using
               End Using
            End Using
            cn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbxSalutation.GetDataRow: Error retrieving data from table ""xSalutation"": " _
                                          & ex.Message, ex)
      End Try

      Return drxReturn

   End Function


   ''' <summary>
   ''' Filters on the given SalutationID and returns the first matching row, or Nothing when no row
   ''' has that ID.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal lngSalutationID As Long) As clsDrxSalutation

      Dim drxReturn As clsDrxSalutation = Nothing

      Try
         Dim strSelect As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] WHERE [SalutationID] = @SalutationID"
         Using cn As New SqlClient.SqlConnection(g_strConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSelect, cn)
               cmd.CommandTimeout = 30
               ' AddWithValue infers the SQL type from the Long argument, so the value is sent as
               ' a bigint parameter.
               cmd.Parameters.AddWithValue("@SalutationID", lngSalutationID)
               Using da As New SqlClient.SqlDataAdapter(cmd)
                  Using dtx As New clsDtxSalutation
                     da.Fill(dtx)
                     If dtx.Rows.Count > 0 Then drxReturn = dtx.Rows(0)
                  End Using
               End Using
            End Using
            cn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbxSalutation.GetDataRow: Error retrieving data from table ""xSalutation"": " _
                                          & ex.Message, ex)
      End Try

      Return drxReturn

   End Function


   ''' <summary>
   ''' Returns every row of the table, unordered, in a new clsDtxSalutation that the caller receives
   ''' and owns. An empty table still yields an empty object rather than Nothing.
   ''' </summary>
   Friend Shared Function GetDataTable() As clsDtxSalutation

      Dim dtxReturn As clsDtxSalutation

      Try
         Dim strSelect As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
         Using cn As New SqlClient.SqlConnection(g_strConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSelect, cn)
               cmd.CommandTimeout = 30
               Using da As New SqlClient.SqlDataAdapter(cmd)
                  ' Unlike the row methods, the table is not wrapped in Using, because it is the
                  ' return value and must stay usable after the adapter is disposed.
                  dtxReturn = New clsDtxSalutation
                  da.Fill(dtxReturn)
               End Using
            End Using
            cn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " _
                                          & ex.Message, ex)
      End Try

      Return dtxReturn

   End Function


   ''' <summary>
   ''' ValidateOrderBy runs while the SELECT text is being built, so sort text that fails validation
   ''' throws before any connection opens, and the Catch below wraps that exception. For example,
   ''' "SalutationName DESC" produces "... FROM [xSalutation] ORDER BY SalutationName DESC".
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtxSalutation

      Dim dtxReturn As clsDtxSalutation

      Try
         Dim strSelect As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] ORDER BY " & ValidateOrderBy(strOrderBy)
         Using cn As New SqlClient.SqlConnection(g_strConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSelect, cn)
               cmd.CommandTimeout = 30
               Using da As New SqlClient.SqlDataAdapter(cmd)
                  dtxReturn = New clsDtxSalutation
                  da.Fill(dtxReturn)
               End Using
            End Using
            cn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " _
                                          & ex.Message, ex)
      End Try

      Return dtxReturn

   End Function


   ''' <summary>
   ''' Builds the same AND-joined equality filter as the parameter form of GetDataRow, but returns
   ''' every matching row instead of only the first.
   ''' </summary>
   Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxSalutation

      Dim dtxReturn As clsDtxSalutation

      Try
         Dim litems As New List(Of String)
         Dim strSelect As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
         For Each p As SqlClient.SqlParameter In aspParams
            If Not p.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
            End If
            litems.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
         Next
         If litems.Count > 0 Then strSelect &= " WHERE " & Join(litems.ToArray, " AND ")

         Using cn As New SqlClient.SqlConnection(g_strConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSelect, cn)
               cmd.CommandTimeout = 30
               cmd.Parameters.AddRange(aspParams)
               Using da As New SqlClient.SqlDataAdapter(cmd)
                  dtxReturn = New clsDtxSalutation
                  da.Fill(dtxReturn)
               End Using
            End Using
            cn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " _
                                          & ex.Message, ex)
      End Try

      Return dtxReturn

   End Function


   ''' <summary>
   ''' Combines the equality filter built from the parameters with a validated sort. The WHERE
   ''' clause is appended first and the ORDER BY last, which is the order SQL grammar requires.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
                                          , ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                          As clsDtxSalutation

      Dim dtxReturn As clsDtxSalutation

      Try
         Dim litems As New List(Of String)
         Dim strSelect As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
         For Each p As SqlClient.SqlParameter In aspParams
            If Not p.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
            End If
            litems.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
         Next
         ' With no parameters, this step adds nothing, and the query reduces to the one built by
         ' the single-argument GetDataTableSort.
         If litems.Count > 0 Then strSelect &= " WHERE " & Join(litems.ToArray, " AND ")

         ' Validation happens after the parameter-name checks. A bad parameter name is therefore
         ' reported before a bad sort string when a call has both.
         strSelect &= " ORDER BY " & ValidateOrderBy(strOrderBy)
         Using cn As New SqlClient.SqlConnection(g_strConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSelect, cn)
               cmd.CommandTimeout = 30
               cmd.Parameters.AddRange(aspParams)
               Using da As New SqlClient.SqlDataAdapter(cmd)
                  dtxReturn = New clsDtxSalutation
                  da.Fill(dtxReturn)
               End Using
            End Using
            cn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " _
                                          & ex.Message, ex)
      End Try

      Return dtxReturn

   End Function


   ''' <summary>
   ''' Returns every matching row, using LIKE for parameters that hold a String value and = for all
   ''' others, as GetDataRowLike does.
   ''' </summary>
   Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxSalutation

      Dim dtxReturn As clsDtxSalutation

      Try
         Dim litems As New List(Of String)
         Dim strSelect As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
         For Each p As SqlClient.SqlParameter In aspParams
            If Not p.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
            End If
            ' Wildcards act only through the value. For example, a value of "Dr" without % matches
            ' only rows whose SalutationName is exactly "Dr".
            If TypeOf p.Value Is String Then
               litems.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
            Else
               litems.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            End If
         Next
         If litems.Count > 0 Then strSelect &= " WHERE " & Join(litems.ToArray, " AND ")

         Using cn As New SqlClient.SqlConnection(g_strConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSelect, cn)
               cmd.CommandTimeout = 30
               cmd.Parameters.AddRange(aspParams)
               Using da As New SqlClient.SqlDataAdapter(cmd)
                  dtxReturn = New clsDtxSalutation
                  da.Fill(dtxReturn)
               End Using
            End Using
            cn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " _
                                          & ex.Message, ex)
      End Try

      Return dtxReturn

   End Function


   Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String _
                                          , ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                          As clsDtxSalutation

      Dim dtxReturn As clsDtxSalutation

      Try
         Dim litems As New List(Of String)
         Dim strSelect As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
         For Each p As SqlClient.SqlParameter In aspParams
            If Not p.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
            End If
            If TypeOf p.Value Is String Then
               litems.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
            Else
               litems.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            End If
         Next
         If litems.Count > 0 Then strSelect &= " WHERE " & Join(litems.ToArray, " AND ")

         ' ORDER BY must follow the WHERE clause. Sort text is validated here, after the filter is
         ' built and before the connection opens.
         strSelect &= " ORDER BY " & ValidateOrderBy(strOrderBy)
         Using cn As New SqlClient.SqlConnection(g_strConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSelect, cn)
               cmd.CommandTimeout = 30
               cmd.Parameters.AddRange(aspParams)
               Using da As New SqlClient.SqlDataAdapter(cmd)
                  dtxReturn = New clsDtxSalutation
                  da.Fill(dtxReturn)
               End Using
            End Using
            cn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " _
                                          & ex.Message, ex)
      End Try

      Return dtxReturn

   End Function


   ''' <summary>
   ''' Returns a table holding the rows whose SalutationID equals the argument. When no row has that
   ''' ID, the table is empty rather than Nothing.
   ''' </summary>
   Friend Shared Function GetDataTable(ByVal lngSalutationID As Long) As clsDtxSalutation

      Dim dtxReturn As clsDtxSalutation

      Try
         Dim strSelect As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] WHERE [SalutationID] = @SalutationID"
         Using cn As New SqlClient.SqlConnection(g_strConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSelect, cn)
               cmd.CommandTimeout = 30
               cmd.Parameters.AddWithValue("@SalutationID", lngSalutationID)
               Using da As New SqlClient.SqlDataAdapter(cmd)
                  dtxReturn = New clsDtxSalutation
                  da.Fill(dtxReturn)
               End Using
            End Using
            cn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " _
                                          & ex.Message, ex)
      End Try

      Return dtxReturn

   End Function


   ''' <summary>
   ''' Filters on the given SalutationID and sorts by the validated sort text. The sort argument
   ''' comes first in the signature because the ID is not a ParamArray here.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
                                          , ByVal lngSalutationID As Long) As clsDtxSalutation

      Dim dtxReturn As clsDtxSalutation

      Try
         ' The fixed WHERE clause comes before the appended ORDER BY. Only the ID travels as a
         ' parameter, while the sort text is embedded after validation.
         Dim strSelect As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] WHERE [SalutationID] = @SalutationID ORDER BY " & ValidateOrderBy(strOrderBy)
         Using cn As New SqlClient.SqlConnection(g_strConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSelect, cn)
               cmd.CommandTimeout = 30
               cmd.Parameters.AddWithValue("@SalutationID", lngSalutationID)
               Using da As New SqlClient.SqlDataAdapter(cmd)
                  dtxReturn = New clsDtxSalutation
                  da.Fill(dtxReturn)
               End Using
            End Using
            cn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " _
                                          & ex.Message, ex)
      End Try

      Return dtxReturn

   End Function


   ''' <summary>
   ''' Fills a new clsDsxSalutation with every row of the table and returns it to the caller.
   ''' </summary>
   Friend Shared Function GetDataSet() As clsDsxSalutation

      Dim dsxReturn As clsDsxSalutation

      Try
         Dim strSelect As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
         Using cn As New SqlClient.SqlConnection(g_strConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSelect, cn)
               cmd.CommandTimeout = 30
               Using da As New SqlClient.SqlDataAdapter(cmd)
                  dsxReturn = New clsDsxSalutation
                  ' The source table name "xSalutation" sends the rows to the DataTable of that
                  ' name in the data set, so callers read them by that name rather than by the
                  ' adapter's default table name.
                  da.Fill(dsxReturn, "xSalutation")
               End Using
            End Using
            cn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " _
                                          & ex.Message, ex)
      End Try

      Return dsxReturn

   End Function


   ''' <summary>
   ''' Returns the whole table in a data set, sorted by sort text that ValidateOrderBy has accepted.
   ''' </summary>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsxSalutation

      Dim dsxReturn As clsDsxSalutation

      Try
         Dim strSelect As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] ORDER BY " & ValidateOrderBy(strOrderBy)
         Using cn As New SqlClient.SqlConnection(g_strConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSelect, cn)
               cmd.CommandTimeout = 30
               Using da As New SqlClient.SqlDataAdapter(cmd)
                  dsxReturn = New clsDsxSalutation
                  ' The same table name is used here as in the other data set methods, so every
                  ' data set result can be read the same way.
                  da.Fill(dsxReturn, "xSalutation")
               End Using
            End Using
            cn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " _
                                          & ex.Message, ex)
      End Try

      Return dsxReturn

   End Function


   ''' <summary>
   ''' Returns the rows that satisfy the AND-joined equality filter built from the parameters,
   ''' loaded into the xSalutation table of a new data set.
   ''' </summary>
   Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxSalutation

      Dim dsxReturn As clsDsxSalutation

      Try
         Dim litems As New List(Of String)
         Dim strSelect As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
         For Each p As SqlClient.SqlParameter In aspParams
            If Not p.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
            End If
            litems.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
         Next
         If litems.Count > 0 Then strSelect &= " WHERE " & Join(litems.ToArray, " AND ")

         Using cn As New SqlClient.SqlConnection(g_strConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSelect, cn)
               cmd.CommandTimeout = 30
               cmd.Parameters.AddRange(aspParams)
               Using da As New SqlClient.SqlDataAdapter(cmd)
                  dsxReturn = New clsDsxSalutation
                  da.Fill(dsxReturn, "xSalutation")
               End Using
            End Using
            cn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " _
                                          & ex.Message, ex)
      End Try

      Return dsxReturn

   End Function


   ''' <summary>
   ''' Returns rows filtered by parameter equality and sorted by the validated sort text, loaded
   ''' into a new data set. With no parameters, the result matches GetDataSetSort(strOrderBy).
   ''' </summary>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
                                          , ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                          As clsDsxSalutation

      Dim dsxReturn As clsDsxSalutation

      Try
         Dim litems As New List(Of String)
         Dim strSelect As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"
         For Each p As SqlClient.SqlParameter In aspParams
            If Not p.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
            End If
            litems.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
         Next
         If litems.Count > 0 Then strSelect &= " WHERE " & Join(litems.ToArray, " AND ")

         ' The sort is appended after any WHERE clause and is validated before the connection
         ' opens, so rejected sort text never reaches the server.
         strSelect &= " ORDER BY " & ValidateOrderBy(strOrderBy)
         Using cn As New SqlClient.SqlConnection(g_strConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSelect, cn)
               cmd.CommandTimeout = 30
               cmd.Parameters.AddRange(aspParams)
               Using da As New SqlClient.SqlDataAdapter(cmd)
                  dsxReturn = New clsDsxSalutation
                  da.Fill(dsxReturn, "xSalutation")
               End Using
            End Using
            cn.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " _
                                          & ex.Message, ex)
      End Try

      Return dsxReturn

   End Function

#End Region


End Class
