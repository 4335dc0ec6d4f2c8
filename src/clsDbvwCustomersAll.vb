''' <summary>
''' Reads the vwCustomersAll view through SqlClient and returns the result as the first typed row,
''' as a typed table or as a typed DataSet. Each reader comes in three kinds: one opens its own
''' connection from g_strConnectionString, one runs on a connection the caller passes in, and one
''' runs on a caller's connection inside a caller's transaction. Every reader sends the same
''' eight-column SELECT. It can add a WHERE clause built from SqlParameters whose names, without the
''' @, are column names, joined with AND and compared with = or, in the Like variants for string
''' values, with LIKE. It can also add an ORDER BY that OrderByClause has checked against the nested
''' typed table's columns. The Param factories build matching parameters, the Lookup functions
''' filter an already loaded table in memory, and the nested table, row and event-args classes give
''' typed access to the eight non-null string columns.
''' </summary>
Friend NotInheritable Class clsDbvwCustomersAll

   ''' <summary>
   ''' Every member that does work is Shared and the class keeps no instance state, so this
   ''' constructor does nothing.
   ''' </summary>
   Public Sub New()
   End Sub

   ''' <summary>
   ''' Turns a caller's sort text into an ORDER BY list that contains only column names defined by
   ''' the nested typed table, each optionally followed by ASC or DESC. For example, "companyname
   ''' desc, [ContactLastName]" becomes "[CompanyName] DESC, [ContactLastName]". Any item that is
   ''' not one or two tokens, names no known column, or has another direction word throws
   ''' ApplicationException. The calling readers run this inside their Try blocks, so they wrap that
   ''' error again with their own prefix.
   ''' </summary>
   Private Shared Function OrderByClause(ByVal strOrderBy As String) As String
      ' Collects one cleaned-up SQL fragment per comma-separated sort item, in the caller's order,
      ' because ORDER BY precedence follows that order.
      Dim lstItems As New List(Of String)
      ' A fresh typed table serves only as the list of valid column names. Its columns come from
      ' InitClass, so the accepted names are exactly the eight columns of the view.
      Using tblColumns As New clsDtvwCustomersAll
         ' Splitting on commas keeps empty pieces, so an empty input, a leading or trailing comma,
         ' or ",," gives an empty item that the length check below rejects. A Nothing input throws
         ' here before any SQL is built.
         For Each strItem As String In strOrderBy.Split(","c)
            ' Spaces, tabs, CR and LF all count as separators and empty pieces are dropped. Both
            ' "CompanyName   DESC" and a line-broken "CompanyName" then "DESC" therefore give the
            ' two tokens "CompanyName" and "DESC".
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' Zero tokens means the item was blank. Three or more, such as "CompanyName DESC X",
            ' means extra words. Both cases stop the whole clause, not just the item.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
               Throw New ApplicationException("Invalid sort expression: " & strItem)
            End If
            Dim strColumn As String = astrParts(0)
            ' Removes one pair of enclosing brackets so "[CompanyName]" is looked up as
            ' "CompanyName". "[]" has length 2 and is left alone, so it fails the column check. A
            ' name with only one bracket is also kept as typed and fails.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
               strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            ' Lookup goes through the typed table's column collection, so only the eight view
            ' columns pass. Any other text, including SQL fragments, ends here with an error
            ' instead of reaching the query.
            If Not tblColumns.Columns.Contains(strColumn) Then
               Throw New ApplicationException("Invalid sort column: " & strColumn)
            End If
            ' The SQL uses the ColumnName stored in the table, not the caller's spelling. The name
            ' placed between the brackets is therefore always one defined in InitClass, in that
            ' column's own casing.
            Dim strItemSql As String = "[" & tblColumns.Columns(strColumn).ColumnName & "]"
            If astrParts.Length = 2 Then
               ' Invariant upper-casing lets "desc", "Desc" and "DESC" all pass, independent of
               ' the thread culture. Longer words such as "descending" still fail the next test.
               Dim strDirection As String = astrParts(1).ToUpperInvariant()
               If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
                  Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
               End If
               ' When no direction is given, the item is left bare and the server's default
               ' ascending order applies.
               strItemSql &= " " & strDirection
            End If
            lstItems.Add(strItemSql)
         Next
      End Using
      ' Items are joined with ", ", so two valid items give "[A] DESC, [B]". The callers append
      ' this text directly after "ORDER BY ".
      Return String.Join(", ", lstItems.ToArray())
   End Function
#Region " Data - Retrieving "

#Region " No Transaction "

#Region " No Transaction - Typed "

#Region " No Transaction - Typed - No Parameters "

   ''' <summary>
   ''' Runs the unfiltered SELECT on a new connection and returns only the first row of the result,
   ''' or Nothing when the view has no rows. Rows after the first are read into the table but are
   ''' not returned.
   ''' </summary>
   Friend Shared Function GetDataRow() As clsDrvwCustomersAll
      ' Stays Nothing unless the fill produced at least one row, so Nothing is the caller's sign
      ' for an empty result.
      Dim drData As clsDrvwCustomersAll = Nothing

      Try
         ' Fill matches result columns to the typed table by name, so every name in this list must
         ' match a column created in InitClass.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' The connection is created and owned here. The Using block disposes it even when Open,
         ' Fill or the cast throws.
         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            ' Opening before Fill means Fill finds an open connection and leaves it open. The
            ' Close below then ends the connection.
            scConnection.Open()

            '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               ' Sets the command timeout to 30 seconds. A query that runs longer throws, and the
               ' catch below wraps that error.
               cmdWork.CommandTimeout = 30
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  ' The typed table has the eight columns from its constructor, so Fill loads into
                  ' those columns and the rows are created as clsDrvwCustomersAll.
                  Using tblData As New clsDtvwCustomersAll
                     adWork.Fill(tblData)
                     ' With no ORDER BY, "first" is whatever row the server returned first, so
                     ' callers should not rely on which row they get when several exist.
                     If tblData.Rows.Count > 0 Then
                        ' The cast works because the typed table builds its rows through
                        ' NewRowFromBuilder, which creates clsDrvwCustomersAll.
                        drData = CType(tblData.Rows(0), clsDrvwCustomersAll)
                     End If
                  End Using
               End Using
            End Using

            ' If an exception skips this Close, End Using still disposes and closes the
            ' connection.
            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Any other failure comes back as ApplicationException carrying the class and method
         ' prefix plus the original message, with the original exception kept as InnerException.
         ' ThreadAbortException is rethrown above unchanged, so an abort is not turned into an
         ' ordinary error.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataRow: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Returns Nothing when the view had no rows, otherwise the first typed row.
      Return drData
   End Function

#End Region

#Region " No Transaction - Typed - Exact Match "

   ''' <summary>
   ''' Returns the first row whose columns equal every given parameter value, using its own
   ''' connection. With no parameters the query has no WHERE and behaves like the unfiltered
   ''' overload.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrvwCustomersAll
      Dim drData As clsDrvwCustomersAll = Nothing

      Try
         ' Reused by the For Each below as each parameter is checked and turned into a condition.
         Dim param As SqlClient.SqlParameter
         ' Holds one "[Column] = @Column" condition per parameter. They are joined with AND, so a
         ' row must satisfy all of them.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Iterating a ParamArray that was passed explicitly as Nothing throws. The error is
         ' wrapped by the catch below like any other.
         For Each param In aspParams
            ' The parameter name does double duty: it is the SQL placeholder, and with the @
            ' removed it is the column name. The leading @ is therefore required.
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Trim removes @ from both ends, so "@CompanyName" gives "[CompanyName] =
            ' @CompanyName". The placeholder keeps the full name so it still matches the parameter
            ' added to the command.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         ' With zero parameters no WHERE is added and the query covers the whole view.
         If strWhere.Count > 0 Then
            ' VB's Join puts " AND " between conditions. Two parameters give "WHERE [CompanyName]
            ' = @CompanyName AND [ContactEmail] = @ContactEmail".
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            ' The connection is opened here, so every placeholder in the text already has its
            ' parameter added before Fill sends the batch.
            scConnection.Open()

            '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               cmdWork.CommandTimeout = 30
               ' The same parameter objects that produced the WHERE text are attached here, so
               ' names and placeholders match by construction. A SqlParameter already held by
               ' another command's collection is rejected by AddRange, so each call needs freshly
               ' built parameters, for example from the Param factories.
               cmdWork.Parameters.AddRange(aspParams)
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  Using tblData As New clsDtvwCustomersAll
                     adWork.Fill(tblData)
                     ' Exact matching can still find several rows, for example two contacts at one
                     ' company. Only the first one returned is kept.
                     If tblData.Rows.Count > 0 Then
                        drData = CType(tblData.Rows(0), clsDrvwCustomersAll)
                     End If
                  End Using
               End Using
            End Using

            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' The wrap keeps the original exception as InnerException, so a server error such as an
         ' unknown column named by a parameter can still be inspected.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataRow: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Nothing here means no row matched all the conditions.
      Return drData
   End Function

#End Region

#Region " No Transaction - Typed - 'Like' "

   ''' <summary>
   ''' Works like the exact-match GetDataRow, except that a parameter whose Value is a String is
   ''' compared with LIKE, so pattern characters in the value act as wildcards. Values of other
   ''' types are still compared with =.
   ''' </summary>
   Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrvwCustomersAll
      ' Left as Nothing when no row matches the pattern conditions.
      Dim drData As clsDrvwCustomersAll = Nothing

      Try
         Dim param As SqlClient.SqlParameter
         ' Each entry is either "[Col] LIKE @Col" or "[Col] = @Col", depending on the runtime type
         ' of that parameter's value.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' The parameters are checked in the caller's order, and the WHERE conditions keep that
         ' order.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' The test looks at the runtime Value, not SqlDbType. A VarChar parameter holding
            ' Nothing or DBNull.Value is not a String and falls through to =.
            If TypeOf param.Value Is String Then
               ' LIKE applies the value as a pattern: the caller supplies % or _ where wildcards
               ' are wanted, and a value without them matches only text equal to it.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Numbers, dates and other non-string values use = because LIKE compares text.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' Mixed conditions are joined with AND, for example "WHERE [CompanyName] LIKE
            ' @CompanyName AND [ContactEmail] LIKE @ContactEmail".
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            scConnection.Open()

            '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               cmdWork.CommandTimeout = 30
               ' The parameters carry the patterns, so wildcard text reaches the server as data
               ' rather than as part of the SQL.
               cmdWork.Parameters.AddRange(aspParams)
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  Using tblData As New clsDtvwCustomersAll
                     adWork.Fill(tblData)
                     If tblData.Rows.Count > 0 Then
                        ' Even a broad pattern that matches many rows returns only the first row.
                        drData = CType(tblData.Rows(0), clsDrvwCustomersAll)
                     End If
                  End Using
               End Using
            End Using

            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' The wrapped message carries the same prefix as the exact-match row reader, and the
         ' original exception sits in InnerException.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataRow: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Nothing means the pattern conditions matched no row.
      Return drData
   End Function

#End Region

#End Region

#Region " No Transaction - Typed Table "

#Region " No Transaction - Typed Table - No Parameters "

   ''' <summary>
   ''' Loads every row of the view into a new typed table on a connection the method opens and
   ''' closes itself. The caller owns the returned table.
   ''' </summary>
   Friend Shared Function GetDataTable() As clsDtvwCustomersAll
      ' Not wrapped in Using, unlike the row readers, because the table itself is the result
      ' handed to the caller.
      Dim tblData As clsDtvwCustomersAll

      Try
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Only the connection and command are scoped to this method. The table outlives them and
         ' holds its rows in memory after the connection closes.
         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            scConnection.Open()

            '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               cmdWork.CommandTimeout = 30
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  ' The table is created inside the adapter block. Whenever Fill throws, the catch
                  ' below rethrows, so no partly filled table is returned.
                  tblData = New clsDtvwCustomersAll
                  ' An empty view leaves the table with its eight columns and zero rows. Callers
                  ' test Count rather than Nothing.
                  adWork.Fill(tblData)
               End Using
            End Using

            ' Pairs with the Open above. On an exception the Using block closes the connection
            ' instead.
            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Errors from opening, querying or filling are wrapped with the table-reader prefix and
         ' kept as InnerException.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Always a table when the method returns normally, possibly with zero rows.
      Return tblData
   End Function

   ''' <summary>
   ''' Loads the whole view sorted by a caller-supplied ORDER BY list on its own connection. The
   ''' list is checked first, so bad sort text fails before any connection is opened.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtvwCustomersAll
      Dim tblData As clsDtvwCustomersAll

      Try
         ' The parameter is overwritten with the checked text. From here on it contains only
         ' bracketed column names and optional ASC or DESC.
         strOrderBy = OrderByClause(strOrderBy)

         ' The sort goes straight after the FROM clause here because this overload has no WHERE.
         ' "companyname" gives "... FROM [vwCustomersAll] ORDER BY [CompanyName]".
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll] " & _
            "ORDER BY " & strOrderBy

         ' The connection is opened only after the sort text has passed OrderByClause and the SQL
         ' is complete.
         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            scConnection.Open()

            '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               cmdWork.CommandTimeout = 30
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  ' The rows arrive in server order and are added in that order, so the table's
                  ' row order matches the requested sort.
                  tblData = New clsDtvwCustomersAll
                  adWork.Fill(tblData)
               End Using
            End Using

            ' The returned table does not depend on this connection. Its rows are already in
            ' memory.
            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' A rejected sort expression also arrives through this wrap, with OrderByClause's message
         ' inside.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' The sorted table belongs to the caller. Rows added to it later are not placed in sort
      ' order.
      Return tblData
   End Function

#End Region

#Region " No Transaction - Typed Table - Exact Match "

   ''' <summary>
   ''' Loads every row whose columns equal all the given parameter values into a new typed table,
   ''' using its own connection. No parameters means the whole view.
   ''' </summary>
   Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtvwCustomersAll
      Dim tblData As clsDtvwCustomersAll

      Try
         ' Shared by the validation loop, which walks the parameters in the order given.
         Dim param As SqlClient.SqlParameter
         ' Collects the equality conditions that the WHERE clause will join.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' A parameter without the leading @ stops the whole call before any SQL runs.
         For Each param In aspParams
            ' The @ marks the SQL placeholder, and the text after it is used as the column name,
            ' so a missing @ would break both uses.
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' For "@ContactLastName" this adds "[ContactLastName] = @ContactLastName". A parameter
            ' name that is not a view column produces a server error when the query runs.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' Zero conditions means no WHERE, and the table then holds every row of the view.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            scConnection.Open()

            '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               cmdWork.CommandTimeout = 30
               ' Parameters must be attached before Fill so each @Name placeholder has its value.
               cmdWork.Parameters.AddRange(aspParams)
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  ' A new table per call means results from different calls never share rows.
                  tblData = New clsDtvwCustomersAll
                  ' A filter that matches nothing leaves a table with zero rows, and the method
                  ' still returns it.
                  adWork.Fill(tblData)
               End Using
            End Using

            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Connection, parameter and server errors all surface as ApplicationException with the
         ' original error as InnerException.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' The caller receives every matching row, not just the first.
      Return tblData
   End Function

   ''' <summary>
   ''' Combines the exact-match WHERE with a checked ORDER BY on its own connection. The sort is
   ''' validated before the parameters, so a bad sort text fails even when the parameters are fine.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtvwCustomersAll
      Dim tblData As clsDtvwCustomersAll

      Try
         ' This runs first so an invalid sort throws before parameters are checked or a connection
         ' is opened.
         strOrderBy = OrderByClause(strOrderBy)

         Dim param As SqlClient.SqlParameter
         Dim strWhere As New List(Of String)
         ' The ORDER BY cannot sit in this base text, because the WHERE clause has to be inserted
         ' between FROM and ORDER BY.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Each parameter becomes one equality condition, and the caller's order is kept.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' The column comes from the parameter name with its @ stripped, and the value stays in
            ' the parameter.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' The conditions are ANDed, so adding a parameter can only narrow the result.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         ' ORDER BY is appended after the optional WHERE, as SQL requires. One parameter and
         ' "ContactLastName desc" give "... WHERE [CompanyName] = @CompanyName ORDER BY
         ' [ContactLastName] DESC".
         strSQL &= " ORDER BY " & strOrderBy

         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            scConnection.Open()

            '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               cmdWork.CommandTimeout = 30
               ' Parameters are attached before Fill so the placeholders in the WHERE resolve.
               cmdWork.Parameters.AddRange(aspParams)
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  ' Rows are added in the server's sorted order.
                  tblData = New clsDtvwCustomersAll
                  adWork.Fill(tblData)
               End Using
            End Using

            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Errors from the sort check, the parameter check and the query all come out with this
         ' same prefix.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' The caller owns the returned table.
      Return tblData
   End Function

#End Region

#Region " No Transaction - Typed Table - 'Like' "

   ''' <summary>
   ''' Loads every row that matches all conditions into a new typed table on its own connection.
   ''' String values are compared with LIKE and other values with =.
   ''' </summary>
   Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtvwCustomersAll
      Dim tblData As clsDtvwCustomersAll

      Try
         ' Walks the caller's parameters one by one.
         Dim param As SqlClient.SqlParameter
         ' Each entry holds one LIKE or = condition, and entries are later ANDed.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' An empty parameter list skips the loop and returns the whole view.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Chooses the operator from the runtime value type. For example, a Param factory that
            ' was given Nothing produces a null Value, which fails this test and falls to =.
            If TypeOf param.Value Is String Then
               ' "%Ltd" as the CompanyName value gives "[CompanyName] LIKE @CompanyName" and
               ' matches names ending in Ltd.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Non-string values keep exact comparison.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' With several pattern conditions a row must match every pattern.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            scConnection.Open()

            '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               cmdWork.CommandTimeout = 30
               ' The patterns travel as parameter values, so % and _ are read by LIKE, not as SQL
               ' syntax.
               cmdWork.Parameters.AddRange(aspParams)
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  ' A new typed table receives all matching rows.
                  tblData = New clsDtvwCustomersAll
                  adWork.Fill(tblData)
               End Using
            End Using

            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Failures are wrapped with the table-reader prefix and the original message.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Every matching row is returned, in server order since no sort was requested.
      Return tblData
   End Function

   ''' <summary>
   ''' Like GetDataTableLike, but the rows come back in the order given by a sort list that
   ''' OrderByClause has checked.
   ''' </summary>
   Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtvwCustomersAll
      Dim tblData As clsDtvwCustomersAll

      Try
         ' The sort text is checked before anything else, so a bad column name fails without
         ' touching the database.
         strOrderBy = OrderByClause(strOrderBy)

         Dim param As SqlClient.SqlParameter
         Dim strWhere As New List(Of String)
         ' The FROM clause ends the base text because WHERE and ORDER BY are added in that order
         ' below.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Parameters are turned into conditions in the order supplied.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' String values give LIKE conditions and all other values give = conditions.
            If TypeOf param.Value Is String Then
               ' The column name is the parameter name with its @ characters trimmed, so a
               ' parameter named "@@CompanyName" would also address [CompanyName].
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Exact match is used for non-string values, including a null Value.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' The WHERE must be added before the ORDER BY text appended next.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         ' With no parameters this gives "FROM [vwCustomersAll] ORDER BY ..." directly.
         strSQL &= " ORDER BY " & strOrderBy

         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            scConnection.Open()

            '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               cmdWork.CommandTimeout = 30
               ' The pattern values are bound here before Fill.
               cmdWork.Parameters.AddRange(aspParams)
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  ' Rows arrive already sorted and are added in that order.
                  tblData = New clsDtvwCustomersAll
                  adWork.Fill(tblData)
               End Using
            End Using

            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Both validation failures and query errors come back wrapped, with the cause kept as
         ' InnerException.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' The caller receives a sorted, filtered table.
      Return tblData
   End Function

#End Region

#End Region

#Region " No Transaction - Typed Dataset "

#Region " No Transaction - Typed Dataset - No Parameters "

   ''' <summary>
   ''' Loads the whole view into a new typed DataSet on a connection it opens and closes itself.
   ''' </summary>
   Friend Shared Function GetDataSet() As clsDsvwCustomersAll
      ' Declared outside the Try so the Return after it can reach it. It is only assigned inside
      ' the adapter block.
      Dim dsData As clsDsvwCustomersAll

      Try
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Each call gets its own connection, which is closed before the DataSet is returned.
         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            scConnection.Open()

            '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               cmdWork.CommandTimeout = 30
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  ' A new DataSet per call, so earlier results are never merged into this one.
                  dsData = New clsDsvwCustomersAll
                  ' Rows go into the DataSet's table named vwCustomersAll, which Fill creates if
                  ' the DataSet does not already have one. Code reading the result looks the table
                  ' up by that name.
                  adWork.Fill(dsData, "vwCustomersAll")
               End Using
            End Using

            ' The DataSet keeps its rows after the connection closes.
            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Failures are wrapped with the DataSet-reader prefix and keep the original exception.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' The returned DataSet belongs to the caller.
      Return dsData
   End Function

   ''' <summary>
   ''' Loads the whole view, sorted by a checked ORDER BY list, into a new typed DataSet on its own
   ''' connection.
   ''' </summary>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' An invalid sort expression throws here, before the connection is opened.
         strOrderBy = OrderByClause(strOrderBy)

         ' The checked list follows "ORDER BY " directly because this overload adds no WHERE.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll] " & _
            "ORDER BY " & strOrderBy

         ' The connection opens only once the SQL text is final.
         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            scConnection.Open()

            '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               cmdWork.CommandTimeout = 30
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  ' Created just before Fill so it is assigned only on the path that fills it.
                  dsData = New clsDsvwCustomersAll
                  ' The sorted rows fill the DataSet table named vwCustomersAll in server order.
                  adWork.Fill(dsData, "vwCustomersAll")
               End Using
            End Using

            ' Closed here on success. On failure the Using block closes it.
            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Sort-check failures also surface through this wrap.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' The DataSet holds the sorted rows.
      Return dsData
   End Function

#End Region

#Region " No Transaction - Typed Dataset - Exact Match "

   ''' <summary>
   ''' Loads into a new typed DataSet the rows whose columns equal every parameter value, using its
   ''' own connection.
   ''' </summary>
   Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Reused for each parameter in the validation loop.
         Dim param As SqlClient.SqlParameter
         ' Equality conditions, ANDed into the WHERE.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' An explicit Nothing instead of a parameter list fails in this loop and is wrapped
         ' below.
         For Each param In aspParams
            ' Names without a leading @ are rejected, because the @ is needed for the SQL
            ' placeholder and is removed to get the column.
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' "@ContactEmail" becomes "[ContactEmail] = @ContactEmail".
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' The WHERE is added only when there are conditions, so an empty list reads the whole
            ' view.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            scConnection.Open()

            '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               cmdWork.CommandTimeout = 30
               ' The parameter objects are attached to this command, so the caller must not pass
               ' them to another command afterwards.
               cmdWork.Parameters.AddRange(aspParams)
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  ' Each call starts from an empty DataSet.
                  dsData = New clsDsvwCustomersAll
                  ' Matching rows go into the table named vwCustomersAll. If nothing matches, that
                  ' table has zero rows.
                  adWork.Fill(dsData, "vwCustomersAll")
               End Using
            End Using

            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Errors keep their original exception in InnerException.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' A DataSet is returned even when no row matched.
      Return dsData
   End Function

   ''' <summary>
   ''' Exact-match filtering plus a checked sort, loaded into a new typed DataSet on a connection
   ''' the method owns.
   ''' </summary>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Checked first so a bad sort fails before any parameter or connection work.
         strOrderBy = OrderByClause(strOrderBy)

         Dim param As SqlClient.SqlParameter
         Dim strWhere As New List(Of String)
         ' The base text has no ORDER BY because the WHERE must come first.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Conditions are built in the caller's order.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Every condition uses =, whatever the value type.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' The conditions are ANDed, so all must hold.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         ' Appended after the WHERE, as SQL requires. With no parameters it follows the FROM
         ' clause directly.
         strSQL &= " ORDER BY " & strOrderBy

         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            scConnection.Open()

            '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               cmdWork.CommandTimeout = 30
               ' Binds the values named in the WHERE.
               cmdWork.Parameters.AddRange(aspParams)
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  ' A new DataSet is filled with the sorted, filtered rows.
                  dsData = New clsDsvwCustomersAll
                  ' Filled into the DataSet table named vwCustomersAll.
                  adWork.Fill(dsData, "vwCustomersAll")
               End Using
            End Using

            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped errors include rejected sort text and rejected parameter names.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' The caller owns the sorted DataSet.
      Return dsData
   End Function

#End Region

#Region " No Transaction - Typed Dataset - 'Like' "

   ''' <summary>
   ''' Loads into a new typed DataSet the rows that match every condition, with LIKE for string
   ''' values and = for the rest, using its own connection.
   ''' </summary>
   Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Holds each parameter while its condition is built.
         Dim param As SqlClient.SqlParameter
         ' Holds the LIKE and = conditions, later ANDed.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Parameters are checked in the order supplied.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' The operator depends on whether the runtime Value is a String.
            If TypeOf param.Value Is String Then
               ' The value acts as a LIKE pattern, so "A%" as ContactLastName matches last names
               ' starting with A.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Non-string values, including a null Value, use =.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' Conditions are ANDed into a single WHERE.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            scConnection.Open()

            '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               cmdWork.CommandTimeout = 30
               ' Pattern text is bound as parameter data.
               cmdWork.Parameters.AddRange(aspParams)
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  ' A fresh DataSet receives the matches.
                  dsData = New clsDsvwCustomersAll
                  ' The matches go into the table named vwCustomersAll.
                  adWork.Fill(dsData, "vwCustomersAll")
               End Using
            End Using

            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Errors are wrapped with the DataSet prefix.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Returned even when no row matched.
      Return dsData
   End Function

   ''' <summary>
   ''' Pattern filtering plus a checked sort into a new typed DataSet, on a connection opened and
   ''' closed here.
   ''' </summary>
   Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' A bad sort expression fails here first.
         strOrderBy = OrderByClause(strOrderBy)

         Dim param As SqlClient.SqlParameter
         Dim strWhere As New List(Of String)
         ' WHERE and ORDER BY are appended to this base text in that order.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Each parameter is checked for its leading @.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' String values get LIKE, everything else =.
            If TypeOf param.Value Is String Then
               ' Wildcards in the value decide which rows match this column.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Exact comparison for non-string values.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' ANDed, so every pattern must match.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         ' The sort follows the optional WHERE.
         strSQL &= " ORDER BY " & strOrderBy

         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            scConnection.Open()

            '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               cmdWork.CommandTimeout = 30
               ' Values are bound before Fill.
               cmdWork.Parameters.AddRange(aspParams)
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  ' Filled in sorted order.
                  dsData = New clsDsvwCustomersAll
                  ' Stored in the table named vwCustomersAll.
                  adWork.Fill(dsData, "vwCustomersAll")
               End Using
            End Using

            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Failures of any step come back wrapped.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Sorted, pattern-filtered DataSet for the caller.
      Return dsData
   End Function

#End Region

#Region " No Transaction - Typed Dataset - Record Lookup "

   ''' <summary>
   ''' Builds the same exact-match query as GetDataSet with parameters and fills a new typed
   ''' DataSet. Only the prefix on wrapped error messages differs.
   ''' </summary>
   Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Walks the parameters that identify the record.
         Dim param As SqlClient.SqlParameter
         ' Each entry is an equality condition.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' With no parameters the record lookup returns the whole view.
         For Each param In aspParams
            ' The leading @ is needed because it is removed to get the column name.
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' For example, "@ContactFirstName" and "@ContactLastName" together narrow the lookup
            ' to rows matching both names.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' The conditions are ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            scConnection.Open()

            '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               cmdWork.CommandTimeout = 30
               ' Binds the identifying values.
               cmdWork.Parameters.AddRange(aspParams)
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  ' New DataSet per lookup.
                  dsData = New clsDsvwCustomersAll
                  ' The matching record or records go into the table named vwCustomersAll. The
                  ' call does not enforce that exactly one row comes back.
                  adWork.Fill(dsData, "vwCustomersAll")
               End Using
            End Using

            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped with the record-lookup prefix.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetRecord: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' The caller checks the vwCustomersAll table's row count to see whether a record was found.
      Return dsData
   End Function

   ''' <summary>
   ''' Record lookup in which string values are matched with LIKE and other values with =, filled
   ''' into a new typed DataSet on its own connection.
   ''' </summary>
   Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Holds the current parameter.
         Dim param As SqlClient.SqlParameter
         ' Holds the LIKE and = conditions.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Each parameter is checked in order.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' The runtime type of the value picks the operator.
            If TypeOf param.Value Is String Then
               ' The string value is used as a pattern.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Exact comparison for non-strings.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' ANDed conditions.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
            scConnection.Open()

            '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
            Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
               cmdWork.CommandTimeout = 30
               ' Values are bound before Fill.
               cmdWork.Parameters.AddRange(aspParams)
               Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
                  ' New DataSet for the results.
                  dsData = New clsDsvwCustomersAll
                  ' Several rows can match a pattern. All of them go into the table named
                  ' vwCustomersAll.
                  adWork.Fill(dsData, "vwCustomersAll")
               End Using
            End Using

            scConnection.Close()
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped with the same record-lookup prefix as the exact version.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetRecord: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Returns the DataSet even when it holds no rows.
      Return dsData
   End Function

#End Region

#End Region

#End Region

#Region " Single Transaction "

#Region " Single Transaction - Typed "

#Region " Single Transaction - Typed - No Parameters "

   ''' <summary>
   ''' Returns the first row of the unfiltered view using a connection the caller supplies. The
   ''' method never opens, closes or disposes that connection itself. If the connection is closed,
   ''' Fill opens it and closes it again; if it is open, it stays open. A connection that has a
   ''' pending local transaction needs the overload that also takes the transaction.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDrvwCustomersAll
      ' Nothing means the view returned no rows.
      Dim drData As clsDrvwCustomersAll = Nothing

      Try
         ' Same column list as the self-connecting overload, so both return rows of the same
         ' shape.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            ' The 30-second limit applies to this command only, not to the caller's connection.
            cmdWork.CommandTimeout = 30
            ' The adapter and command are disposed here. The caller's connection is not, because
            ' it is not in a Using block in this method.
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' The scratch table exists only to produce the row.
               Using tblData As New clsDtvwCustomersAll
                  adWork.Fill(tblData)
                  ' Only the first row is kept.
                  If tblData.Rows.Count > 0 Then
                     drData = CType(tblData.Rows(0), clsDrvwCustomersAll)
                  End If
               End Using
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Errors, including those from a closed or broken caller connection, are wrapped and keep
         ' the original exception.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataRow: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Nothing when no rows came back.
      Return drData
   End Function

#End Region

#Region " Single Transaction - Typed - Exact Match "

   ''' <summary>
   ''' First row matching every parameter by equality, on the caller's connection. That connection
   ''' is left in the state it was passed in.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrvwCustomersAll
      Dim drData As clsDrvwCustomersAll = Nothing

      Try
         ' Used while building the conditions.
         Dim param As SqlClient.SqlParameter
         ' Equality conditions to be ANDed.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Parameters are checked before any command touches the connection.
         For Each param In aspParams
            ' A name without @ is rejected before anything is sent to the caller's connection.
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' The column is the name with its @ trimmed, and the placeholder is the full name.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' Joined with AND.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            cmdWork.CommandTimeout = 30
            ' These parameter objects now belong to this command's collection.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' The scratch table holds the matches.
               Using tblData As New clsDtvwCustomersAll
                  adWork.Fill(tblData)
                  ' Only the first match is returned.
                  If tblData.Rows.Count > 0 Then
                     drData = CType(tblData.Rows(0), clsDrvwCustomersAll)
                  End If
               End Using
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped errors keep their original exception.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataRow: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Nothing means no match.
      Return drData
   End Function

#End Region

#Region " Single Transaction - Typed - 'Like' "

   ''' <summary>
   ''' First row matching every condition on the caller's connection, with LIKE for string values
   ''' and = otherwise.
   ''' </summary>
   Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrvwCustomersAll
      Dim drData As clsDrvwCustomersAll = Nothing

      Try
         ' Current parameter.
         Dim param As SqlClient.SqlParameter
         ' Mixed LIKE and = conditions.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' The checks run before the caller's connection is used.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' A String value selects LIKE.
            If TypeOf param.Value Is String Then
               ' The value is applied as a LIKE pattern.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Non-string values are compared exactly.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' ANDed into the WHERE.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            cmdWork.CommandTimeout = 30
            ' Patterns bound as parameter data.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' The scratch table for the matches.
               Using tblData As New clsDtvwCustomersAll
                  adWork.Fill(tblData)
                  ' First match or nothing.
                  If tblData.Rows.Count > 0 Then
                     drData = CType(tblData.Rows(0), clsDrvwCustomersAll)
                  End If
               End Using
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped with the row-reader prefix.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataRow: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Nothing when no row matched the patterns.
      Return drData
   End Function

#End Region

#End Region

#Region " Single Transaction - Typed Table "

#Region " Single Transaction - Typed Table - No Parameters "

   ''' <summary>
   ''' Loads the whole view into a new typed table over the caller's connection, which is left open
   ''' or closed as it was given.
   ''' </summary>
   Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtvwCustomersAll
      ' The returned table is owned by the caller.
      Dim tblData As clsDtvwCustomersAll

      Try
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            ' The timeout applies to this query only.
            cmdWork.CommandTimeout = 30
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' A new table per call.
               tblData = New clsDtvwCustomersAll
               ' Fill opens a closed caller connection for this fill and closes it afterwards.
               adWork.Fill(tblData)
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped errors keep the original exception.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' A table with zero or more rows.
      Return tblData
   End Function

   ''' <summary>
   ''' Whole view sorted by a checked list, over the caller's connection. Note that the sort text
   ''' comes before the connection in the argument order.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtvwCustomersAll
      Dim tblData As clsDtvwCustomersAll

      Try
         ' Validation comes before the caller's connection is used.
         strOrderBy = OrderByClause(strOrderBy)

         ' The ORDER BY follows the FROM clause directly because this overload has no WHERE.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll] " & _
            "ORDER BY " & strOrderBy

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            ' Timeout for this query.
            cmdWork.CommandTimeout = 30
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' The new table receives rows in sorted order.
               tblData = New clsDtvwCustomersAll
               ' The caller's connection state is kept as Fill found it.
               adWork.Fill(tblData)
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Bad sort text is also reported through this wrap.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' The sorted table belongs to the caller.
      Return tblData
   End Function

#End Region

#Region " Single Transaction - Typed Table - Exact Match "

   ''' <summary>
   ''' Rows equal to every parameter value, loaded into a new typed table over the caller's
   ''' connection.
   ''' </summary>
   Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtvwCustomersAll
      Dim tblData As clsDtvwCustomersAll

      Try
         ' Loop variable for the checks.
         Dim param As SqlClient.SqlParameter
         ' Conditions joined later with AND.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' An empty list leaves the query unfiltered.
         For Each param In aspParams
            ' Requires the leading @ on every name.
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Builds "[Column] = @Column" from the parameter name.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' ANDed WHERE.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            cmdWork.CommandTimeout = 30
            ' Binds values before Fill.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New table for the results.
               tblData = New clsDtvwCustomersAll
               ' The connection is opened only if the caller passed it closed.
               adWork.Fill(tblData)
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped with the table-reader prefix.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Zero or more matching rows.
      Return tblData
   End Function

   ''' <summary>
   ''' Exact-match filter plus checked sort on the caller's connection. Argument order is sort text,
   ''' connection, then parameters.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtvwCustomersAll
      Dim tblData As clsDtvwCustomersAll

      Try
         ' Sort validation runs first.
         strOrderBy = OrderByClause(strOrderBy)

         ' Loop variable for the parameters.
         Dim param As SqlClient.SqlParameter
         ' Holds the equality conditions.
         Dim strWhere As New List(Of String)
         ' Base text without an ORDER BY, which is appended after the WHERE.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Checked in the order supplied.
         For Each param In aspParams
            ' A missing @ stops the call.
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' One equality condition per parameter.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' ANDed conditions.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         ' The sort comes after the optional WHERE.
         strSQL &= " ORDER BY " & strOrderBy

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            cmdWork.CommandTimeout = 30
            ' Values are bound here.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' Filled in sorted order.
               tblData = New clsDtvwCustomersAll
               adWork.Fill(tblData)
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' All failures come back wrapped.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' The caller owns the sorted, filtered table.
      Return tblData
   End Function

#End Region

#Region " Single Transaction - Typed Table - 'Like' "

   ''' <summary>
   ''' Pattern-filtered rows loaded into a new typed table over the caller's connection, with LIKE
   ''' for string values.
   ''' </summary>
   Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtvwCustomersAll
      Dim tblData As clsDtvwCustomersAll

      Try
         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' LIKE and = conditions.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Each parameter gets the @ check.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' The runtime value type decides the operator.
            If TypeOf param.Value Is String Then
               ' String values act as patterns.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Other values compare exactly.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' Conditions joined with AND.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            cmdWork.CommandTimeout = 30
            ' Patterns bound as data.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New table for the matches.
               tblData = New clsDtvwCustomersAll
               ' Fill respects the connection state the caller set.
               adWork.Fill(tblData)
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped errors keep the cause.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' All matching rows.
      Return tblData
   End Function

   ''' <summary>
   ''' Pattern filter plus checked sort over the caller's connection.
   ''' </summary>
   Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtvwCustomersAll
      Dim tblData As clsDtvwCustomersAll

      Try
         ' A bad sort fails here first.
         strOrderBy = OrderByClause(strOrderBy)

         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' Conditions list.
         Dim strWhere As New List(Of String)
         ' WHERE and ORDER BY are added afterwards.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Parameters in the caller's order.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' String values get LIKE.
            If TypeOf param.Value Is String Then
               ' Pattern condition.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Equality for non-strings.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         ' The sort follows the WHERE.
         strSQL &= " ORDER BY " & strOrderBy

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            cmdWork.CommandTimeout = 30
            ' Binds the patterns.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' Sorted rows go into a new table.
               tblData = New clsDtvwCustomersAll
               adWork.Fill(tblData)
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped with the table-reader prefix.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' A sorted, filtered table for the caller.
      Return tblData
   End Function

#End Region

#End Region

#Region " Single Transaction - Typed Dataset "

#Region " Single Transaction - Typed Dataset - No Parameters "

   ''' <summary>
   ''' Loads the whole view into a new typed DataSet over the caller's connection, without changing
   ''' whether that connection is open.
   ''' </summary>
   Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsvwCustomersAll
      ' Assigned only inside the adapter block.
      Dim dsData As clsDsvwCustomersAll

      Try
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            ' This command's timeout.
            cmdWork.CommandTimeout = 30
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' A fresh DataSet per call.
               dsData = New clsDsvwCustomersAll
               ' The rows land in the table named vwCustomersAll.
               adWork.Fill(dsData, "vwCustomersAll")
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped errors keep the original.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' The caller owns the DataSet.
      Return dsData
   End Function

   ''' <summary>
   ''' Sorted whole view into a new typed DataSet over the caller's connection.
   ''' </summary>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' The sort text is checked before the connection is used.
         strOrderBy = OrderByClause(strOrderBy)

         ' ORDER BY directly after FROM.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll] " & _
            "ORDER BY " & strOrderBy

         '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            ' Timeout for this query.
            cmdWork.CommandTimeout = 30
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New DataSet for the sorted rows.
               dsData = New clsDsvwCustomersAll
               ' Filled into the table named vwCustomersAll.
               adWork.Fill(dsData, "vwCustomersAll")
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Sort-check failures are wrapped here too.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' The sorted DataSet for the caller.
      Return dsData
   End Function

#End Region

#Region " Single Transaction - Typed Dataset - Exact Match "

   ''' <summary>
   ''' Exact-match rows into a new typed DataSet over the caller's connection.
   ''' </summary>
   Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' Equality conditions.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Each name must start with @.
         For Each param In aspParams
            ' Rejects names without @ before any query.
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Column name from the parameter name with @ trimmed.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' Conditions ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            cmdWork.CommandTimeout = 30
            ' The parameter objects join this command's collection.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New DataSet.
               dsData = New clsDsvwCustomersAll
               ' Matches go into the table named vwCustomersAll.
               adWork.Fill(dsData, "vwCustomersAll")
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped errors.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Zero or more matching rows inside.
      Return dsData
   End Function

   ''' <summary>
   ''' Exact-match filter and checked sort into a new typed DataSet over the caller's connection.
   ''' </summary>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Checked before anything else.
         strOrderBy = OrderByClause(strOrderBy)

         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' Conditions list.
         Dim strWhere As New List(Of String)
         ' Base text; the WHERE comes before the ORDER BY.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Names are checked in order.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Equality condition.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         ' The sort is appended last.
         strSQL &= " ORDER BY " & strOrderBy

         '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            cmdWork.CommandTimeout = 30
            ' Values bound here.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New DataSet for the sorted matches.
               dsData = New clsDsvwCustomersAll
               ' The table named vwCustomersAll receives them.
               adWork.Fill(dsData, "vwCustomersAll")
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' All failures are wrapped.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Sorted, filtered DataSet.
      Return dsData
   End Function

#End Region

#Region " Single Transaction - Typed Dataset - 'Like' "

   ''' <summary>
   ''' Pattern-filtered rows into a new typed DataSet over the caller's connection.
   ''' </summary>
   Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' LIKE and = conditions.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Every name must begin with @.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' A String value selects LIKE.
            If TypeOf param.Value Is String Then
               ' Pattern condition.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Exact condition.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            cmdWork.CommandTimeout = 30
            ' Patterns bound.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New DataSet.
               dsData = New clsDsvwCustomersAll
               ' Rows go into the table named vwCustomersAll.
               adWork.Fill(dsData, "vwCustomersAll")
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped with the DataSet prefix.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' All pattern matches.
      Return dsData
   End Function

   ''' <summary>
   ''' Pattern filter plus checked sort into a new typed DataSet over the caller's connection.
   ''' </summary>
   Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Sort check first.
         strOrderBy = OrderByClause(strOrderBy)

         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' Conditions.
         Dim strWhere As New List(Of String)
         ' Base text for the WHERE and ORDER BY below.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Parameters checked in order.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Operator chosen by value type.
            If TypeOf param.Value Is String Then
               ' String value used as a pattern.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Exact match otherwise.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' ANDed conditions.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         ' Sort appended after the WHERE.
         strSQL &= " ORDER BY " & strOrderBy

         '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            cmdWork.CommandTimeout = 30
            ' Values bound.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' Filled in sorted order.
               dsData = New clsDsvwCustomersAll
               ' Into the table named vwCustomersAll.
               adWork.Fill(dsData, "vwCustomersAll")
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped errors.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Sorted, pattern-filtered DataSet.
      Return dsData
   End Function

#End Region

#Region " Single Transaction - Typed Dataset - Record Lookup "

   ''' <summary>
   ''' Exact-match record lookup into a new typed DataSet over the caller's connection. It has the
   ''' same query as GetDataSet with parameters; only the error prefix differs.
   ''' </summary>
   Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' Equality conditions identifying the record.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' @ check on each name.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' One equality per identifying field.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' All must match.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            cmdWork.CommandTimeout = 30
            ' Identifying values bound.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New DataSet.
               dsData = New clsDsvwCustomersAll
               ' The record or records go into the table named vwCustomersAll.
               adWork.Fill(dsData, "vwCustomersAll")
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped with the record-lookup prefix.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetRecord: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' The caller checks the row count.
      Return dsData
   End Function

   ''' <summary>
   ''' Pattern record lookup into a new typed DataSet over the caller's connection.
   ''' </summary>
   Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' LIKE and = conditions.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Names checked in order.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' The value type picks LIKE or =.
            If TypeOf param.Value Is String Then
               ' Pattern on a string value.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Equality on other values.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection)
            cmdWork.CommandTimeout = 30
            ' Patterns bound.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New DataSet.
               dsData = New clsDsvwCustomersAll
               ' All matches into the table named vwCustomersAll.
               adWork.Fill(dsData, "vwCustomersAll")
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped with the record-lookup prefix.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetRecord: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Returned even when empty.
      Return dsData
   End Function

#End Region

#End Region

#End Region

#Region " Double Transaction "

#Region " Double Transaction - Typed "

#Region " Double Transaction - Typed - No Parameters "

   ''' <summary>
   ''' First row of the unfiltered view, read through the caller's connection as part of the
   ''' caller's transaction. It therefore sees changes that transaction has already made and not yet
   ''' committed. The transaction must belong to that connection, or SqlClient rejects the command.
   ''' Committing, rolling back and closing stay with the caller.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrvwCustomersAll
      ' Nothing when no rows come back.
      Dim drData As clsDrvwCustomersAll = Nothing

      Try
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            ' The command was built with the transaction, so it runs inside it. The timeout still
            ' applies per command.
            cmdWork.CommandTimeout = 30
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' Scratch table for the first row.
               Using tblData As New clsDtvwCustomersAll
                  adWork.Fill(tblData)
                  ' Only the first row is returned.
                  If tblData.Rows.Count > 0 Then
                     drData = CType(tblData.Rows(0), clsDrvwCustomersAll)
                  End If
               End Using
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' A transaction that is already committed or rolled back also surfaces as a wrapped
         ' error.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataRow: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Nothing or the first row.
      Return drData
   End Function

#End Region

#Region " Double Transaction - Typed - Exact Match "

   ''' <summary>
   ''' First row equal to every parameter value, read inside the caller's transaction on the
   ''' caller's connection.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrvwCustomersAll
      Dim drData As clsDrvwCustomersAll = Nothing

      Try
         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' Equality conditions.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Checks run before the transaction is touched.
         For Each param In aspParams
            ' Names must start with @.
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Equality condition built from the name.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdWork.CommandTimeout = 30
            ' Parameters attached to the transactional command.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' Scratch table.
               Using tblData As New clsDtvwCustomersAll
                  adWork.Fill(tblData)
                  ' First match kept.
                  If tblData.Rows.Count > 0 Then
                     drData = CType(tblData.Rows(0), clsDrvwCustomersAll)
                  End If
               End Using
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped errors.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataRow: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Nothing when nothing matched.
      Return drData
   End Function

#End Region

#Region " Double Transaction - Typed - 'Like' "

   ''' <summary>
   ''' First row matching every condition inside the caller's transaction, with LIKE for string
   ''' values.
   ''' </summary>
   Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrvwCustomersAll
      Dim drData As clsDrvwCustomersAll = Nothing

      Try
         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' LIKE and = conditions.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' @ check on each name.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Operator by value type.
            If TypeOf param.Value Is String Then
               ' Pattern condition.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Equality condition.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdWork.CommandTimeout = 30
            ' Patterns bound.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' Scratch table.
               Using tblData As New clsDtvwCustomersAll
                  adWork.Fill(tblData)
                  ' First match only.
                  If tblData.Rows.Count > 0 Then
                     drData = CType(tblData.Rows(0), clsDrvwCustomersAll)
                  End If
               End Using
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped errors.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataRow: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Nothing when no pattern matched.
      Return drData
   End Function

#End Region

#End Region

#Region " Double Transaction - Typed Table "

#Region " Double Transaction - Typed Table - No Parameters "

   ''' <summary>
   ''' Whole view into a new typed table, read inside the caller's transaction.
   ''' </summary>
   Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtvwCustomersAll
      ' The caller owns the result.
      Dim tblData As clsDtvwCustomersAll

      Try
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            ' This command runs within the given transaction.
            cmdWork.CommandTimeout = 30
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New table.
               tblData = New clsDtvwCustomersAll
               ' Rows include uncommitted changes made earlier in the same transaction.
               adWork.Fill(tblData)
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped errors.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Zero or more rows.
      Return tblData
   End Function

   ''' <summary>
   ''' Whole view sorted by a checked list, read inside the caller's transaction.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtvwCustomersAll
      Dim tblData As clsDtvwCustomersAll

      Try
         ' Sort check before the transaction is used.
         strOrderBy = OrderByClause(strOrderBy)

         ' ORDER BY follows FROM directly.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll] " & _
            "ORDER BY " & strOrderBy

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            ' Timeout for this command.
            cmdWork.CommandTimeout = 30
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' Filled in sorted order.
               tblData = New clsDtvwCustomersAll
               ' Fill respects the caller's connection state.
               adWork.Fill(tblData)
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Sort failures are wrapped too.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' The sorted table for the caller.
      Return tblData
   End Function

#End Region

#Region " Double Transaction - Typed Table - Exact Match "

   ''' <summary>
   ''' Exact-match rows into a new typed table inside the caller's transaction.
   ''' </summary>
   Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtvwCustomersAll
      Dim tblData As clsDtvwCustomersAll

      Try
         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' Equality conditions.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' @ check.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Equality per parameter.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdWork.CommandTimeout = 30
            ' Values bound.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New table.
               tblData = New clsDtvwCustomersAll
               ' Matching rows, including uncommitted ones from this transaction.
               adWork.Fill(tblData)
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' All matches.
      Return tblData
   End Function

   ''' <summary>
   ''' Exact-match filter and checked sort inside the caller's transaction. Argument order is sort,
   ''' connection, transaction, then parameters.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtvwCustomersAll
      Dim tblData As clsDtvwCustomersAll

      Try
         ' Sort check first.
         strOrderBy = OrderByClause(strOrderBy)

         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' Conditions.
         Dim strWhere As New List(Of String)
         ' Base text for WHERE and ORDER BY.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Names checked in order.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Equality condition.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         ' Sort appended after the WHERE.
         strSQL &= " ORDER BY " & strOrderBy

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdWork.CommandTimeout = 30
            ' Values bound.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' Sorted rows into a new table.
               tblData = New clsDtvwCustomersAll
               adWork.Fill(tblData)
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Sorted, filtered table.
      Return tblData
   End Function

#End Region

#Region " Double Transaction - Typed Table - 'Like' "

   ''' <summary>
   ''' Pattern-filtered rows into a new typed table inside the caller's transaction.
   ''' </summary>
   Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtvwCustomersAll
      Dim tblData As clsDtvwCustomersAll

      Try
         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' LIKE and = conditions.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' @ check.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Value type picks the operator.
            If TypeOf param.Value Is String Then
               ' Pattern condition.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Equality condition.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdWork.CommandTimeout = 30
            ' Patterns bound.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New table.
               tblData = New clsDtvwCustomersAll
               ' All matches.
               adWork.Fill(tblData)
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Zero or more rows.
      Return tblData
   End Function

   ''' <summary>
   ''' Pattern filter plus checked sort inside the caller's transaction.
   ''' </summary>
   Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtvwCustomersAll
      Dim tblData As clsDtvwCustomersAll

      Try
         ' Sort check first.
         strOrderBy = OrderByClause(strOrderBy)

         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' Conditions.
         Dim strWhere As New List(Of String)
         ' Base text.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Names checked in order.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' LIKE for string values.
            If TypeOf param.Value Is String Then
               ' Pattern condition.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Exact otherwise.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         ' Sort after the WHERE.
         strSQL &= " ORDER BY " & strOrderBy

         '  Fill a DataTable via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdWork.CommandTimeout = 30
            ' Values bound.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' Sorted rows into a new table.
               tblData = New clsDtvwCustomersAll
               adWork.Fill(tblData)
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataTable: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Sorted, pattern-filtered table.
      Return tblData
   End Function

#End Region

#End Region

#Region " Double Transaction - Typed Dataset "

#Region " Double Transaction - Typed Dataset - No Parameters "

   ''' <summary>
   ''' Whole view into a new typed DataSet, read inside the caller's transaction.
   ''' </summary>
   Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsvwCustomersAll
      ' Assigned inside the adapter block only.
      Dim dsData As clsDsvwCustomersAll

      Try
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            ' Timeout for this transactional command.
            cmdWork.CommandTimeout = 30
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New DataSet.
               dsData = New clsDsvwCustomersAll
               ' The rows go into the table named vwCustomersAll.
               adWork.Fill(dsData, "vwCustomersAll")
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Owned by the caller.
      Return dsData
   End Function

   ''' <summary>
   ''' Sorted whole view into a new typed DataSet inside the caller's transaction.
   ''' </summary>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Sort check first.
         strOrderBy = OrderByClause(strOrderBy)

         ' ORDER BY after FROM.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll] " & _
            "ORDER BY " & strOrderBy

         '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            ' Timeout.
            cmdWork.CommandTimeout = 30
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New DataSet.
               dsData = New clsDsvwCustomersAll
               ' Sorted rows into the table named vwCustomersAll.
               adWork.Fill(dsData, "vwCustomersAll")
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Sorted DataSet.
      Return dsData
   End Function

#End Region

#Region " Double Transaction - Typed Dataset - Exact Match "

   ''' <summary>
   ''' Exact-match rows into a new typed DataSet inside the caller's transaction.
   ''' </summary>
   Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' Equality conditions.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' @ check.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Equality per parameter.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdWork.CommandTimeout = 30
            ' Values bound.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New DataSet.
               dsData = New clsDsvwCustomersAll
               ' Matches into the table named vwCustomersAll.
               adWork.Fill(dsData, "vwCustomersAll")
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Zero or more matches.
      Return dsData
   End Function

   ''' <summary>
   ''' Exact-match filter and checked sort into a new typed DataSet inside the caller's transaction.
   ''' </summary>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Sort check first.
         strOrderBy = OrderByClause(strOrderBy)

         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' Conditions.
         Dim strWhere As New List(Of String)
         ' Base text.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Names checked.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Equality condition.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         ' Sort last.
         strSQL &= " ORDER BY " & strOrderBy

         '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdWork.CommandTimeout = 30
            ' Values bound.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New DataSet.
               dsData = New clsDsvwCustomersAll
               ' Sorted matches into the table named vwCustomersAll.
               adWork.Fill(dsData, "vwCustomersAll")
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Sorted, filtered DataSet.
      Return dsData
   End Function

#End Region

#Region " Double Transaction - Typed Dataset - 'Like' "

   ''' <summary>
   ''' Pattern-filtered rows into a new typed DataSet inside the caller's transaction.
   ''' </summary>
   Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' LIKE and = conditions.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' @ check.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Value type picks the operator.
            If TypeOf param.Value Is String Then
               ' Pattern condition.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Equality condition.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdWork.CommandTimeout = 30
            ' Patterns bound.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New DataSet.
               dsData = New clsDsvwCustomersAll
               ' Matches into the table named vwCustomersAll.
               adWork.Fill(dsData, "vwCustomersAll")
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' All matches.
      Return dsData
   End Function

   ''' <summary>
   ''' Pattern filter plus checked sort into a new typed DataSet inside the caller's transaction.
   ''' </summary>
   Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Sort check first.
         strOrderBy = OrderByClause(strOrderBy)

         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' Conditions.
         Dim strWhere As New List(Of String)
         ' Base text.
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' Names checked.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' LIKE for string values.
            If TypeOf param.Value Is String Then
               ' Pattern condition.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Exact otherwise.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         ' Sort after the WHERE.
         strSQL &= " ORDER BY " & strOrderBy

         '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdWork.CommandTimeout = 30
            ' Values bound.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New DataSet.
               dsData = New clsDsvwCustomersAll
               ' Sorted matches into the table named vwCustomersAll.
               adWork.Fill(dsData, "vwCustomersAll")
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetDataSet: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Sorted, pattern-filtered DataSet.
      Return dsData
   End Function

#End Region

#Region " Double Transaction - Typed Dataset - Record Lookup "

   ''' <summary>
   ''' Exact-match record lookup into a new typed DataSet inside the caller's transaction. It can
   ''' see a record the same transaction inserted but has not yet committed.
   ''' </summary>
   Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' Identifying conditions.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' @ check.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Equality per identifying field.
            strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
         Next

         If strWhere.Count > 0 Then
            ' ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdWork.CommandTimeout = 30
            ' Values bound.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New DataSet.
               dsData = New clsDsvwCustomersAll
               ' The record or records go into the table named vwCustomersAll.
               adWork.Fill(dsData, "vwCustomersAll")
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped with the record-lookup prefix.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetRecord: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' The caller checks the row count.
      Return dsData
   End Function

   ''' <summary>
   ''' Pattern record lookup into a new typed DataSet inside the caller's transaction.
   ''' </summary>
   Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsvwCustomersAll
      Dim dsData As clsDsvwCustomersAll

      Try
         ' Loop variable.
         Dim param As SqlClient.SqlParameter
         ' LIKE and = conditions.
         Dim strWhere As New List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[ContactFirstName], " & _
               "[ContactLastName], " & _
               "[CompanyName], " & _
               "[ContactEmail], " & _
               "[ContactPhone1], " & _
               "[ContactPhone2], " & _
               "[ContactMobile], " & _
               "[ContactFax] " & _
            "FROM [vwCustomersAll]"

         ' @ check.
         For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Operator by value type.
            If TypeOf param.Value Is String Then
               ' Pattern condition.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
            Else
               ' Equality condition.
               strWhere.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            End If
         Next

         If strWhere.Count > 0 Then
            ' ANDed.
            strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
         End If

         '  Fill a DataSet via DataAdapter object.  The DataAdapter is used to avoid leaving a SqlDataReader open.
         Using cmdWork As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdWork.CommandTimeout = 30
            ' Patterns bound.
            cmdWork.Parameters.AddRange(aspParams)
            Using adWork As New SqlClient.SqlDataAdapter(cmdWork)
               ' New DataSet.
               dsData = New clsDsvwCustomersAll
               ' All matches into the table named vwCustomersAll.
               adWork.Fill(dsData, "vwCustomersAll")
            End Using
         End Using

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Wrapped with the record-lookup prefix.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.GetRecord: " & _
            "Error retrieving data from table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

      ' Returned even when empty.
      Return dsData
   End Function

#End Region

#End Region

#End Region

#End Region

#Region " Record Lookup "

   ''' <summary>
   ''' Finds, without a database call, the first row of an already loaded typed table whose columns
   ''' equal every parameter value. It turns each SqlParameter into a DataTable.Select filter term,
   ''' so the same Param factories can drive both database queries and in-memory lookups. It returns
   ''' Nothing when no row matches.
   ''' </summary>
   Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtvwCustomersAll, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrvwCustomersAll
      ' One filter term per parameter. The terms are ANDed in the Select expression.
      Dim strFilter As New List(Of String)

      Try
         Dim param As SqlClient.SqlParameter
         ' With no parameters the filter is empty, Select returns every row, and the first row of
         ' the table comes back.
         For Each param In aspParams
            ' The name must start with @, which is removed to get the column name for the filter.
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' Unlike the SQL readers, the value is written into the filter text here, so each type
            ' needs its own literal format.
            If TypeOf param.Value Is String Then
               ' Single quotes are doubled so the value stays one literal. A last name value of
               ' it's becomes "ContactLastName = 'it''s'". Substring(1) removes only the first
               ' character, so "@CompanyName" gives CompanyName.
               strFilter.Add(param.ParameterName.Substring(1) & " = '" & CStr(param.Value).Replace("'", "''") & "'")

            ElseIf TypeOf param.Value Is Boolean Then
               ' Booleans are written as the quoted text of CStr, such as 'True', and the filter
               ' engine converts that text for the comparison with the column.
               strFilter.Add(param.ParameterName.Substring(1) & " = '" & CStr(CBool(param.Value)) & "'")

            ElseIf TypeOf param.Value Is Date Then
               ' Dates are written between # signs in invariant-culture format, so the month and
               ' day order does not depend on the machine's culture.
               strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, param.ParameterName.Substring(1) & " = #{0}#", param.Value))

            ElseIf IsNumeric(param.Value) Then
               ' Numbers are formatted with invariant settings, so 2.5 stays "= 2.5" even on a
               ' machine whose culture writes 2,5.
               strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, param.ParameterName.Substring(1) & " = {0}", param.Value))

            Else
               ' A value of any other type stops the lookup. A Nothing value also reaches this
               ' branch, and its GetType call throws, which the outer handler wraps.
               Throw New ApplicationException( _
                  "Cannot select by data type '" & _
                  param.Value.GetType.ToString & _
                  "' on field [" & param.ParameterName.Substring(1) & "]")

            End If
         Next

         ' Select returns the matching rows in table order. The cast to the typed row array
         ' depends on the table's rows being clsDrvwCustomersAll, which GetRowType and
         ' NewRowFromBuilder provide.
         Dim drFound() As clsDrvwCustomersAll = _
            CType(dtTable.Select(String.Join(" AND ", strFilter.ToArray)), clsDrvwCustomersAll())
         ' An empty result gives Nothing, the same signal the database row readers use.
         If (drFound Is Nothing) OrElse (drFound.Length = 0) Then
            Return Nothing
         Else
            ' Only the first match is returned, even if several rows satisfy the filter.
            Return drFound(0)
         End If

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Filter syntax errors, such as a parameter name that is not a column, are wrapped with
         ' this prefix.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.LookupDataRowFromTable: " & _
            "Error filtering data in table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

   End Function

   ''' <summary>
   ''' Copies every row of a loaded typed table that matches all parameter values into a new typed
   ''' table, using the same filter building as LookupDataRowFromTable. The source table is not
   ''' changed.
   ''' </summary>
   Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtvwCustomersAll, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtvwCustomersAll
      ' Filter terms, ANDed later.
      Dim strFilter As New List(Of String)

      Try
         ' The new table gets the eight columns from its constructor, so imported rows land in
         ' matching columns.
         Dim tblData As New clsDtvwCustomersAll
         Dim param As SqlClient.SqlParameter
         ' No parameters gives an empty filter, and every row is copied.
         For Each param In aspParams
            ' The leading @ is required.
            If Not param.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If

            ' String values are quoted, with inner quotes doubled.
            If TypeOf param.Value Is String Then
               ' For example, CompanyName "A'B" becomes "CompanyName = 'A''B'".
               strFilter.Add(param.ParameterName.Substring(1) & " = '" & CStr(param.Value).Replace("'", "''") & "'")

            ElseIf TypeOf param.Value Is Boolean Then
               ' Booleans become quoted True or False text.
               strFilter.Add(param.ParameterName.Substring(1) & " = '" & CStr(CBool(param.Value)) & "'")

            ElseIf TypeOf param.Value Is Date Then
               ' Dates use invariant formatting between # signs.
               strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, param.ParameterName.Substring(1) & " = #{0}#", param.Value))

            ElseIf IsNumeric(param.Value) Then
               ' Numbers use invariant formatting.
               strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, param.ParameterName.Substring(1) & " = {0}", param.Value))

            Else
               ' Unsupported types, and Nothing values, end the lookup with a wrapped error.
               Throw New ApplicationException( _
                  "Cannot select by data type '" & _
                  param.Value.GetType.ToString & _
                  "' on field [" & param.ParameterName.Substring(1) & "]")

            End If
         Next

         ' The matching rows are selected from the source table in table order.
         Dim drFound() As clsDrvwCustomersAll = _
            CType(dtTable.Select(String.Join(" AND ", strFilter.ToArray)), clsDrvwCustomersAll())

         If Not drFound Is Nothing Then
            Dim drAdd As clsDrvwCustomersAll
            For Each drAdd In drFound
               ' ImportRow copies each row with its values and row state into the new table. Later
               ' edits to the copies do not touch the source table.
               tblData.ImportRow(drAdd)
            Next
         End If

         ' A table is returned even when nothing matched, holding zero rows.
         Return tblData

      Catch tae As Threading.ThreadAbortException
         '  rethrow ThreadAbort exception
         Throw
      Catch ex As Exception
         ' Filter and import errors are wrapped with this prefix.
         Throw New ApplicationException( _
            "clsDbvwCustomersAll.LookupDataTableFromTable: " & _
            "Error filtering data in table ""vwCustomersAll"": " & _
            ex.Message, ex)
      End Try

   End Function

#End Region

#Region " Parameter Factories "

#Region " Parameter Factories - Writable Properties "

#Region " Parameter Factories - Writable Properties - Data Table "

   Friend Shared Function ParamContactFirstName(ByVal strContactFirstName As String) As SqlClient.SqlParameter
      Dim spContactFirstName As New SqlClient.SqlParameter
      With spContactFirstName
         .ParameterName = "@ContactFirstName"
         .SqlDbType = SqlDbType.VarChar
         .Value = strContactFirstName
      End With
      Return spContactFirstName
   End Function

   Friend Shared Function ParamContactLastName(ByVal strContactLastName As String) As SqlClient.SqlParameter
      Dim spContactLastName As New SqlClient.SqlParameter
      With spContactLastName
         .ParameterName = "@ContactLastName"
         .SqlDbType = SqlDbType.VarChar
         .Value = strContactLastName
      End With
      Return spContactLastName
   End Function

   ''' <summary>
   ''' Parameter for CompanyName. In the Like readers its String value is used as a LIKE pattern.
   ''' </summary>
   Friend Shared Function ParamCompanyName(ByVal strCompanyName As String) As SqlClient.SqlParameter
      Dim spCompanyName As New SqlClient.SqlParameter
      With spCompanyName
         .ParameterName = "@CompanyName"
         .SqlDbType = SqlDbType.VarChar
         .Value = strCompanyName
      End With
      Return spCompanyName
   End Function

   ''' <summary>
   ''' Parameter for ContactEmail. Each call returns a new object, which matters because one
   ''' SqlParameter can belong to only one command's collection.
   ''' </summary>
   Friend Shared Function ParamContactEmail(ByVal strContactEmail As String) As SqlClient.SqlParameter
      Dim spContactEmail As New SqlClient.SqlParameter
      With spContactEmail
         .ParameterName = "@ContactEmail"
         .SqlDbType = SqlDbType.VarChar
         .Value = strContactEmail
      End With
      Return spContactEmail
   End Function

   ''' <summary>
   ''' Parameter for ContactPhone1. The value is passed as text, so the lookup functions quote it in
   ''' the Select filter.
   ''' </summary>
   Friend Shared Function ParamContactPhone1(ByVal strContactPhone1 As String) As SqlClient.SqlParameter
      Dim spContactPhone1 As New SqlClient.SqlParameter
      With spContactPhone1
         .ParameterName = "@ContactPhone1"
         .SqlDbType = SqlDbType.VarChar
         .Value = strContactPhone1
      End With
      Return spContactPhone1
   End Function

   ''' <summary>
   ''' Parameter for ContactPhone2, following the same name-equals-column rule as the other
   ''' factories.
   ''' </summary>
   Friend Shared Function ParamContactPhone2(ByVal strContactPhone2 As String) As SqlClient.SqlParameter
      Dim spContactPhone2 As New SqlClient.SqlParameter
      With spContactPhone2
         .ParameterName = "@ContactPhone2"
         .SqlDbType = SqlDbType.VarChar
         .Value = strContactPhone2
      End With
      Return spContactPhone2
   End Function

   ''' <summary>
   ''' Parameter for ContactMobile. The VarChar type is fixed here, whatever the caller passes.
   ''' </summary>
   Friend Shared Function ParamContactMobile(ByVal strContactMobile As String) As SqlClient.SqlParameter
      Dim spContactMobile As New SqlClient.SqlParameter
      With spContactMobile
         .ParameterName = "@ContactMobile"
         .SqlDbType = SqlDbType.VarChar
         .Value = strContactMobile
      End With
      Return spContactMobile
   End Function

   ''' <summary>
   ''' Parameter for ContactFax. Combined with other factory parameters, it adds one more ANDed
   ''' condition.
   ''' </summary>
   Friend Shared Function ParamContactFax(ByVal strContactFax As String) As SqlClient.SqlParameter
      Dim spContactFax As New SqlClient.SqlParameter
      With spContactFax
         .ParameterName = "@ContactFax"
         .SqlDbType = SqlDbType.VarChar
         .Value = strContactFax
      End With
      Return spContactFax
   End Function

#End Region

#End Region

#End Region

#Region " clsDtvwCustomersAll "

   ''' <summary>
   ''' The typed table for the view's eight string columns. The readers fill it and OrderByClause
   ''' uses it as the list of valid sort columns. It keeps a field per column so the typed row
   ''' properties can address columns without a name lookup, and it raises typed versions of the
   ''' DataTable row events.
   ''' </summary>
   Friend Class clsDtvwCustomersAll
      Inherits TypedTableBase(Of clsDrvwCustomersAll)

      ''' <summary>
      ''' The column fields are set by InitClass when the table is built, and set again by InitVars
      ''' after cloning or deserialization. The row properties read them through the public Column
      ''' properties.
      ''' </summary>
      Private m_dcContactFirstName As DataColumn
      Private m_dcContactLastName As DataColumn
      Private m_dcCompanyName As DataColumn
      Private m_dcContactEmail As DataColumn
      Private m_dcContactPhone1 As DataColumn
      Private m_dcContactPhone2 As DataColumn
      Private m_dcContactMobile As DataColumn
      Private m_dcContactFax As DataColumn

#Region " Constructors "

      ''' <summary>
      ''' The table name is set before the columns are added, so a table created here is named
      ''' vwCustomersAll.
      ''' </summary>
      Public Sub New()
         Me.TableName = "vwCustomersAll"

         ' BeginInit and EndInit bracket the column setup so the table treats it as one
         ' initialization.
         Me.BeginInit()
         InitClass()
         Me.EndInit()
      End Sub

      ''' <summary>
      ''' Copies naming and format settings from an existing table but adds no columns and leaves
      ''' the column fields unset until InitVars runs. It reads table.DataSet, so the source table
      ''' must belong to a DataSet.
      ''' </summary>
      Friend Sub New(ByVal table As DataTable)
         Me.TableName = table.TableName
         ' Case sensitivity, locale and namespace are copied only where they differ from the
         ' owning DataSet's settings.
         If table.CaseSensitive <> table.DataSet.CaseSensitive Then Me.CaseSensitive = table.CaseSensitive
         If table.Locale.ToString <> table.DataSet.Locale.ToString Then Me.Locale = table.Locale
         If table.Namespace <> table.DataSet.Namespace Then Me.Namespace = table.Namespace
         Me.Prefix = table.Prefix
         Me.MinimumCapacity = table.MinimumCapacity
      End Sub

      ''' <summary>
      ''' Deserialization restores the columns through the base class. InitVars then points the
      ''' fields at them by name.
      ''' </summary>
      Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
         MyBase.New(info, context)
         InitVars()
      End Sub

#End Region

#Region " Column Object Properties "

      ''' <summary>
      ''' Exposes the column object so rows can index by DataColumn instead of by name.
      ''' </summary>
      Public ReadOnly Property ContactFirstNameColumn() As DataColumn
         Get
            Return m_dcContactFirstName
         End Get
      End Property

      Public ReadOnly Property ContactLastNameColumn() As DataColumn
         Get
            Return m_dcContactLastName
         End Get
      End Property

      Public ReadOnly Property CompanyNameColumn() As DataColumn
         Get
            Return m_dcCompanyName
         End Get
      End Property

      Public ReadOnly Property ContactEmailColumn() As DataColumn
         Get
            Return m_dcContactEmail
         End Get
      End Property

      Public ReadOnly Property ContactPhone1Column() As DataColumn
         Get
            Return m_dcContactPhone1
         End Get
      End Property

      Public ReadOnly Property ContactPhone2Column() As DataColumn
         Get
            Return m_dcContactPhone2
         End Get
      End Property

      Public ReadOnly Property ContactMobileColumn() As DataColumn
         Get
            Return m_dcContactMobile
         End Get
      End Property

      Public ReadOnly Property ContactFaxColumn() As DataColumn
         Get
            Return m_dcContactFax
         End Get
      End Property

#End Region

#Region " Row Quantity "

      ''' <summary>
      ''' The number of rows in the table, the same as Rows.Count.
      ''' </summary>
      Public ReadOnly Property Count() As Integer
         Get
            Return Me.Rows.Count
         End Get
      End Property

#End Region

#Region " Row Object Index "

      ''' <summary>
      ''' Typed access by position. An index outside the row range throws from Rows.
      ''' </summary>
      Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrvwCustomersAll
         Get
            Return CType(Me.Rows(index), clsDrvwCustomersAll)
         End Get
      End Property

#End Region

#Region " Data Connectors "

      ''' <summary>
      ''' Typed counterparts of the DataTable row events. Handlers receive the row already cast to
      ''' clsDrvwCustomersAll.
      ''' </summary>
      Public Event vwCustomersAllRowChanging As vwCustomersAllRowChangeEventHandler
      Public Event vwCustomersAllRowChanged As vwCustomersAllRowChangeEventHandler
      Public Event vwCustomersAllRowDeleting As vwCustomersAllRowChangeEventHandler
      Public Event vwCustomersAllRowDeleted As vwCustomersAllRowChangeEventHandler

      ''' <summary>
      ''' Adds a row that was created by this table, for example through NewvwCustomersAllRow.
      ''' </summary>
      Public Overloads Sub AddvwCustomersAllRow(ByVal row As clsDrvwCustomersAll)
         Me.Rows.Add(row)
      End Sub

      ''' <summary>
      ''' Creates a row from eight strings and adds it to the table. Every column rejects DBNull, so
      ''' each argument must be a real string.
      ''' </summary>
      Public Overloads Function AddvwCustomersAllRow( _
         ByVal ContactFirstName As String, _
         ByVal ContactLastName As String, _
         ByVal CompanyName As String, _
         ByVal ContactEmail As String, _
         ByVal ContactPhone1 As String, _
         ByVal ContactPhone2 As String, _
         ByVal ContactMobile As String, _
         ByVal ContactFax As String _
         ) As clsDrvwCustomersAll

         ' NewRow goes through NewRowFromBuilder, so the cast to the typed row holds.
         Dim drAdd As clsDrvwCustomersAll = CType(Me.NewRow, clsDrvwCustomersAll)
         ' Declared with upper bound 7, which gives eight slots, one per column.
         Dim workArray(7) As Object
         workArray(0) = ContactFirstName
         workArray(1) = ContactLastName
         workArray(2) = CompanyName
         workArray(3) = ContactEmail
         workArray(4) = ContactPhone1
         workArray(5) = ContactPhone2
         workArray(6) = ContactMobile
         workArray(7) = ContactFax
         ' ItemArray assigns by position, so the slot order must follow the column order that
         ' InitClass adds: first name, last name, company, email, phone 1, phone 2, mobile, fax.
         drAdd.ItemArray = workArray
         ' Column rules are checked when the row is added, and any violation throws here.
         Me.Rows.Add(drAdd)

         Return drAdd
      End Function

      ''' <summary>
      ''' Rebinds the column fields by name on the clone, so they point at the clone's own columns
      ''' and not the source table's.
      ''' </summary>
      Public Overrides Function Clone() As DataTable
         Dim cln As clsDtvwCustomersAll = CType(MyBase.Clone(), clsDtvwCustomersAll)
         cln.InitVars()
         Return cln
      End Function

      ''' <summary>
      ''' DataTable calls this when it needs a new instance, as in Clone, so the copy is typed and
      ''' built with its columns.
      ''' </summary>
      Protected Overrides Function CreateInstance() As DataTable
         Return New clsDtvwCustomersAll()
      End Function

      ''' <summary>
      ''' Points each column field at the column of the same name. A missing column leaves its field
      ''' Nothing.
      ''' </summary>
      Friend Sub InitVars()
         m_dcContactFirstName = MyBase.Columns("ContactFirstName")
         m_dcContactLastName = MyBase.Columns("ContactLastName")
         m_dcCompanyName = MyBase.Columns("CompanyName")
         m_dcContactEmail = MyBase.Columns("ContactEmail")
         m_dcContactPhone1 = MyBase.Columns("ContactPhone1")
         m_dcContactPhone2 = MyBase.Columns("ContactPhone2")
         m_dcContactMobile = MyBase.Columns("ContactMobile")
         m_dcContactFax = MyBase.Columns("ContactFax")
      End Sub

      ''' <summary>
      ''' Creates the eight String columns in a fixed order, each mapped as an element and each
      ''' rejecting DBNull. This order is the position order that AddvwCustomersAllRow relies on.
      ''' </summary>
      Private Sub InitClass()
         m_dcContactFirstName = New DataColumn("ContactFirstName", GetType(String), Nothing, System.Data.MappingType.Element)
         ' Because no column accepts DBNull, the typed string getters on the row can cast without
         ' a DBNull check. A NULL value coming from the view conflicts with this constraint.
         m_dcContactFirstName.AllowDBNull = False
         MyBase.Columns.Add(m_dcContactFirstName)
         m_dcContactLastName = New DataColumn("ContactLastName", GetType(String), Nothing, System.Data.MappingType.Element)
         m_dcContactLastName.AllowDBNull = False
         MyBase.Columns.Add(m_dcContactLastName)
         m_dcCompanyName = New DataColumn("CompanyName", GetType(String), Nothing, System.Data.MappingType.Element)
         m_dcCompanyName.AllowDBNull = False
         MyBase.Columns.Add(m_dcCompanyName)
         m_dcContactEmail = New DataColumn("ContactEmail", GetType(String), Nothing, System.Data.MappingType.Element)
         m_dcContactEmail.AllowDBNull = False
         MyBase.Columns.Add(m_dcContactEmail)
         m_dcContactPhone1 = New DataColumn("ContactPhone1", GetType(String), Nothing, System.Data.MappingType.Element)
         m_dcContactPhone1.AllowDBNull = False
         MyBase.Columns.Add(m_dcContactPhone1)
         m_dcContactPhone2 = New DataColumn("ContactPhone2", GetType(String), Nothing, System.Data.MappingType.Element)
         m_dcContactPhone2.AllowDBNull = False
         MyBase.Columns.Add(m_dcContactPhone2)
         m_dcContactMobile = New DataColumn("ContactMobile", GetType(String), Nothing, System.Data.MappingType.Element)
         m_dcContactMobile.AllowDBNull = False
         MyBase.Columns.Add(m_dcContactMobile)
         m_dcContactFax = New DataColumn("ContactFax", GetType(String), Nothing, System.Data.MappingType.Element)
         m_dcContactFax.AllowDBNull = False
         MyBase.Columns.Add(m_dcContactFax)
      End Sub

      ''' <summary>
      ''' Creates a detached typed row with this table's columns. It is not added until passed to
      ''' AddvwCustomersAllRow.
      ''' </summary>
      Public Function NewvwCustomersAllRow() As clsDrvwCustomersAll
         Return CType(NewRow(), clsDrvwCustomersAll)
      End Function

      ''' <summary>
      ''' Every row the table creates, including those from Fill and NewRow, is made here as
      ''' clsDrvwCustomersAll. This is why the casts elsewhere in the class hold.
      ''' </summary>
      Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
         Return New clsDrvwCustomersAll(builder)
      End Function

      ''' <summary>
      ''' Tells DataTable which class its rows are, matching NewRowFromBuilder.
      ''' </summary>
      Protected Overrides Function GetRowType() As System.Type
         Return GetType(clsDrvwCustomersAll)
      End Function

      ''' <summary>
      ''' The base call runs first, so the ordinary RowChanged event fires before the typed one.
      ''' </summary>
      Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
         MyBase.OnRowChanged(e)
         ' vwCustomersAllRowChangedEvent is the hidden delegate field VB creates for the event.
         ' Testing it skips building event args when nothing is subscribed.
         If (vwCustomersAllRowChangedEvent Is Nothing) = False Then
            RaiseEvent vwCustomersAllRowChanged(Me, New clsDtvwCustomersAllRowChangeEventArgs(CType(e.Row, clsDrvwCustomersAll), e.Action))
         End If
      End Sub

      ''' <summary>
      ''' Runs before a change is committed. The base event fires first, then the typed one with the
      ''' same action.
      ''' </summary>
      Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
         MyBase.OnRowChanging(e)
         If (vwCustomersAllRowChangingEvent Is Nothing) = False Then
            RaiseEvent vwCustomersAllRowChanging(Me, New clsDtvwCustomersAllRowChangeEventArgs(CType(e.Row, clsDrvwCustomersAll), e.Action))
         End If
      End Sub

      ''' <summary>
      ''' Raised after a row is deleted, with the row still passed as the typed class.
      ''' </summary>
      Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
         MyBase.OnRowDeleted(e)
         If (vwCustomersAllRowDeletedEvent Is Nothing) = False Then
            RaiseEvent vwCustomersAllRowDeleted(Me, New clsDtvwCustomersAllRowChangeEventArgs(CType(e.Row, clsDrvwCustomersAll), e.Action))
         End If
      End Sub

      ''' <summary>
      ''' Raised before a deletion. The base handler runs first.
      ''' </summary>
      Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
         MyBase.OnRowDeleting(e)
         If (vwCustomersAllRowDeletingEvent Is Nothing) = False Then
            RaiseEvent vwCustomersAllRowDeleting(Me, New clsDtvwCustomersAllRowChangeEventArgs(CType(e.Row, clsDrvwCustomersAll), e.Action))
         End If
      End Sub

      ''' <summary>
      ''' Removes the row from the table's collection.
      ''' </summary>
      Public Sub RemovevwCustomersAllRow(ByVal row As clsDrvwCustomersAll)
         Me.Rows.Remove(row)
      End Sub

      ''' <summary>
      ''' Signature for the typed row events. The argument carries the typed row and the
      ''' DataRowAction.
      ''' </summary>
      Public Delegate Sub vwCustomersAllRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtvwCustomersAllRowChangeEventArgs)

#End Region

   End Class

#End Region

#Region " clsDrvwCustomersAll "

   ''' <summary>
   ''' A row of the typed table that exposes each of the eight view columns as a String property.
   ''' Reads and writes go through the owning table's cached DataColumn objects.
   ''' </summary>
   Friend Class clsDrvwCustomersAll
      Inherits DataRow

      ''' <summary>
      ''' The owning typed table, cached once so each property can reach its column object directly.
      ''' </summary>
      Private m_dtvwCustomersAll As clsDtvwCustomersAll

      ''' <summary>
      ''' Only DataTable machinery supplies a DataRowBuilder, so rows are made by the table's
      ''' NewRowFromBuilder, never by callers directly.
      ''' </summary>
      Friend Sub New(ByVal rb As DataRowBuilder)
         MyBase.New(rb)
         ' The cast holds because the builder belongs to a clsDtvwCustomersAll, which is the only
         ' table that creates this row type.
         m_dtvwCustomersAll = CType(Table, clsDtvwCustomersAll)
      End Sub

      ''' <summary>
      ''' Reads and writes ContactFirstName through the cached column. The getter casts to String,
      ''' which works because the column rejects DBNull.
      ''' </summary>
      Public Property ContactFirstName() As String
         Get
            ' Indexing by the DataColumn object avoids a name lookup on each read.
            Return CType(Me(m_dtvwCustomersAll.ContactFirstNameColumn), String)
         End Get
         Set(ByVal Value As String)
            ' Assigning Nothing gives the column its default value, which this column rejects when
            ' the change is committed.
            Me(m_dtvwCustomersAll.ContactFirstNameColumn) = Value
         End Set
      End Property

      ''' <summary>
      ''' Last name through the cached column, cast to String.
      ''' </summary>
      Public Property ContactLastName() As String
         Get
            Return CType(Me(m_dtvwCustomersAll.ContactLastNameColumn), String)
         End Get
         Set(ByVal Value As String)
            Me(m_dtvwCustomersAll.ContactLastNameColumn) = Value
         End Set
      End Property

      ''' <summary>
      ''' Company name. This column is also accepted by OrderByClause and the filter builders.
      ''' </summary>
      Public Property CompanyName() As String
         Get
            Return CType(Me(m_dtvwCustomersAll.CompanyNameColumn), String)
         End Get
         Set(ByVal Value As String)
            Me(m_dtvwCustomersAll.CompanyNameColumn) = Value
         End Set
      End Property

      ''' <summary>
      ''' Email address column, typed as String.
      ''' </summary>
      Public Property ContactEmail() As String
         Get
            Return CType(Me(m_dtvwCustomersAll.ContactEmailColumn), String)
         End Get
         Set(ByVal Value As String)
            Me(m_dtvwCustomersAll.ContactEmailColumn) = Value
         End Set
      End Property

      ''' <summary>
      ''' First phone column.
      ''' </summary>
      Public Property ContactPhone1() As String
         Get
            Return CType(Me(m_dtvwCustomersAll.ContactPhone1Column), String)
         End Get
         Set(ByVal Value As String)
            Me(m_dtvwCustomersAll.ContactPhone1Column) = Value
         End Set
      End Property

      ''' <summary>
      ''' Second phone column.
      ''' </summary>
      Public Property ContactPhone2() As String
         Get
            Return CType(Me(m_dtvwCustomersAll.ContactPhone2Column), String)
         End Get
         Set(ByVal Value As String)
            Me(m_dtvwCustomersAll.ContactPhone2Column) = Value
         End Set
      End Property

      ''' <summary>
      ''' Mobile number column.
      ''' </summary>
      Public Property ContactMobile() As String
         Get
            Return CType(Me(m_dtvwCustomersAll.ContactMobileColumn), String)
         End Get
         Set(ByVal Value As String)
            Me(m_dtvwCustomersAll.ContactMobileColumn) = Value
         End Set
      End Property

      ''' <summary>
      ''' Fax column, the last of the eight in InitClass order.
      ''' </summary>
      Public Property ContactFax() As String
         Get
            Return CType(Me(m_dtvwCustomersAll.ContactFaxColumn), String)
         End Get
         Set(ByVal Value As String)
            Me(m_dtvwCustomersAll.ContactFaxColumn) = Value
         End Set
      End Property

   End Class

#End Region

#Region " clsDtvwCustomersAllRowChangeEventArgs "

   ''' <summary>
   ''' Carries the typed row and the DataRowAction for the table's typed row events, so handlers
   ''' need no cast.
   ''' </summary>
   Friend Class clsDtvwCustomersAllRowChangeEventArgs
      Inherits System.EventArgs

      ''' <summary>
      ''' The row the event concerns, set once in the constructor and then only read.
      ''' </summary>
      Private eventRow As clsDrvwCustomersAll
      ''' <summary>
      ''' The action the base event reported, such as Add, Change or Delete.
      ''' </summary>
      Private eventAction As System.Data.DataRowAction

      ''' <summary>
      ''' Stores both values unchanged. The table creates a new instance for each event it raises.
      ''' </summary>
      Public Sub New(ByVal row As clsDrvwCustomersAll, ByVal action As DataRowAction)
         eventRow = row
         eventAction = action
      End Sub

      ''' <summary>
      ''' The typed row passed to the event.
      ''' </summary>
      Public ReadOnly Property Row() As clsDrvwCustomersAll
         Get
            Return eventRow
         End Get
      End Property

      ''' <summary>
      ''' The DataRowAction from the underlying DataTable event.
      ''' </summary>
      Public ReadOnly Property Action() As DataRowAction
         Get
            Return eventAction
         End Get
      End Property

   End Class

#End Region

End Class
