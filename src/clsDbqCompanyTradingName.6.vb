Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbqCompanyTradingName

    ''' <summary>
    ''' These are the only columns BuildOrderByClause accepts for sorting, and they match the SELECT
    ''' list used by every query here. A column added to those queries cannot be sorted on until it
    ''' is also listed here.
    ''' </summary>
    Private Shared ReadOnly s_astrOrderByColumns As String() = {"CompanyTradingNameID", "CompanyID", "TradingNameID"}

    ''' <summary>
    ''' Rebuilds an ORDER BY list from the columns of the corresponding database table/view
    ''' </summary>
    ''' <param name="strOrderBy">comma separated column names, each optionally followed by ASC or DESC</param>
    ''' <returns>ORDER BY list made up only of known columns and sort directions</returns>
    Private Shared Function BuildOrderByClause(ByVal strOrderBy As String) As String
        ' Null, empty or blank sort text is rejected rather than ignored, because every caller has
        ' already put "ORDER BY " in front of this result, and nothing after it would not parse.
        If strOrderBy Is Nothing OrElse strOrderBy.Trim().Length = 0 Then
            Throw New ApplicationException("ORDER BY clause is empty.")
        End If
        Dim aListTerms As New List(Of String)
        For Each strItem As String In strOrderBy.Split(","c)
            ' Each comma-separated term must be one column name, optionally followed by one
            ' direction word. A term with no words is rejected, such as the empty piece left by a
            ' trailing comma in "CompanyID,". So is a term with three or more words.
            Dim astrParts() As String = strItem.Trim().Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid ORDER BY term: " & strItem)
            End If
            Dim strColumn As String = astrParts(0)
            ' A qualifier is accepted only when it is this view's own name, bracketed or not.
            ' "[qCompanyTradingName].[CompanyID]" passes. "dbo.qCompanyTradingName.CompanyID"
            ' fails, because everything before the last dot is compared as one name.
            Dim intDot As Integer = strColumn.LastIndexOf("."c)
            If intDot >= 0 Then
                If Not String.Equals(strColumn.Substring(0, intDot).Trim(New Char() {"["c, "]"c}), "qCompanyTradingName", StringComparison.OrdinalIgnoreCase) Then
                    Throw New ApplicationException("Invalid ORDER BY term: " & strItem)
                End If
                strColumn = strColumn.Substring(intDot + 1)
            End If
            ' Brackets are stripped only from the ends, so "[CompanyID]" is looked up as
            ' "CompanyID".
            strColumn = strColumn.Trim(New Char() {"["c, "]"c})
            Dim strMatch As String = Nothing
            ' The column must be one of s_astrOrderByColumns, compared without regard to case. The
            ' stored spelling, not the caller's, goes into the SQL.
            For Each strKnown As String In s_astrOrderByColumns
                If String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase) Then
                    strMatch = strKnown
                    Exit For
                End If
            Next
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid ORDER BY column: " & strItem)
            End If
            Dim strDirection As String = String.Empty
            ' The direction may be only ASC or DESC, in any case. A term with no direction is
            ' emitted without one, so SQL Server sorts it ascending.
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    Throw New ApplicationException("Invalid ORDER BY direction: " & strItem)
                End If
            End If
            ' Example: "qCompanyTradingName.companyid desc, TradingNameID" becomes "[CompanyID]
            ' DESC, [TradingNameID]".
            aListTerms.Add("[" & strMatch & "]" & strDirection)
        Next
        Return String.Join(", ", aListTerms.ToArray())
    End Function

#Region " Data Retrieval - SqlTransaction Override "

    ''' <summary>
    ''' Returns a data set containing data from the corresponding database table/view
    ''' </summary>
    ''' <returns>data set containing all fields and all rows of the corresponding database table/view</returns>
    ''' <exception cref="System.ApplicationException">Thrown if a database error occurs</exception>
    ''' <remarks>Behaves identically to GetDataSet() but applies an ORDER BY clause to the SQL query.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        ) As clsDsqCompanyTradingName
        ' BuildOrderByClause runs before the command is created, so an invalid sort term fails
        ' without touching the database. Its ApplicationException is then wrapped again by the
        ' catch below.
        Try
            Dim strSQL As String
            strSQL = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                "FROM [qCompanyTradingName] " & _
                "ORDER BY " & BuildOrderByClause(strOrderBy)
            ' The transaction must belong to scConnection. When it is Nothing the connection may
            ' be closed, because SqlDataAdapter.Fill opens a closed connection and closes it again
            ' afterwards.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is 30 seconds. A query that runs longer fails with a SqlException,
                ' which the catch below wraps.
                scCommand.CommandTimeout = 30
                ' use DataAdapter to retrieve data from the DBMS and fill the existing DataSet
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqCompanyTradingName
                    ' A new typed data set is created on each call. A query that matches nothing
                    ' returns an empty "qCompanyTradingName" table, never Nothing.
                    daAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    Return dsDataSet
                End Using
            End Using
        Catch eExcept As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so they are not reported as a data retrieval
            ' error.
            Throw
        Catch eExcept As Exception
            ' Every other failure is wrapped in ApplicationException with the original kept as
            ' InnerException. This covers connection, timeout, SQL and sort-validation errors.
            Throw New ApplicationException( _
                "clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & _
                eExcept.Message, eExcept)
        End Try
    End Function

#End Region

#Region " Data Retrieval - SqlParameter(s) Override "

    ''' <summary>
    ''' Returns a data set containing data from the corresponding database table/view
    ''' </summary>
    ''' <param name="scConnection">database connection object</param>
    ''' <param name="stTransaction">active database transaction, or Nothing if no transaction is active</param>
    ''' <param name="aspParams">array of SqlParameter objects containing the data to be returned</param>
    ''' <returns>dataset containing all fields and all rows of the corresponding database table/view</returns>
    ''' <exception cref="System.ApplicationException">Thrown if a database error occurs</exception>
    ''' <remarks>Behaves identically to GetDataSet() but takes additional parameters allowing specific data to be returned.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
          , ByVal ParamArray aspParams() As SqlParameter) _
          As clsDsqCompanyTradingName
        ' Each parameter both names a column and supplies its value, and several parameters are
        ' joined with AND. With no parameters there is no WHERE clause, and every row of the view
        ' is returned.
        Try
            ' build the sql query with required parameters
            Dim strSQL As String
            Dim aListParams As List(Of String)
            aListParams = New List(Of String)
            strSQL = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                ' The leading "@" is required because the name is used verbatim as the placeholder
                ' in the SQL text. Trim then removes every "@" at either end to leave the column
                ' name, so "@CompanyID" gives "[CompanyID] = @CompanyID".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is not checked against the view here. An unknown name is
                ' rejected only by the server, and that error reaches the caller wrapped in
                ' ApplicationException.
                aListParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' add the where clause if we have any
            If aListParams.Count > 0 Then
                strSQL += " WHERE " & Join(aListParams.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects to this command. ADO.NET
                ' lets a parameter belong to only one parameter collection, and disposing the
                ' command does not detach it. Pass new SqlParameter objects to each call rather
                ' than reusing ones sent to an earlier call.
                scCommand.Parameters.AddRange(aspParams)
                ' use DataAdapter to retrieve data from the DBMS and fill the existing DataSet
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqCompanyTradingName
                    daAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    Return dsDataSet
                End Using
            End Using
        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & _
                eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set containing data from the corresponding database table/view
    ''' </summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause to use when retrieving data</param>
    ''' <param name="scConnection">database connection object</param>
    ''' <param name="stTransaction">active database transaction, or Nothing if no transaction is active</param>
    ''' <param name="aspParams">array of SqlParameter objects containing the data to be returned</param>
    ''' <returns>dataset containing all fields and all rows of the corresponding database table/view, sorted as specified</returns>
    ''' <exception cref="System.ApplicationException">Thrown if a database error occurs</exception>
    ''' <remarks>Behaves identically to GetDataSet() but takes additional parameters allowing specific data to be returned.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
          , ByVal ParamArray aspParams() As SqlParameter) _
          As clsDsqCompanyTradingName
        ' The filter follows the same rules as GetDataSet with parameters. The validated ORDER BY
        ' is appended after the WHERE clause, as SQL requires.
        Try
            ' build the sql query with required parameters
            Dim strSQL As String
            Dim aListParams As List(Of String)
            aListParams = New List(Of String)
            strSQL = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aListParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' add the where clause if we have any
            If aListParams.Count > 0 Then
                strSQL += " WHERE " & Join(aListParams.ToArray, " AND ")
            End If
            ' add the order by clause
            strSQL += " ORDER BY " & BuildOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' use DataAdapter to retrieve data from the DBMS and fill the existing DataSet
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqCompanyTradingName
                    daAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    Return dsDataSet
                End Using
            End Using
        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & _
                eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set containing data from the corresponding database table/view
    ''' </summary>
    ''' <param name="scConnection">database connection object</param>
    ''' <param name="stTransaction">active database transaction, or Nothing if no transaction is active</param>
    ''' <param name="aspParams">array of SqlParameter objects containing the data to be returned</param>
    ''' <returns>dataset containing all fields and all rows of the corresponding database table/view</returns>
    ''' <exception cref="System.ApplicationException">Thrown if a database error occurs</exception>
    ''' <remarks>Behaves identically to GetDataSet() but takes additional parameters allowing specific data to be returned.</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
          , ByVal ParamArray aspParams() As SqlParameter) _
          As clsDsqCompanyTradingName
        ' This works like GetDataSet with parameters, except that string values are matched as
        ' patterns rather than by equality.
        Try
            ' build the sql query with required parameters
            Dim strSQL As String
            Dim aListParams As List(Of String)
            aListParams = New List(Of String)
            strSQL = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a parameter whose Value is a String is compared with LIKE, and the caller
                ' supplies any wildcards such as % and _ in the value. Values of every other type
                ' use "=", including DBNull.Value. A "=" comparison with NULL matches no rows
                ' under SQL Server's default ANSI_NULLS setting.
                If TypeOf spParam.Value Is String Then
                    aListParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aListParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' add the where clause if we have any
            If aListParams.Count > 0 Then
                strSQL += " WHERE " & Join(aListParams.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' use DataAdapter to retrieve data from the DBMS and fill the existing DataSet
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqCompanyTradingName
                    daAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    Return dsDataSet
                End Using
            End Using
        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & _
                eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set containing data from the corresponding database table/view
    ''' </summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause to use when retrieving data</param>
    ''' <param name="scConnection">database connection object</param>
    ''' <param name="stTransaction">active database transaction, or Nothing if no transaction is active</param>
    ''' <param name="aspParams">array of SqlParameter objects containing the data to be returned</param>
    ''' <returns>dataset containing all fields and all rows of the corresponding database table/view, sorted as specified</returns>
    ''' <exception cref="System.ApplicationException">Thrown if a database error occurs</exception>
    ''' <remarks>Behaves identically to GetDataSet() but takes additional parameters allowing specific data to be returned.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
          , ByVal ParamArray aspParams() As SqlParameter) _
          As clsDsqCompanyTradingName
        ' Pattern filtering follows GetDataSetLike, and the sort list follows BuildOrderByClause.
        ' The ORDER BY goes last.
        Try
            ' build the sql query with required parameters
            Dim strSQL As String
            Dim aListParams As List(Of String)
            aListParams = New List(Of String)
            strSQL = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aListParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aListParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' add the where clause if we have any
            If aListParams.Count > 0 Then
                strSQL += " WHERE " & Join(aListParams.ToArray, " AND ")
            End If
            ' add the order by clause
            strSQL += " ORDER BY " & BuildOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' use DataAdapter to retrieve data from the DBMS and fill the existing DataSet
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqCompanyTradingName
                    daAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    Return dsDataSet
                End Using
            End Using
        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & _
                eExcept.Message, eExcept)
        End Try
    End Function

#Region " Keyed Search(es) "

    ''' <summary>
    ''' Returns a data set containing a single record from the corresponding database table/view
    ''' </summary>
    ''' <param name="scConnection">database connection object</param>
    ''' <param name="stTransaction">active database transaction, or Nothing if no transaction is active</param>
    ''' <param name="lngCompanyTradingNameID">primary key search parameter</param>
    ''' <returns>data set containing all fields and rows matching the key passed in <paramref name="lngCompanyTradingNameID"/></returns>
    ''' <exception cref="System.ApplicationException">Thrown if a database error occurs</exception>
    ''' <remarks>Behaves identically to GetDataSet() but applies a where clause for each
    '''          parameter passed in. The value returned should therefore be a single record.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
          ByVal lngCompanyTradingNameID As Long) _
          As clsDsqCompanyTradingName
        ' AddWithValue with a Long sends the key as bigint. An unknown key gives an empty table,
        ' not an error.
        Try
            Dim strSQL As String
            ' the where clause for each key
            strSQL = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                "FROM [qCompanyTradingName] " & _
                "WHERE [CompanyTradingNameID] = @CompanyTradingNameID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' the where parameters for each key
                scCommand.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)
                ' use DataAdapter to retrieve data from the DBMS and fill the existing DataSet
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqCompanyTradingName
                    daAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    Return dsDataSet
                End Using
            End Using
        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbqCompanyTradingName.GetDataSet: Error retrieving data from table ""qCompanyTradingName"": " & _
                eExcept.Message, eExcept)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Returns a data set containing a single record from the corresponding database table/view
    ''' </summary>
    ''' <param name="scConnection">database connection object</param>
    ''' <param name="stTransaction">active database transaction, or Nothing if no transaction is active</param>
    ''' <param name="lngCompanyTradingNameID">primary key search parameter</param>
    ''' <returns>strongly typed data set containing the specified record</returns>
    ''' <exception cref="System.ApplicationException">Thrown if a database error occurs</exception>
    ''' <remarks>Behaves identically to GetDataSet() but applies a where clause for each
    '''          parameter passed in. The value returned should therefore be a single record.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
          ByVal lngCompanyTradingNameID As Long) _
          As clsDsqCompanyTradingName
        ' This runs the same query and returns the same result as the keyed GetDataSet. Only the
        ' method name in the error message differs.
        Try
            Dim strSQL As String
            ' the where clause for each key
            strSQL = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                "FROM [qCompanyTradingName] " & _
                "WHERE [CompanyTradingNameID] = @CompanyTradingNameID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' the where parameters for each key
                scCommand.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)
                ' use DataAdapter to retrieve data from the DBMS and fill the existing DataSet
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqCompanyTradingName
                    daAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    Return dsDataSet
                End Using
            End Using
        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbqCompanyTradingName.GetRecord: Error retrieving data from table ""qCompanyTradingName"": " & _
                eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly typed data set containing a single record from the corresponding database table/view
    ''' </summary>
    ''' <param name="scConnection">database connection object</param>
    ''' <param name="stTransaction">active database transaction, or Nothing if no transaction is active</param>
    ''' <param name="aspParams">array of parameters that identify he record to be returned</param>
    ''' <returns>strongly typed data set containing the specified record</returns>
    ''' <exception cref="System.ApplicationException">Thrown if a database error occurs</exception>
    ''' <remarks>Behaves identically to GetDataSet() but applies a where clause for each
    '''          parameter passed in. The value returned should therefore be a single record.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
          , ByVal ParamArray aspParams() As SqlParameter) _
          As clsDsqCompanyTradingName
        ' Despite the name, it returns every row the parameters match, and every row of the view
        ' when no parameters are passed.
        Try
            ' build the sql query with required parameters
            Dim strSQL As String
            Dim aListParams As List(Of String)
            aListParams = New List(Of String)
            strSQL = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aListParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' add the where clause if we have any
            If aListParams.Count > 0 Then
                strSQL += " WHERE " & Join(aListParams.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' use DataAdapter to retrieve data from the DBMS and fill the existing DataSet
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqCompanyTradingName
                    daAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    Return dsDataSet
                End Using
            End Using
        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbqCompanyTradingName.GetRecord: Error retrieving data from table ""qCompanyTradingName"": " & _
                eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly typed data set containing a single record from the corresponding database table/view
    ''' </summary>
    ''' <param name="scConnection">database connection object</param>
    ''' <param name="stTransaction">active database transaction, or Nothing if no transaction is active</param>
    ''' <param name="aspParams">array of parameters that identify he record to be returned</param>
    ''' <returns>strongly typed data set containing the specified record</returns>
    ''' <exception cref="System.ApplicationException">Thrown if a database error occurs</exception>
    ''' <remarks>Behaves identically to GetDataSet() but applies a where clause for each
    '''          parameter passed in. The value returned should therefore be a single record.</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
          , ByVal ParamArray aspParams() As SqlParameter) _
          As clsDsqCompanyTradingName
        ' String values are matched with LIKE as in GetDataSetLike. A pattern can match many rows,
        ' and no parameters returns the whole view.
        Try
            ' build the sql query with required parameters
            Dim strSQL As String
            Dim aListParams As List(Of String)
            aListParams = New List(Of String)
            strSQL = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aListParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aListParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' add the where clause if we have any
            If aListParams.Count > 0 Then
                strSQL += " WHERE " & Join(aListParams.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' use DataAdapter to retrieve data from the DBMS and fill the existing DataSet
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsqCompanyTradingName
                    daAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    Return dsDataSet
                End Using
            End Using
        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbqCompanyTradingName.GetRecord: Error retrieving data from table ""qCompanyTradingName"": " & _
                eExcept.Message, eExcept)
        End Try
    End Function

#End Region

#Region " Data Retrieval - DataSet Override "


    ''' <summary>
    ''' Fills the caller's data set with every row of the view. It opens its own connection from
    ''' g_strConnectionString, so it never takes part in a caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try
            Dim strSQL As String
            strSQL = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        ' Rows are added to the supplied data set's "qCompanyTradingName" table,
                        ' which Fill creates if it is absent. Rows already present stay. If that
                        ' table has a primary key, incoming rows with an existing key refresh that
                        ' row instead of adding a duplicate.
                        daAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    End Using
                End Using
                ' The Using block would also dispose the connection. Closing here just releases it
                ' as soon as the data is read.
                scConnection.Close()
            End Using
        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & _
                eExcept.Message, eExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with data from the corresponding database table/view
    ''' </summary>
    ''' <param name="dsDataSet">data set to be populated with data</param>
    ''' <param name="strOrderBy">SQL ORDER BY clause to use when retrieving data</param>
    ''' <returns>populated data set containing all fields and all rows of the corresponding database table/view, sorted as specified</returns>
    ''' <exception cref="System.ApplicationException">Thrown if a database error occurs</exception>
    ''' <remarks>Behaves identically to Fill() but applies an ORDER BY clause to the SQL query.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' The sort list is validated before the connection is opened, so a bad term never opens a
        ' connection.
        Try
            Dim strSQL As String
            strSQL = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                "FROM [qCompanyTradingName] " & _
                "ORDER BY " & BuildOrderByClause(strOrderBy)
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & _
                eExcept.Message, eExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with data from the corresponding database table/view
    ''' </summary>
    ''' <param name="dsDataSet">data set to be populated with data</param>
    ''' <param name="aspParams">array of parameters that identify the records to be returned</param>
    ''' <exception cref="System.ApplicationException">Thrown if a database error occurs</exception>
    ''' <remarks>Behaves identically to Fill() but takes additional parameters allowing specific
    '''          records to be returned.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Parameters follow the same rules as GetDataSet with parameters. The query runs on a
        ' private connection, so the caller's data set is the only state shared with the caller.
        Try
            ' build the sql query with required parameters
            Dim strSQL As String
            Dim aListParams As List(Of String)
            aListParams = New List(Of String)
            strSQL = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aListParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' add the where clause if we have any
            If aListParams.Count > 0 Then
                strSQL += " WHERE " & Join(aListParams.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & _
                eExcept.Message, eExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with data from the corresponding database table/view
    ''' </summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause to use when retrieving data</param>
    ''' <param name="dsDataSet">data set to be populated with data</param>
    ''' <param name="aspParams">array of parameters that identify the records to be returned</param>
    ''' <exception cref="System.ApplicationException">Thrown if a database error occurs</exception>
    ''' <remarks>Behaves identically to Fill() but takes additional parameters allowing specific
    '''          records to be returned.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String _
          , ByVal ParamArray aspParams() As SqlParameter)
        ' The WHERE clause comes from the parameters, and the validated ORDER BY is appended after
        ' it. Both are built before any connection is opened.
        Try
            ' build the sql query with required parameters
            Dim strSQL As String
            Dim aListParams As List(Of String)
            aListParams = New List(Of String)
            strSQL = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aListParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' add the where clause if we have any
            If aListParams.Count > 0 Then
                strSQL += " WHERE " & Join(aListParams.ToArray, " AND ")
            End If
            strSQL += " ORDER BY " & BuildOrderByClause(strOrderBy)
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & _
                eExcept.Message, eExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with data from the corresponding database table/view
    ''' </summary>
    ''' <param name="dsDataSet">data set to be populated with data</param>
    ''' <param name="aspParams">array of parameters that identify the records to be returned</param>
    ''' <exception cref="System.ApplicationException">Thrown if a database error occurs</exception>
    ''' <remarks>Behaves identically to Fill() but takes additional parameters allowing specific
    '''          records to be returned.</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' String values use LIKE and all other values use "=", as in GetDataSetLike, on a private
        ' connection.
        Try
            ' build the sql query with required parameters
            Dim strSQL As String
            Dim aListParams As List(Of String)
            aListParams = New List(Of String)
            strSQL = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aListParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aListParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' add the where clause if we have any
            If aListParams.Count > 0 Then
                strSQL += " WHERE " & Join(aListParams.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & _
                eExcept.Message, eExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with data from the corresponding database table/view
    ''' </summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause to use when retrieving data</param>
    ''' <param name="dsDataSet">data set to be populated with data</param>
    ''' <param name="aspParams">array of parameters that identify the records to be returned</param>
    ''' <exception cref="System.ApplicationException">Thrown if a database error occurs</exception>
    ''' <remarks>Behaves identically to Fill() but takes additional parameters allowing specific
    '''          records to be returned.</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String _
          , ByVal ParamArray aspParams() As SqlParameter)
        ' This combines FillLike's pattern filter with a sort validated by BuildOrderByClause.
        Try
            ' build the sql query with required parameters
            Dim strSQL As String
            Dim aListParams As List(Of String)
            aListParams = New List(Of String)
            strSQL = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                "FROM [qCompanyTradingName]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aListParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aListParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' add the where clause if we have any
            If aListParams.Count > 0 Then
                strSQL += " WHERE " & Join(aListParams.ToArray, " AND ")
            End If
            strSQL += " ORDER BY " & BuildOrderByClause(strOrderBy)
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & _
                eExcept.Message, eExcept)
        End Try
    End Sub

#Region " Keyed Search(es) "

    ''' <summary>
    ''' Fills a data set with data from the corresponding database table/view
    ''' </summary>
    ''' <param name="dsDataSet">data set to be populated with data</param>
    ''' <param name="lngCompanyTradingNameID">primary key search parameter</param>
    ''' <exception cref="System.ApplicationException">Thrown if a database error occurs</exception>
    ''' <remarks>Behaves identically to Fill() but applies a where clause for each parameter
    '''          passed in resulting in a match on the key i.e. a single record.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngCompanyTradingNameID As Long)

        ' The key is sent as bigint. No matching row adds nothing to the data set, and any rows
        ' already there are kept.
        Try
            Dim strSQL As String
            ' the where clause for each key
            strSQL = "SELECT [CompanyTradingNameID], [CompanyID], [TradingNameID] " & _
                "FROM [qCompanyTradingName] " & _
                "WHERE [CompanyTradingNameID] = @CompanyTradingNameID"
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' the where parameters for each key
                    scCommand.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "qCompanyTradingName")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbqCompanyTradingName.Fill: Error retrieving data from table ""qCompanyTradingName"": " & _
                eExcept.Message, eExcept)
        End Try
    End Sub

#End Region

#End Region

End Class
