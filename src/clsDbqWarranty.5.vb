' Builds and runs SELECT queries over the three columns of qWarranty and returns the results as a
' single clsDrqWarranty row, a clsDtqWarranty table or a clsDsqWarranty data set. A query is
' filtered either by a WarrantyID argument or by caller-supplied SqlParameters. Each parameter's
' name, without its leading "@", becomes a column in an AND-joined WHERE clause, and the Like
' variants test String values with LIKE. Every sorting variant passes its ORDER BY text through
' CheckOrderBy before appending it. Each query runs on the caller's connection and optional
' transaction with a 30-second timeout, and any failure other than ThreadAbortException comes back
' wrapped in an ApplicationException.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqWarranty

    ' Columns of qWarranty that an ORDER BY clause may name
    Private Shared ReadOnly astrOrderByColumns() As String = {"WarrantyID", "WarrantyDescription", "WarrantyIsActive"}

    ' Checks that an ORDER BY clause only names qWarranty columns, each optionally followed by ASC or DESC
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' A null or empty clause skips every check below and gives "(SELECT NULL)", which keeps
        ' the ORDER BY clause valid without choosing a column.
        If String.IsNullOrEmpty(strOrderBy) Then
            Return "(SELECT NULL)"
        End If
        ' Each comma-separated term is checked on its own, and one bad term rejects the whole
        ' clause. For "WarrantyDescription DESC, [WarrantyID]" the terms are "WarrantyDescription
        ' DESC" and " [WarrantyID]". A trailing or doubled comma yields an empty term, which fails
        ' below.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Empty entries are removed, so leading or repeated whitespace is ignored: "
            ' [WarrantyID]" becomes the single word "[WarrantyID]", and "WarrantyID   asc" becomes
            ' two words.
            Dim astrWords() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' A term must be a column name plus at most one direction word. An empty term (0
            ' words) or "WarrantyID DESC NULLS" (3 words) is rejected here, before any name
            ' lookup.
            Dim blnValid As Boolean = astrWords.Length >= 1 AndAlso astrWords.Length <= 2
            If blnValid Then
                Dim strColumn As String = astrWords(0)
                ' One pair of square brackets around the name is removed, so "[WarrantyID]"
                ' matches the same list entry as "WarrantyID". "[]" becomes an empty name, which
                ' matches nothing and fails.
                If strColumn.Length > 1 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                    strColumn = strColumn.Substring(1, strColumn.Length - 2)
                End If
                ' The lookup ignores case, so "warrantyid" passes; any name outside
                ' astrOrderByColumns fails.
                blnValid = Array.Exists(astrOrderByColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
                If blnValid AndAlso astrWords.Length = 2 Then
                    ' The direction word is checked only when the column is valid, and it must be
                    ' exactly ASC or DESC in any case; "ASCENDING" fails.
                    blnValid = String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)
                End If
            End If
            If Not blnValid Then
                ' The message carries the whole clause. Every caller here runs CheckOrderBy inside
                ' its own Try, so the caller receives this exception wrapped once more in that
                ' method's ApplicationException.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next
        ' The input is returned as given, not rebuilt from the parsed words, so the SQL receives
        ' the caller's casing, brackets and whitespace.
        Return strOrderBy
    End Function

    ' Returns a qWarranty data row
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrqWarranty
        ' Stays Nothing when no row matches, which is how callers learn nothing was found; on an
        ' error the method throws instead of returning.
        Dim drqWarranty As clsDrqWarranty = Nothing

        Try
            Dim strSQL As String

            ' Populate a generic list of predicate clauses
            Dim lstPredicates As New List(Of String)
            ' The column list is the same in every method here, so clsDtqWarranty always receives
            ' the same three columns in the same order.
            strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
            ' An empty ParamArray leaves lstPredicates empty, so no WHERE is added and the query
            ' reads every row, of which this method keeps only the first.
            For Each spParam As SqlParameter In aspParams
                ' The name check runs before anything is sent to the server. Without the "@", the
                ' generated predicate would compare the column with a bare name instead of the
                ' bound parameter.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Assume that predicates are equality only, and AND is being used
                lstPredicates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & (spParam.ParameterName))
            Next
            ' For "@WarrantyIsActive" = True and "@WarrantyID" = 5, this adds " WHERE
            ' [WarrantyIsActive] = @WarrantyIsActive AND [WarrantyID] = @WarrantyID". Only the
            ' names enter the SQL text; the values travel as parameters.
            If lstPredicates.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstPredicates.ToArray(), " AND ")
            End If
            ' A Nothing transaction runs the command outside any transaction; a given transaction
            ' must belong to scConnection. SqlDataAdapter.Fill opens a closed connection and
            ' closes it afterwards, and leaves an already open connection open.
            Using scmd As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The value is in seconds.
                scmd.CommandTimeout = 30
                ' The parameters that named the columns are attached, so each placeholder in the
                ' WHERE text finds its value by the same name. A SqlParameter can belong to only
                ' one SqlParameterCollection, so each call needs new parameter objects.
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    ' A new empty table is created for each call and filled by the adapter.
                    Using dtqWarranty As New clsDtqWarranty
                        sda.Fill(dtqWarranty)
                        If dtqWarranty.Rows.Count > 0 Then
                            ' Only the first row is kept, even when several match. With no ORDER
                            ' BY, which matching row comes first is up to the server. DirectCast
                            ' throws InvalidCastException if the table's rows are not
                            ' clsDrqWarranty, and the general Catch wraps it.
                            drqWarranty = DirectCast(dtqWarranty.Rows(0), clsDrqWarranty)
                        End If
                    End Using
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Reponse.Redirect causes this error. Re-throw.
            Throw
        Catch ex As Exception
            ' The ThreadAbortException clause comes first, so that exception is rethrown
            ' unchanged. Every other failure, including the parameter-name check above, ends here
            ' with the original kept as InnerException.
            Throw New ApplicationException("clsDbqWarranty.GetDataRow: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
        End Try

        Return drqWarranty
    End Function

    ' Returns a qWarranty data row using the LIKE operator
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrqWarranty
        ' Works like GetDataRow, except that String-valued parameters are matched with LIKE.
        Dim drqWarranty As clsDrqWarranty = Nothing

        Try
            Dim strSQL As String

            ' Populate a generic list of predicate clauses
            Dim lstPredicates As New List(Of String)
            strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' If predicate is a string, then use a LIKE operator; Otherwise, test for equality.
                ' Assume that LIKE is being used ONLY for string fields.
                If TypeOf spParam.Value Is String Then
                    ' A String value becomes a LIKE pattern, so its wildcards decide the match:
                    ' "@WarrantyDescription" = "%extended%" matches any description containing
                    ' that text, and a value with no % or _ acts as an equality test.
                    lstPredicates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & (spParam.ParameterName))
                Else
                    ' A value that is not a String, such as a number, a Boolean, DBNull.Value or
                    ' Nothing, gets an equality test, so "@WarrantyID" = 5L still gives
                    ' "[WarrantyID] = @WarrantyID".
                    lstPredicates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & (spParam.ParameterName))
                End If
            Next
            If lstPredicates.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstPredicates.ToArray(), " AND ")
            End If
            Using scmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    Using dtqWarranty As New clsDtqWarranty
                        sda.Fill(dtqWarranty)
                        If dtqWarranty.Rows.Count > 0 Then
                            ' Patterns often match many rows, but only the first row the server
                            ' returns is kept.
                            drqWarranty = DirectCast(dtqWarranty.Rows(0), clsDrqWarranty)
                        End If
                    End Using
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Reponse.Redirect causes this error. Re-throw.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqWarranty.GetDataRow: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
        End Try

        Return drqWarranty
    End Function


    ' Returns a qWarranty data row
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngWarrantyID As Int64) As clsDrqWarranty
        ' A call such as GetDataRow(cn, Nothing, 5L) resolves to this overload, because a Long
        ' cannot fill the SqlParameter ParamArray.
        Dim drqWarranty As clsDrqWarranty = Nothing

        Try

            ' The SQL text is fixed, and only the ID travels as a value.
            Dim strSQL As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty] WHERE [WarrantyID] = @WarrantyID"
            Using scmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmd.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the Int64 value, which maps to
                ' bigint.
                scmd.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
                Using sda As New SqlDataAdapter(scmd)
                    Using dtqWarranty As New clsDtqWarranty
                        sda.Fill(dtqWarranty)
                        If dtqWarranty.Rows.Count > 0 Then
                            ' Returns the first row with that ID, or Nothing when there is none.
                            drqWarranty = DirectCast(dtqWarranty.Rows(0), clsDrqWarranty)
                        End If
                    End Using
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Reponse.Redirect causes this error. Re-throw.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqWarranty.GetDataRow: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
        End Try

        Return drqWarranty
    End Function


#Region "Get qWarranty - Convenience Functions"

    ' Returns a qWarranty data table
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtqWarranty
        ' Not assigned until the Try. Every path that reaches Return has assigned it, because a
        ' failure leaves through the Catch blocks. An empty result gives an empty table, not
        ' Nothing.
        Dim dtqWarranty As clsDtqWarranty

        Try

            ' With no WHERE clause, every row of qWarranty is read.
            Dim strSQL As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
            Using scmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmd.CommandTimeout = 30
                Using sda As New SqlDataAdapter(scmd)
                    ' The table is created inside the adapter's Using but is not disposed here,
                    ' since it is returned to the caller.
                    dtqWarranty = New clsDtqWarranty
                    sda.Fill(dtqWarranty)
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Reponse.Redirect causes this error. Re-throw.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
        End Try

        Return dtqWarranty
    End Function

    ' Returns a qWarranty data table
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtqWarranty
        ' Same as the unfiltered GetDataTable, with a checked ORDER BY added.
        Dim dtqWarranty As clsDtqWarranty

        Try

            ' CheckOrderBy runs while the string is built, so an invalid clause throws before any
            ' command exists. "WarrantyDescription" gives "... FROM [qWarranty] ORDER BY
            ' WarrantyDescription". A null or empty argument gives "ORDER BY (SELECT NULL)", which
            ' leaves row order to the server.
            Dim strSQL As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty] ORDER BY " + CheckOrderBy(strOrderBy)
            Using scmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmd.CommandTimeout = 30
                Using sda As New SqlDataAdapter(scmd)
                    dtqWarranty = New clsDtqWarranty
                    sda.Fill(dtqWarranty)
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Reponse.Redirect causes this error. Re-throw.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
        End Try

        Return dtqWarranty
    End Function

    ' Returns a qWarranty data table
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqWarranty
        ' Returns every matching row, unlike GetDataRow with the same arguments, which keeps only
        ' the first.
        Dim dtqWarranty As clsDtqWarranty

        Try
            Dim strSQL As String

            ' Populate a generic list of predicate clauses
            Dim lstPredicates As New List(Of String)
            strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
            ' Predicates follow the parameters' order, which only affects the text of the WHERE
            ' clause and not which rows match.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Assume that predicates are equality only, and AND is being used
                lstPredicates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & (spParam.ParameterName))
            Next
            If lstPredicates.Count > 0 Then
                ' No parameters means no WHERE clause, so the whole of qWarranty is returned.
                strSQL = strSQL & " WHERE " & Join(lstPredicates.ToArray(), " AND ")
            End If
            Using scmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    dtqWarranty = New clsDtqWarranty
                    ' A new table is filled on each call, so rows from earlier calls never mix in.
                    sda.Fill(dtqWarranty)
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Reponse.Redirect causes this error. Re-throw.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
        End Try

        Return dtqWarranty
    End Function

    ' Returns a qWarranty data table
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqWarranty
        ' Combines the equality filter of GetDataTable with the checked ORDER BY of
        ' GetDataTableSort.
        Dim dtqWarranty As clsDtqWarranty

        Try
            Dim strSQL As String

            ' Populate a generic list of predicate clauses
            Dim lstPredicates As New List(Of String)
            strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Assume that predicates are equality only, and AND is being used
                lstPredicates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & (spParam.ParameterName))
            Next
            If lstPredicates.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstPredicates.ToArray(), " AND ")
            End If
            ' ORDER BY must follow WHERE in the statement. For "@WarrantyIsActive" = True and
            ' "WarrantyID DESC", the SQL ends with "WHERE [WarrantyIsActive] = @WarrantyIsActive
            ' ORDER BY WarrantyID DESC". Parameter names are checked first, so a bad name is
            ' reported before a bad sort clause.
            strSQL = strSQL + " ORDER BY " + CheckOrderBy(strOrderBy)
            Using scmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    dtqWarranty = New clsDtqWarranty
                    sda.Fill(dtqWarranty)
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Reponse.Redirect causes this error. Re-throw.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
        End Try

        Return dtqWarranty
    End Function

    ' Returns a qWarranty data table using the LIKE operator
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqWarranty
        ' Returns every row that matches the mixed LIKE/equality filter, rather than the first row
        ' only as GetDataRowLike does.
        Dim dtqWarranty As clsDtqWarranty

        Try
            Dim strSQL As String

            ' Populate a generic list of predicate clauses
            Dim lstPredicates As New List(Of String)
            strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' If predicate is a string, then use a LIKE operator; Otherwise, test for equality.
                ' Assume that LIKE is being used ONLY for string fields.
                If TypeOf spParam.Value Is String Then
                    ' Mixed parameters are joined with AND: "@WarrantyDescription" = "Std%" and
                    ' "@WarrantyIsActive" = True give "[WarrantyDescription] LIKE
                    ' @WarrantyDescription AND [WarrantyIsActive] = @WarrantyIsActive".
                    lstPredicates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & (spParam.ParameterName))
                Else
                    lstPredicates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & (spParam.ParameterName))
                End If
            Next
            If lstPredicates.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstPredicates.ToArray(), " AND ")
            End If
            Using scmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    dtqWarranty = New clsDtqWarranty
                    sda.Fill(dtqWarranty)
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Reponse.Redirect causes this error. Re-throw.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
        End Try

        Return dtqWarranty
    End Function

    ' Returns a qWarranty data table using the LIKE operator
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtqWarranty
        ' Combines the LIKE filter of GetDataTableLike with a checked ORDER BY.
        Dim dtqWarranty As clsDtqWarranty

        Try
            Dim strSQL As String

            ' Populate a generic list of predicate clauses
            Dim lstPredicates As New List(Of String)
            strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' If predicate is a string, then use a LIKE operator; Otherwise, test for equality.
                ' Assume that LIKE is being used ONLY for string fields.
                If TypeOf spParam.Value Is String Then
                    lstPredicates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & (spParam.ParameterName))
                Else
                    lstPredicates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & (spParam.ParameterName))
                End If
            Next
            If lstPredicates.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstPredicates.ToArray(), " AND ")
            End If
            ' The sort clause goes after the LIKE and equality predicates, so it orders only the
            ' rows that passed the filter.
            strSQL = strSQL + " ORDER BY " + CheckOrderBy(strOrderBy)
            Using scmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    dtqWarranty = New clsDtqWarranty
                    sda.Fill(dtqWarranty)
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Reponse.Redirect causes this error. Re-throw.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
        End Try

        Return dtqWarranty
    End Function

    ' Returns a qWarranty data table
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngWarrantyID As Int64) As clsDtqWarranty
        ' Returns every row whose WarrantyID equals the argument, and an empty table when none
        ' does.
        Dim dtqWarranty As clsDtqWarranty

        Try

            Dim strSQL As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty] WHERE [WarrantyID] = @WarrantyID"
            Using scmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmd.CommandTimeout = 30
                ' The parameter name must match the placeholder in strSQL exactly, or the server
                ' reports an undeclared variable.
                scmd.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
                Using sda As New SqlDataAdapter(scmd)
                    dtqWarranty = New clsDtqWarranty
                    sda.Fill(dtqWarranty)
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Reponse.Redirect causes this error. Re-throw.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
        End Try

        Return dtqWarranty
    End Function

    ' Returns a qWarranty data table
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngWarrantyID As Int64) As clsDtqWarranty
        Dim dtqWarranty As clsDtqWarranty

        Try

            ' The ORDER BY only reorders rows that share the one requested ID. The order check
            ' runs before the ID parameter is added.
            Dim strSQL As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty] WHERE [WarrantyID] = @WarrantyID ORDER BY " + CheckOrderBy(strOrderBy)
            Using scmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
                Using sda As New SqlDataAdapter(scmd)
                    dtqWarranty = New clsDtqWarranty
                    sda.Fill(dtqWarranty)
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Reponse.Redirect causes this error. Re-throw.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqWarranty.GetDataTable: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
        End Try

        Return dtqWarranty
    End Function

    ' Returns a qWarranty data set
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsqWarranty
        ' Returns the rows inside a clsDsqWarranty instead of a bare table.
        Dim dsqWarranty As clsDsqWarranty

        Try

            Dim strSQL As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
            Using scmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmd.CommandTimeout = 30
                Using sda As New SqlDataAdapter(scmd)
                    dsqWarranty = New clsDsqWarranty
                    ' Fill with the name "qWarranty" puts the rows into the data set's table of
                    ' that name, and creates the table if the data set has none.
                    sda.Fill(dsqWarranty, "qWarranty")
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Reponse.Redirect causes this error. Re-throw.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
        End Try

        Return dsqWarranty
    End Function

    ' Returns a qWarranty data set
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsqWarranty
        Dim dsqWarranty As clsDsqWarranty

        Try

            ' An invalid sort clause throws while the string is built, before a data set is
            ' created.
            Dim strSQL As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty] ORDER BY " + CheckOrderBy(strOrderBy)
            Using scmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmd.CommandTimeout = 30
                Using sda As New SqlDataAdapter(scmd)
                    dsqWarranty = New clsDsqWarranty
                    ' Rows are loaded in the order given by the checked ORDER BY, into the
                    ' "qWarranty" table.
                    sda.Fill(dsqWarranty, "qWarranty")
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Reponse.Redirect causes this error. Re-throw.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
        End Try

        Return dsqWarranty
    End Function

    ' Returns a qWarranty data set
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqWarranty
        ' Data set form of the equality-filtered GetDataTable.
        Dim dsqWarranty As clsDsqWarranty

        Try
            Dim strSQL As String

            ' Populate a generic list of predicate clauses
            Dim lstPredicates As New List(Of String)
            strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Assume that predicates are equality only, and AND is being used
                lstPredicates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & (spParam.ParameterName))
            Next
            If lstPredicates.Count > 0 Then
                ' The same AND-joined equality WHERE used by the other ParamArray methods.
                strSQL = strSQL & " WHERE " & Join(lstPredicates.ToArray(), " AND ")
            End If
            Using scmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmd.CommandTimeout = 30
                ' The parameters are attached only after the names were checked, so a bad name
                ' never reaches a command.
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    dsqWarranty = New clsDsqWarranty
                    sda.Fill(dsqWarranty, "qWarranty")
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Reponse.Redirect causes this error. Re-throw.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
        End Try

        Return dsqWarranty
    End Function

    ' Returns a qWarranty data set
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqWarranty
        ' Data set form of the filtered and sorted GetDataTableSort.
        Dim dsqWarranty As clsDsqWarranty

        Try
            Dim strSQL As String

            ' Populate a generic list of predicate clauses
            Dim lstPredicates As New List(Of String)
            strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Assume that predicates are equality only, and AND is being used
                lstPredicates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & (spParam.ParameterName))
            Next
            If lstPredicates.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstPredicates.ToArray(), " AND ")
            End If
            ' The filter comes first and the checked sort clause after it, as in GetDataTableSort.
            strSQL = strSQL + " ORDER BY " + CheckOrderBy(strOrderBy)
            Using scmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    dsqWarranty = New clsDsqWarranty
                    sda.Fill(dsqWarranty, "qWarranty")
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Reponse.Redirect causes this error. Re-throw.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
        End Try

        Return dsqWarranty
    End Function

    ' Returns a qWarranty data set using the LIKE operator
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqWarranty
        ' Data set form of GetDataTableLike.
        Dim dsqWarranty As clsDsqWarranty

        Try
            Dim strSQL As String

            ' Populate a generic list of predicate clauses
            Dim lstPredicates As New List(Of String)
            strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' If predicate is a string, then use a LIKE operator; Otherwise, test for equality.
                ' Assume that LIKE is being used ONLY for string fields.
                If TypeOf spParam.Value Is String Then
                    ' Here, as in the other Like methods, the test is on the value's runtime type
                    ' and not on SqlDbType, so a String value given to a numeric column still gets
                    ' LIKE.
                    lstPredicates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & (spParam.ParameterName))
                Else
                    ' A Nothing Value is not a String, so it gets "=".
                    lstPredicates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & (spParam.ParameterName))
                End If
            Next
            If lstPredicates.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstPredicates.ToArray(), " AND ")
            End If
            Using scmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmd.CommandTimeout = 30
                scmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(scmd)
                    dsqWarranty = New clsDsqWarranty
                    sda.Fill(dsqWarranty, "qWarranty")
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Reponse.Redirect causes this error. Re-throw.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
        End Try

        Return dsqWarranty
    End Function


#End Region


End Class
