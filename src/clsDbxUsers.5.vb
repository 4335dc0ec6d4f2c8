' Reads rows of the xUsers table for the rest of the class and returns them as a typed row
' (clsDrxUsers), table (clsDtxUsers) or data set (clsDsxUsers). Every method starts from the same
' five-column SELECT. It may add a WHERE clause built from the names of the SqlParameter objects
' passed in, and an ORDER BY clause produced by BuildOrderBy, then fills a new result through a
' SqlDataAdapter. The "Like" variants compare string-valued parameters with LIKE and all other
' values with =, while the plain variants use = for every parameter. Any failure other than a
' thread abort is rethrown as an ApplicationException that names the table and carries the
' original exception as InnerException.
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Threading

Partial Friend NotInheritable Class clsDbxUsers

  ''' <summary>
  ''' The only column names BuildOrderBy will emit. Matching is case-insensitive and the entry's own
  ''' spelling is what goes into the SQL, so "username" comes out as [UserName]. A column added to
  ''' the SELECT lists but not here cannot be sorted on.
  ''' </summary>
  Private Shared ReadOnly astrSortColumns() As String = {"UserID", "UserName", "UserPassword", "UserIsActive", "PrivilegeID"}

  ''' <summary>
  ''' Turns a comma-separated sort expression into an ORDER BY list, term by term. For example,
  ''' "username desc, [UserID]" becomes "[UserName] DESC, [UserID]". Any term it cannot match throws
  ''' ApplicationException, which the calling method's Try block rewraps. A Nothing argument fails
  ''' on Split, and an empty string yields one empty term, so both end in an exception rather than
  ''' an empty ORDER BY.
  ''' </summary>
  Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
    Dim strTerms As New List(Of String)
    For Each strItem As String In strOrderBy.Split(","c)
      ' Splitting on spaces and tabs with empty entries removed lets "UserName   DESC" give
      ' exactly two parts. A blank term, such as the one after a trailing comma, gives zero parts.
      Dim strParts() As String = strItem.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
      ' Zero parts (blank term) or three or more parts (e.g. "UserName DESC X") are rejected, and
      ' the message quotes the whole expression.
      If strParts.Length < 1 OrElse strParts.Length > 2 Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
      Dim strColumn As String = strParts(0)
      ' Strips one pair of surrounding brackets, so "[PrivilegeID]" is matched as "PrivilegeID".
      ' The length test keeps "[]" intact, and it then fails the lookup below.
      If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
      ' Array.Find returns Nothing when no entry equals the column name ignoring case.
      Dim strMatch As String = Array.Find(astrSortColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
      ' The message quotes the term as the caller wrote it, brackets included.
      If strMatch Is Nothing Then Throw New ApplicationException("Invalid sort column: " & strParts(0))
      ' The term is rebuilt from the whitelist entry, not from caller text, and bracketed as in
      ' the SELECT lists.
      Dim strTerm As String = "[" & strMatch & "]"
      If strParts.Length = 2 Then
        ' The direction is accepted in any case and written upper-case, so "desc" becomes " DESC".
        ' A single-part term gets no direction and uses the server default.
        If strParts(1).Equals("ASC", StringComparison.OrdinalIgnoreCase) OrElse strParts(1).Equals("DESC", StringComparison.OrdinalIgnoreCase) Then
          strTerm &= " " & strParts(1).ToUpperInvariant()
        Else
          Throw New ApplicationException("Invalid sort direction: " & strParts(1))
        End If
      End If
      strTerms.Add(strTerm)
    Next
    ' Terms are joined in caller order. Repeated columns are not merged, so "UserID, userid"
    ' yields "[UserID], [UserID]".
    Return Join(strTerms.ToArray, ", ")
  End Function

  '*******************************************************************************
  ' GetRecordLike
  '*******************************************************************************
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                       ByVal ParamArray aspParams() As SqlParameter) As clsDsxUsers
    ' Fills a new clsDsxUsers, under the table name "xUsers", with rows matching every given
    ' parameter, and passes no transaction to the command. Each parameter name without its '@' is
    ' used as the column name: @UserName with "adm%" gives [UserName] LIKE @UserName, and @UserID
    ' with 5 gives [UserID] = @UserID, joined by AND. With no parameters, all rows are returned.
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim strWhereExpressions As New List(Of String)
      Dim strNewWhereExpression As String

      strSql = <![CDATA[SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]]]>.Value()

      ' Build WHERE expressions
      For Each spParam In aspParams
        ' The same name serves as the SQL placeholder, so it must begin with '@'. A bad name is
        ' rejected before any SQL is built or run.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Only values that are String at call time take the LIKE branch. Numbers, Booleans,
        ' Nothing and DBNull all get =.
        If TypeOf (spParam.Value) Is String Then
          ' Trim removes '@' from both ends of the name to form the column. Wildcards such as %
          ' must be inside the parameter value, since none are added here.
          strNewWhereExpression = "[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName
        Else
          strNewWhereExpression = "[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName
        End If
        strWhereExpressions.Add(strNewWhereExpression)
      Next

      ' Without parameters no WHERE is added, and the plain SELECT returns the whole table.
      If strWhereExpressions.Count > 0 Then strSql &= " WHERE " & Join(strWhereExpressions.ToArray, " AND ")

      Using cmdSelect As New SqlCommand(strSql, scConnection)
        ' CommandTimeout is in seconds; the same value is used by every query in this class.
        cmdSelect.CommandTimeout = 30
        ' The caller's own SqlParameter objects are attached, so each must not already belong to
        ' another command's parameter collection.
        cmdSelect.Parameters.AddRange(aspParams)
        Using adpSelect As New SqlDataAdapter(cmdSelect)
          ' The function name serves as the result variable, so the new data set is what returns
          ' once Fill completes.
          GetRecordLike = New clsDsxUsers
          ' Naming the table "xUsers" makes Fill load the rows into the data set's table of that
          ' name instead of a default-named one.
          adpSelect.Fill(GetRecordLike, "xUsers")
        End Using
      End Using
    Catch oExcept As ThreadAbortException
      ' Thread aborts are passed on unchanged; all other exceptions are wrapped below with the
      ' table name and the original as inner exception.
      Throw
    Catch oExcept As Exception
      Throw New ApplicationException("clsDbxUsers.GetRecord: Error retrieving data from table ""xUsers"": " & oExcept.Message, oExcept)
    End Try
  End Function

  '*******************************************************************************
  ' GetDataRow
  '*******************************************************************************
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrxUsers
    ' Returns the first row of the unfiltered table, or Nothing when the table is empty. With no
    ' ORDER BY, which row comes first is up to the server. The transaction is attached to the
    ' command; Nothing runs it outside any transaction.
    Try
      Dim strSql As String

      strSql = <![CDATA[SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]]]>.Value()

      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        Using adpSelect As New SqlDataAdapter(cmdSelect)
          Using dtSelect As New clsDtxUsers
            ' Fill loads every row of the table even though only the first is returned.
            adpSelect.Fill(dtSelect)
            If dtSelect.Rows.Count > 0 Then
              ' The cast expects clsDtxUsers to hold clsDrxUsers rows. Otherwise it throws
              ' InvalidCastException, which is wrapped below.
              GetDataRow = DirectCast(dtSelect.Rows(0), clsDrxUsers)
            Else
              GetDataRow = Nothing
            End If
          End Using
        End Using
      End Using
    Catch oExcept As ThreadAbortException
      Throw
    Catch oExcept As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataRow: Error retrieving data from table ""xUsers"": " & oExcept.Message, oExcept)
    End Try
  End Function

  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsDrxUsers
    ' Returns the first row whose columns equal all the given parameters, or Nothing if none
    ' match. Unlike the Like variants, a string such as "adm%" is compared literally with =. For
    ' example, @UserName = "bob" builds WHERE [UserName] = @UserName.
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim strWhereExpressions As New List(Of String)
      Dim strNewWhereExpression As String

      strSql = <![CDATA[SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]]]>.Value()

      ' Build WHERE expressions
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Every parameter, whatever its type, becomes an equality test on the column named after
        ' it.
        strNewWhereExpression = "[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName
        strWhereExpressions.Add(strNewWhereExpression)
      Next

      ' An empty parameter array leaves the query unfiltered, so the result is then the same as
      ' the overload without parameters.
      If strWhereExpressions.Count > 0 Then strSql &= " WHERE " & Join(strWhereExpressions.ToArray, " AND ")

      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using adpSelect As New SqlDataAdapter(cmdSelect)
          Using dtSelect As New clsDtxUsers
            adpSelect.Fill(dtSelect)
            If dtSelect.Rows.Count > 0 Then
              GetDataRow = DirectCast(dtSelect.Rows(0), clsDrxUsers)
            Else
              GetDataRow = Nothing
            End If
          End Using
        End Using
      End Using
    Catch oExcept As ThreadAbortException
      Throw
    Catch oExcept As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataRow: Error retrieving data from table ""xUsers"": " & oExcept.Message, oExcept)
    End Try
  End Function

  '*******************************************************************************
  ' GetDataRowLike
  '*******************************************************************************
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDrxUsers
    ' Like the parameter overload of GetDataRow, but string values are compared with LIKE. A
    ' pattern such as "a%" can match many rows; only the first one the server returns is handed
    ' back, or Nothing when none match.
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim strWhereExpressions As New List(Of String)
      Dim strNewWhereExpression As String

      strSql = <![CDATA[SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]]]>.Value()

      ' Build WHERE expressions
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The LIKE/= choice is made per parameter, so one call can mix a LIKE test on a name with
        ' an equality test on an ID.
        If TypeOf (spParam.Value) Is String Then
          strNewWhereExpression = "[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName
        Else
          strNewWhereExpression = "[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName
        End If
        strWhereExpressions.Add(strNewWhereExpression)
      Next

      If strWhereExpressions.Count > 0 Then strSql &= " WHERE " & Join(strWhereExpressions.ToArray, " AND ")

      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using adpSelect As New SqlDataAdapter(cmdSelect)
          Using dtSelect As New clsDtxUsers
            adpSelect.Fill(dtSelect)
            If dtSelect.Rows.Count > 0 Then
              GetDataRowLike = DirectCast(dtSelect.Rows(0), clsDrxUsers)
            Else
              GetDataRowLike = Nothing
            End If
          End Using
        End Using
      End Using
    Catch oExcept As ThreadAbortException
      Throw
    Catch oExcept As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataRow: Error retrieving data from table ""xUsers"": " & oExcept.Message, oExcept)
    End Try
  End Function

  '*******************************************************************************
  ' GetDataRow
  '*******************************************************************************
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal lngUserID As Long) As clsDrxUsers
    ' Looks up rows by UserID through a fixed parameterized query and returns the first match, or
    ' Nothing. AddWithValue infers the parameter type from the Long argument, which maps to
    ' BigInt.
    Try
      Dim strSql As String

      strSql = <![CDATA[SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] WHERE [UserID] = @UserID]]>.Value()

      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddWithValue("@UserID", lngUserID)
        Using adpSelect As New SqlDataAdapter(cmdSelect)
          Using dtSelect As New clsDtxUsers
            adpSelect.Fill(dtSelect)
            ' Zero rows means no user with that ID; the caller receives Nothing rather than an
            ' exception.
            If dtSelect.Rows.Count > 0 Then
              GetDataRow = DirectCast(dtSelect.Rows(0), clsDrxUsers)
            Else
              GetDataRow = Nothing
            End If
          End Using
        End Using
      End Using
    Catch oExcept As ThreadAbortException
      Throw
    Catch oExcept As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataRow: Error retrieving data from table ""xUsers"": " & oExcept.Message, oExcept)
    End Try
  End Function

  '*******************************************************************************
  ' GetDataTable
  '*******************************************************************************
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction) As clsDtxUsers
    ' Returns every row of xUsers in a new clsDtxUsers, in whatever order the server returns them.
    Try
      Dim strSql As String

      strSql = <![CDATA[SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]]]>.Value()

      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        Using adpSelect As New SqlDataAdapter(cmdSelect)
          GetDataTable = New clsDtxUsers
          ' The new table is created before Fill, so on success the caller always gets a table,
          ' empty when xUsers has no rows.
          adpSelect.Fill(GetDataTable)
        End Using
      End Using
    Catch oExcept As ThreadAbortException
      Throw
    Catch oExcept As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & oExcept.Message, oExcept)
    End Try
  End Function

  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction) As clsDtxUsers
    ' Returns all rows in the order given by strOrderBy. BuildOrderBy runs while the SQL string is
    ' built, so an invalid sort expression throws before any command exists and is wrapped like a
    ' database error.
    Try
      Dim strSql As String

      ' The literal ends in "ORDER BY " with a trailing space, and the validated column list is
      ' concatenated directly after it.
      strSql = <![CDATA[SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] ORDER BY ]]>.Value() & BuildOrderBy(strOrderBy)

      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        Using adpSelect As New SqlDataAdapter(cmdSelect)
          GetDataTableSort = New clsDtxUsers
          adpSelect.Fill(GetDataTableSort)
        End Using
      End Using
    Catch oExcept As ThreadAbortException
      Throw
    Catch oExcept As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & oExcept.Message, oExcept)
    End Try
  End Function

  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDtxUsers
    ' Returns all rows whose columns equal every given parameter. String values are matched
    ' exactly, not as patterns. With no parameters, the whole table is returned.
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim strWhereExpressions As New List(Of String)
      Dim strNewWhereExpression As String

      strSql = <![CDATA[SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]]]>.Value()

      ' Build WHERE expressions
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The column name comes from the parameter name with '@' trimmed, so @PrivilegeID filters
        ' on [PrivilegeID].
        strNewWhereExpression = "[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName
        strWhereExpressions.Add(strNewWhereExpression)
      Next

      If strWhereExpressions.Count > 0 Then strSql &= " WHERE " & Join(strWhereExpressions.ToArray, " AND ")

      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using adpSelect As New SqlDataAdapter(cmdSelect)
          GetDataTable = New clsDtxUsers
          adpSelect.Fill(GetDataTable)
        End Using
      End Using
    Catch oExcept As ThreadAbortException
      Throw
    Catch oExcept As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & oExcept.Message, oExcept)
    End Try
  End Function

  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDtxUsers
    ' Equality filter as in the GetDataTable parameter overload, plus an ORDER BY from strOrderBy.
    ' With @UserIsActive = True and "UserName", the SQL ends "WHERE [UserIsActive] = @UserIsActive
    ' ORDER BY [UserName]".
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim strWhereExpressions As New List(Of String)
      Dim strNewWhereExpression As String

      strSql = <![CDATA[SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]]]>.Value()

      ' Build WHERE expressions
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strNewWhereExpression = "[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName
        strWhereExpressions.Add(strNewWhereExpression)
      Next

      If strWhereExpressions.Count > 0 Then strSql &= " WHERE " & Join(strWhereExpressions.ToArray, " AND ")
      ' ORDER BY is appended after any WHERE because SQL requires that order. It is added even
      ' when no parameters were passed, so the sort expression is always required.
      strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using adpSelect As New SqlDataAdapter(cmdSelect)
          GetDataTableSort = New clsDtxUsers
          adpSelect.Fill(GetDataTableSort)
        End Using
      End Using
    Catch oExcept As ThreadAbortException
      Throw
    Catch oExcept As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & oExcept.Message, oExcept)
    End Try
  End Function

  '*******************************************************************************
  ' GetDataTableLike
  '*******************************************************************************
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDtxUsers
    ' Returns all rows matching every parameter, with LIKE for string values and = for the rest. A
    ' string without wildcards behaves like an equality test apart from LIKE's own pattern
    ' characters.
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim strWhereExpressions As New List(Of String)
      Dim strNewWhereExpression As String

      strSql = <![CDATA[SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]]]>.Value()

      ' Build WHERE expressions
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf (spParam.Value) Is String Then
          strNewWhereExpression = "[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName
        Else
          strNewWhereExpression = "[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName
        End If
        strWhereExpressions.Add(strNewWhereExpression)
      Next

      ' Conditions are combined with AND only; there is no way to express OR through these
      ' parameters.
      If strWhereExpressions.Count > 0 Then strSql &= " WHERE " & Join(strWhereExpressions.ToArray, " AND ")

      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using adpSelect As New SqlDataAdapter(cmdSelect)
          GetDataTableLike = New clsDtxUsers
          adpSelect.Fill(GetDataTableLike)
        End Using
      End Using
    Catch oExcept As ThreadAbortException
      Throw
    Catch oExcept As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & oExcept.Message, oExcept)
    End Try
  End Function

  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsDtxUsers
    ' Combines the LIKE/= filter of GetDataTableLike with the validated sort of BuildOrderBy. The
    ' WHERE clause is completed before the ORDER BY is appended.
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim strWhereExpressions As New List(Of String)
      Dim strNewWhereExpression As String

      strSql = <![CDATA[SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]]]>.Value()

      ' Build WHERE expressions
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf (spParam.Value) Is String Then
          strNewWhereExpression = "[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName
        Else
          strNewWhereExpression = "[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName
        End If
        strWhereExpressions.Add(strNewWhereExpression)
      Next

      If strWhereExpressions.Count > 0 Then strSql &= " WHERE " & Join(strWhereExpressions.ToArray, " AND ")
      ' Sort validation happens after the WHERE clause is built, so a bad parameter name is
      ' reported ahead of a bad sort expression.
      strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using adpSelect As New SqlDataAdapter(cmdSelect)
          GetDataTableLikeSort = New clsDtxUsers
          adpSelect.Fill(GetDataTableLikeSort)
        End Using
      End Using
    Catch oExcept As ThreadAbortException
      Throw
    Catch oExcept As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & oExcept.Message, oExcept)
    End Try
  End Function

  '*******************************************************************************
  ' GetDataTable
  '*******************************************************************************
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal lngUserID As Long) As clsDtxUsers
    ' Returns a table holding the rows whose UserID equals lngUserID, empty when there are none.
    ' This uses the same fixed query as the single-row UserID overload of GetDataRow.
    Try
      Dim strSql As String

      strSql = <![CDATA[SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] WHERE [UserID] = @UserID]]>.Value()

      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddWithValue("@UserID", lngUserID)
        Using adpSelect As New SqlDataAdapter(cmdSelect)
          GetDataTable = New clsDtxUsers
          adpSelect.Fill(GetDataTable)
        End Using
      End Using
    Catch oExcept As ThreadAbortException
      Throw
    Catch oExcept As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & oExcept.Message, oExcept)
    End Try
  End Function


  ''' <summary>
  ''' UserID lookup with a caller-supplied sort. The literal already contains the WHERE clause, so
  ''' the ORDER BY text can be appended to it directly.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal lngUserID As Long) As clsDtxUsers
    Try
      Dim strSql As String

      ' The @UserID placeholder is inside the literal and is bound from lngUserID below, while the
      ' sort list is concatenated from BuildOrderBy's output.
      strSql = <![CDATA[SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] WHERE [UserID] = @UserID ORDER BY ]]>.Value() & BuildOrderBy(strOrderBy)

      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddWithValue("@UserID", lngUserID)
        Using adpSelect As New SqlDataAdapter(cmdSelect)
          GetDataTableSort = New clsDtxUsers
          adpSelect.Fill(GetDataTableSort)
        End Using
      End Using
    Catch oExcept As ThreadAbortException
      Throw
    Catch oExcept As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataTable: Error retrieving data from table ""xUsers"": " & oExcept.Message, oExcept)
    End Try
  End Function

  '*******************************************************************************
  ' GetDataSet
  '*******************************************************************************
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction) As clsDsxUsers
    ' Returns all rows of xUsers inside a new clsDsxUsers, loaded into its table named "xUsers".
    ' The query and error handling match GetDataTable, but the caller gets the whole data set.
    Try
      Dim strSql As String

      strSql = <![CDATA[SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]]]>.Value()

      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        Using adpSelect As New SqlDataAdapter(cmdSelect)
          GetDataSet = New clsDsxUsers
          ' The table name passed to Fill decides which table of the data set receives the rows.
          adpSelect.Fill(GetDataSet, "xUsers")
        End Using
      End Using
    Catch oExcept As ThreadAbortException
      Throw
    Catch oExcept As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & oExcept.Message, oExcept)
    End Try
  End Function

  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) As clsDsxUsers
    ' Sorted form of GetDataSet. An invalid strOrderBy throws before the command is created and is
    ' reported through the GetDataSet error message.
    Try
      Dim strSql As String

      strSql = <![CDATA[SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] ORDER BY ]]>.Value() & BuildOrderBy(strOrderBy)

      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        Using adpSelect As New SqlDataAdapter(cmdSelect)
          GetDataSetSort = New clsDsxUsers
          adpSelect.Fill(GetDataSetSort, "xUsers")
        End Using
      End Using
    Catch oExcept As ThreadAbortException
      Throw
    Catch oExcept As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & oExcept.Message, oExcept)
    End Try
  End Function

  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsDsxUsers
    ' Data-set form of the parameter overload of GetDataTable: every parameter becomes an equality
    ' test, joined with AND, and rows go into the data set's "xUsers" table. Unlike GetRecordLike,
    ' string values are not turned into LIKE comparisons.
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim strWhereExpressions As New List(Of String)
      Dim strNewWhereExpression As String

      strSql = <![CDATA[SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]]]>.Value()

      ' Build WHERE expressions
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strNewWhereExpression = "[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName
        strWhereExpressions.Add(strNewWhereExpression)
      Next

      If strWhereExpressions.Count > 0 Then strSql &= " WHERE " & Join(strWhereExpressions.ToArray, " AND ")

      Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        ' The parameters are attached only after the WHERE text is built, so every placeholder in
        ' the SQL has a matching parameter from the same array.
        cmdSelect.Parameters.AddRange(aspParams)
        Using adpSelect As New SqlDataAdapter(cmdSelect)
          GetDataSet = New clsDsxUsers
          adpSelect.Fill(GetDataSet, "xUsers")
        End Using
      End Using
    Catch oExcept As ThreadAbortException
      Throw
    Catch oExcept As Exception
      Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & oExcept.Message, oExcept)
    End Try
  End Function

End Class
