Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxCompanyTypes

#Region " Retrieval Methods "

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		CheckOrderBy
    '*
    '* PURPOSE:		Makes sure a sort expression names only columns of the
    '*              table, each optionally followed by ASC or DESC.
    '*
    '* INPUT:		strOrderBy - the sort expression
    '*
    '* EXCEPTIONS:	Application exception on an invalid expression.
    '*
    '* -----------------------------------------------------------------------
    Private Shared Sub CheckOrderBy4(ByVal strOrderBy As String)

        ' Every Sort method pastes the caller's sort text straight into the SQL, because an ORDER
        ' BY column cannot be passed as a SqlParameter. This check is what limits that text to
        ' known columns and directions. A column added to the SELECT list must also be added to
        ' the pattern, or sorting on it will be refused.
        Dim strTerm As String
        ' A term is one of the three columns of xCompanyTypes, with or without square brackets,
        ' and may be followed by ASC or DESC after at least one whitespace character. For example,
        ' "CompanyTypeName DESC" and "[CompanyTypeShow] asc" each match as a single term.
        strTerm = "\[?(CompanyTypeID|CompanyTypeName|CompanyTypeShow)\]?(\s+(ASC|DESC))?"

        ' The ^ and $ anchors force the whole string to be a comma-separated list of terms, with
        ' spaces allowed around the commas. So "CompanyTypeShow DESC, CompanyTypeName" passes,
        ' while any other column, parenthesis, semicolon or extra word fails. IgnoreCase accepts
        ' the names and ASC/DESC in any case. Nothing is tested as an empty string. At least one
        ' term is required, so Nothing, empty and all-blank expressions are all rejected.
        If Not Regex.IsMatch(If(strOrderBy, String.Empty), _
                             "^\s*" & strTerm & "(\s*,\s*" & strTerm & ")*\s*$", _
                             RegexOptions.IgnoreCase) Then
            ' The message repeats the rejected text as given. Every caller in this class runs the
            ' check inside its Try block, so callers receive this exception as the InnerException
            ' of a second ApplicationException.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If

    End Sub

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetDataTable
    '*
    '* PURPOSE:		This is the procedure to get data on the table into a
    '*              DataTable.
    '*
    '* INPUT:		SqlConnection - the connection to the datasource
    '*
    '* RETURNS:		clsDtxCompanyTypes - the filled data table
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetDataTable _
        (ByVal scConnection As SqlConnection) _
        As clsDtxCompanyTypes

        ' Returns every row of xCompanyTypes, unfiltered and with no ORDER BY, so SQL Server gives
        ' no guaranteed row order. The caller owns scConnection, and it is never disposed here.
        ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, and leaves
        ' an open one open. A fresh table is created on every call, so no rows carry over between
        ' calls.
        Try

            '* ----------------------------------------------------------------
            '*  execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            ' The three columns listed here must stay in step with the columns of
            ' clsDtxCompanyTypes and with the names accepted by CheckOrderBy.
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes]"

            '* ----------------------------------------------------------------
            '*  create a select command
            '* -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                ' The timeout is in seconds, and 30 is the same as the ADO.NET default. A query
                ' that runs longer ends in a SqlException, which the general Catch below wraps.
                sctSelect.CommandTimeout = 30

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data table to populate with results
                    '* -----------------
                    GetDataTable = New clsDtxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetDataTable)

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' This Catch must stay above the general one. It rethrows a thread abort unchanged, so
            ' the abort keeps its own type instead of becoming an ApplicationException.
            Throw

        Catch exAll As Exception
            ' Every other failure comes out as an ApplicationException: a connection error, a
            ' timeout, a bad column, or a Fill error. The original exception is kept as
            ' InnerException, so the SQL Server error details stay reachable there.
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataTable: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetDataTableSort
    '*
    '* PURPOSE:		This is the procedure to get data on the table into a
    '*              DataTable.
    '*
    '* INPUT:		SortColumn - the column to sort the data by
    '*              SqlConnection - the connection to the datasource
    '*
    '* RETURNS:		clsDtxCompanyTypes - the filled data table
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetDataTableSort _
        (ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection) _
        As clsDtxCompanyTypes

        ' Same query as the unsorted GetDataTable, but the rows come back in the order given by
        ' strOrderBy. The sort text is checked before any SQL is built. A rejected expression
        ' reaches the catch below and is wrapped like any other failure, so the database is never
        ' called.
        Try

            '* ----------------------------------------------------------------
            '*  verify the sort expression
            '* -----------------
            CheckOrderBy4(strOrderBy)

            '* ----------------------------------------------------------------
            '*  execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            ' strOrderBy is concatenated as text here. It is accepted only because CheckOrderBy
            ' has already passed it.
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes] " & _
                       "ORDER BY " & strOrderBy

            '* ----------------------------------------------------------------
            '*  create a select command
            '* -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                ' Seconds, as in the other methods.
                sctSelect.CommandTimeout = 30

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data table to populate with results
                    '* -----------------
                    GetDataTableSort = New clsDtxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetDataTableSort)

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exAll As Exception
            ' A rejected sort expression also ends up here, as the inner exception of this one.
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataTable: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetDataTable
    '*
    '* PURPOSE:		This is the procedure to get data on the table into a
    '*              DataTable.
    '*
    '* INPUT:		SqlConnection - the connection to the datasource
    '*              SqlParameter array - key-value pairs for where clauses
    '*
    '* RETURNS:		clsDtxCompanyTypes - the filled data table
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetDataTable _
        (ByVal scConnection As SqlConnection, _
         ParamArray aspParams As SqlParameter()) _
        As clsDtxCompanyTypes

        ' Filters xCompanyTypes by exact match on each parameter passed. Each column name is taken
        ' from the parameter's own name, so "@CompanyTypeName" filters on [CompanyTypeName]. Each
        ' name must therefore match a column of the table, or the query fails when it runs.
        ' Calling with no parameters adds no WHERE clause and returns every row.
        Try

            '* ----------------------------------------------------------------
            '*	execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            Dim sptParam As SqlParameter
            Dim lstWheres As New List(Of String)
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes]"

            ' Passing Nothing instead of an array fails here in the loop, and comes out as the
            ' wrapped ApplicationException below.
            For Each sptParam In aspParams
                ' A name without the leading '@' cannot serve both as a column name and as a SQL
                ' variable. It is refused before any SQL runs, and this exception is also wrapped
                ' by the catch below.
                If Not sptParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & sptParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name. For example, "@CompanyTypeShow"
                    ' gives "[CompanyTypeShow] = @CompanyTypeShow". The value itself goes to the
                    ' server as a parameter, never as SQL text.
                    lstWheres.Add("[" & sptParam.ParameterName.Trim("@"c) & "] = " & _
                                sptParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so a row must satisfy all of them. With two
            ' parameters the clause reads "WHERE [CompanyTypeName] = @CompanyTypeName AND
            ' [CompanyTypeShow] = @CompanyTypeShow". A DBNull value matches no row, because "=
            ' NULL" is never true under standard null handling.
            If lstWheres.Count > 0 Then
                strSql = strSql & _
                          " WHERE " & VB.Join(lstWheres.ToArray, " AND ")
            End If

            '* ----------------------------------------------------------------
            '*	create a select command
            ' -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                sctSelect.CommandTimeout = 30
                ' AddRange attaches the caller's SqlParameter objects to this command. ADO.NET
                ' refuses a parameter that already belongs to another command's collection, so
                ' build new parameter objects for each call rather than reusing them.
                sctSelect.Parameters.AddRange(aspParams)

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data set to populate with results
                    '* -----------------
                    GetDataTable = New clsDtxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetDataTable)

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exAll As Exception
            ' Parameter-name errors thrown above are wrapped here too, inside a second
            ' ApplicationException.
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataTable: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetDataTableSort
    '*
    '* PURPOSE:		This is the procedure to get data on the table into a
    '*              DataTable.
    '*
    '* INPUT:		SortColumn - the column to sort the data by
    '*              SqlConnection - the connection to the datasource
    '*              SqlParameter array - key-value pairs for where clauses
    '*
    '* RETURNS:		clsDtxCompanyTypes - the filled data table
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetDataTableSort _
        (ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ParamArray aspParams As SqlParameter()) _
        As clsDtxCompanyTypes

        ' Combines the exact-match filter with a checked sort. The WHERE clause is built first,
        ' because ORDER BY must follow it in the SQL. An empty parameter list gives every row,
        ' sorted.
        Try

            '* ----------------------------------------------------------------
            '*	execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            Dim sptParam As SqlParameter
            Dim lstWheres As New List(Of String)
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes]"

            ' Each parameter name supplies both the column and the variable name. A missing '@'
            ' stops the call before the sort text is even checked.
            For Each sptParam In aspParams
                If Not sptParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & sptParam.ParameterName)
                Else
                    lstWheres.Add("[" & sptParam.ParameterName.Trim("@"c) & "] = " & _
                                sptParam.ParameterName)
                End If
            Next
            If lstWheres.Count > 0 Then
                strSql = strSql & _
                          " WHERE " & VB.Join(lstWheres.ToArray, " AND ")
            End If
            ' The check runs after the WHERE clause is built but before anything is executed. An
            ' invalid sort still means no query reaches the server.
            CheckOrderBy4(strOrderBy)
            strSql = strSql & _
                      " ORDER BY " & strOrderBy

            '* ----------------------------------------------------------------
            '*	create a select command
            ' -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                sctSelect.CommandTimeout = 30
                ' These parameter objects become tied to this command, so pass fresh ones on each
                ' call.
                sctSelect.Parameters.AddRange(aspParams)

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data set to populate with results
                    '* -----------------
                    GetDataTableSort = New clsDtxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetDataTableSort)

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exAll As Exception
            ' Both sort and parameter errors arrive here as inner exceptions.
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataTable: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetDataTableLike
    '*
    '* PURPOSE:		This is the procedure to get data on the table into a
    '*              DataTable.
    '*
    '* INPUT:		SqlConnection - the connection to the datasource
    '*              SqlParameter array - key-value pairs for where clauses
    '*
    '* RETURNS:		clsDtxCompanyTypes - the filled data table
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetDataTableLike _
        (ByVal scConnection As SqlConnection, _
         ParamArray aspParams As SqlParameter()) _
        As clsDtxCompanyTypes

        ' Pattern-match variant. Parameters whose Value is a String are compared with LIKE, and
        ' all others with =. Wildcards come from the caller's value. For example, "Sup%" matches
        ' every name starting with "Sup". A string without % or _ acts like an exact match.
        Try

            '* ----------------------------------------------------------------
            '*	execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            Dim sptParam As SqlParameter
            Dim lstWheres As New List(Of String)
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes]"

            For Each sptParam In aspParams
                If Not sptParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & sptParam.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value, not on SqlDbType. A number,
                    ' a Boolean or DBNull therefore always gets =, and DBNull matches no row.
                    If TypeOf (sptParam.Value) Is String Then
                        ' "[" & name & "] LIKE @name"; for example, "[CompanyTypeName] LIKE
                        ' @CompanyTypeName".
                        lstWheres.Add("[" & sptParam.ParameterName.Trim("@"c) & "] LIKE " & _
                                    sptParam.ParameterName)
                    Else
                        ' Non-string values keep exact equality. For example, a Boolean for
                        ' CompanyTypeShow gives "[CompanyTypeShow] = @CompanyTypeShow".
                        lstWheres.Add("[" & sptParam.ParameterName.Trim("@"c) & "] = " & _
                                    sptParam.ParameterName)
                    End If
                End If
            Next
            If lstWheres.Count > 0 Then
                strSql = strSql & _
                          " WHERE " & VB.Join(lstWheres.ToArray, " AND ")
            End If

            '* ----------------------------------------------------------------
            '*	create a select command
            ' -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                sctSelect.CommandTimeout = 30
                ' The same parameter objects are sent as the values of the LIKE and = conditions
                ' built above. They stay attached to this command afterwards.
                sctSelect.Parameters.AddRange(aspParams)

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data set to populate with results
                    '* -----------------
                    GetDataTableLike = New clsDtxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetDataTableLike)

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exAll As Exception
            ' Failures from building or running the query, including a missing '@', come out as
            ' ApplicationException with the original as InnerException.
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataTable: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetDataTableLikeSort
    '*
    '* PURPOSE:		This is the procedure to get data on the table into a
    '*              DataTable.
    '*
    '* INPUT:		SortColumn - the column to sort the data by
    '*              SqlConnection - the connection to the datasource
    '*              SqlParameter array - key-value pairs for where clauses
    '*
    '* RETURNS:		clsDtxCompanyTypes - the filled data table
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort _
        (ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ParamArray aspParams As SqlParameter()) _
        As clsDtxCompanyTypes

        ' LIKE for string values and = for all others, as in GetDataTableLike, followed by the
        ' checked sort. An empty parameter list returns every row in the requested order.
        Try

            '* ----------------------------------------------------------------
            '*	execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            Dim sptParam As SqlParameter
            Dim lstWheres As New List(Of String)
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes]"

            For Each sptParam In aspParams
                If Not sptParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & sptParam.ParameterName)
                Else
                    ' Only a String Value switches the condition to LIKE. Any other type stays an
                    ' exact comparison.
                    If TypeOf (sptParam.Value) Is String Then
                        lstWheres.Add("[" & sptParam.ParameterName.Trim("@"c) & "] LIKE " & _
                                    sptParam.ParameterName)
                    Else
                        lstWheres.Add("[" & sptParam.ParameterName.Trim("@"c) & "] = " & _
                                    sptParam.ParameterName)
                    End If
                End If
            Next
            If lstWheres.Count > 0 Then
                strSql = strSql & _
                          " WHERE " & VB.Join(lstWheres.ToArray, " AND ")
            End If
            ' The sort text is checked only after the parameter names. Either failure stops the
            ' call before the server is contacted.
            CheckOrderBy4(strOrderBy)
            strSql = strSql & _
                      " ORDER BY " & strOrderBy

            '* ----------------------------------------------------------------
            '*	create a select command
            ' -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                sctSelect.CommandTimeout = 30
                sctSelect.Parameters.AddRange(aspParams)

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data set to populate with results
                    '* -----------------
                    GetDataTableLikeSort = New clsDtxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetDataTableLikeSort)

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exAll As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataTable: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetDataTable
    '*
    '* PURPOSE:		This is the procedure to get data on the table into a
    '*              DataTable.
    '*
    '* INPUT:		SqlConnection - the connection to the datasource
    '*              column "CompanyTypeID"
    '*
    '* RETURNS:		clsDtxCompanyTypes - the filled data table
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetDataTable _
        (ByVal scConnection As SqlConnection, _
         ByVal lngCompanyTypeID As Int64) _
        As clsDtxCompanyTypes

        ' Looks up a single company type by its number. The result is a table with the matching
        ' row, or with no rows when the number does not exist. A missing number is not treated as
        ' an error.
        Try

            '* ----------------------------------------------------------------
            '*  execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            ' The number is sent as @CompanyTypeID rather than pasted into the text, so the SQL
            ' text is the same on every call.
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes] " & _
                       "WHERE [CompanyTypeID] = @CompanyTypeID"

            '* ----------------------------------------------------------------
            '*  create a select command
            '* -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                sctSelect.CommandTimeout = 30
                ' AddWithValue sets the parameter type from the .NET type, so an Int64 is sent as
                ' bigint.
                sctSelect.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data table to populate with results
                    '* -----------------
                    GetDataTable = New clsDtxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetDataTable)

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exAll As Exception
            ' A missing row does not reach this handler. Only connection, timeout or SQL errors
            ' do.
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataTable: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetDataTableSort
    '*
    '* PURPOSE:		This is the procedure to get data on the table into a
    '*              DataTable.
    '*
    '* INPUT:		SortColumn - the column to sort the data by
    '*              SqlConnection - the connection to the datasource
    '*              column "CompanyTypeID"
    '*
    '* RETURNS:		clsDtxCompanyTypes - the filled data table
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetDataTableSort _
        (ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ByVal lngCompanyTypeID As Int64) _
        As clsDtxCompanyTypes

        ' Lookup by number with a checked sort. The sort is applied to whatever rows match the
        ' number. The sort text is checked first, so a bad expression fails before the number is
        ' used.
        Try

            '* ----------------------------------------------------------------
            '*  verify the sort expression
            '* -----------------
            CheckOrderBy4(strOrderBy)

            '* ----------------------------------------------------------------
            '*  execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            ' The fixed WHERE clause comes before the pasted ORDER BY text, which CheckOrderBy has
            ' already accepted.
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes] " & _
                       "WHERE [CompanyTypeID] = @CompanyTypeID " & _
                       "ORDER BY " & strOrderBy

            '* ----------------------------------------------------------------
            '*  create a select command
            '* -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                sctSelect.CommandTimeout = 30
                ' The value is sent as bigint, inferred from Int64.
                sctSelect.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data table to populate with results
                    '* -----------------
                    GetDataTableSort = New clsDtxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetDataTableSort)

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exAll As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataTable: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetDataSet
    '*
    '* PURPOSE:		This is the procedure to get data on the table into a
    '*              typed DataSet.
    '*
    '* INPUT:		SqlConnection - the connection to the datasource
    '*
    '* RETURNS:		DataSet - typed (clsDsxCompanyTypes)
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetDataSet _
        (ByVal scConnection As SqlConnection) _
        As clsDsxCompanyTypes

        ' Same unfiltered query as GetDataTable, but the rows go into a new typed DataSet. The
        ' caller owns the connection: Fill opens and closes it only when it arrives closed.
        Try

            '* ----------------------------------------------------------------
            '*  execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            ' These columns must match the xCompanyTypes table inside clsDsxCompanyTypes for Fill
            ' to fill that table's columns.
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes]"

            '* ----------------------------------------------------------------
            '*  create a select command
            '* -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                ' Seconds. A timeout becomes a SqlException, which is wrapped below.
                sctSelect.CommandTimeout = 30

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data set to populate with results
                    '* -----------------
                    GetDataSet = New clsDsxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetDataSet, "xCompanyTypes")

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exAll As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataSet: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetDataSetSort
    '*
    '* PURPOSE:		This is the procedure to get data on the table into a
    '*              typed Dataset Sorted
    '*
    '* INPUT:		strOrderBy, SqlConnection - the connection to the datasource
    '*
    '* RETURNS:		DataSet - typed (clsDsxCompanyTypes)
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetDataSetSort _
        (ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection) _
        As clsDsxCompanyTypes

        ' Unfiltered rows into the typed DataSet, in the order given by strOrderBy. The sort text
        ' is checked before the SQL is built, and a rejected expression is wrapped by the catch
        ' below.
        Try

            '* ----------------------------------------------------------------
            '*  verify the sort expression
            '* -----------------
            CheckOrderBy4(strOrderBy)

            '* ----------------------------------------------------------------
            '*  execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            ' Only text that CheckOrderBy has accepted reaches this concatenation.
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes] " & _
                       "ORDER BY " & strOrderBy

            '* ----------------------------------------------------------------
            '*  create a select command
            '* -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                sctSelect.CommandTimeout = 30

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data set to populate with results
                    '* -----------------
                    GetDataSetSort = New clsDsxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetDataSetSort, "xCompanyTypes")

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exAll As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataSet: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetDataSet
    '*
    '* PURPOSE:		This is the procedure to get data on the table into a
    '*              typed DataSet.
    '*
    '* INPUT:		SqlConnection - the connection to the datasource
    '*              SqlParameter array - key-value pairs for where clauses
    '*
    '* RETURNS:		DataSet - typed (clsDsxCompanyTypes)
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetDataSet _
        (ByVal scConnection As SqlConnection, _
         ParamArray aspParams As SqlParameter()) _
        As clsDsxCompanyTypes

        ' Exact-match filter into the typed DataSet. Each "@Column" parameter becomes "[Column] =
        ' @Column", and the conditions are joined with AND. No parameters means every row.
        Try

            '* ----------------------------------------------------------------
            '*	execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            Dim sptParam As SqlParameter
            Dim lstWheres As New List(Of String)
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes]"

            For Each sptParam In aspParams
                If Not sptParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & sptParam.ParameterName)
                Else
                    ' The column name is the parameter name without its '@'. A name that is not a
                    ' column of xCompanyTypes fails when the query runs.
                    lstWheres.Add("[" & sptParam.ParameterName.Trim("@"c) & "] = " & _
                                sptParam.ParameterName)
                End If
            Next
            If lstWheres.Count > 0 Then
                strSql = strSql & _
                          " WHERE " & VB.Join(lstWheres.ToArray, " AND ")
            End If

            '* ----------------------------------------------------------------
            '*	create a select command
            ' -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                sctSelect.CommandTimeout = 30
                ' ADO.NET refuses a parameter object already held by another command's collection,
                ' so build the parameters fresh for each call.
                sctSelect.Parameters.AddRange(aspParams)

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data set to populate with results
                    '* -----------------
                    GetDataSet = New clsDsxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetDataSet, "xCompanyTypes")

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exAll As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataSet: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetDataSetSort
    '*
    '* PURPOSE:		This is the procedure to get data on the table into a
    '*              typed DataSet.
    '*
    '* INPUT:		SqlConnection - the connection to the datasource
    '*              SqlParameter array - key-value pairs for where clauses
    '*
    '* RETURNS:		DataSet - typed (clsDsxCompanyTypes)
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetDataSetSort _
        (ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ParamArray aspParams As SqlParameter()) _
        As clsDsxCompanyTypes

        ' Exact-match filter and checked sort, with the results in the typed DataSet. WHERE comes
        ' first, then ORDER BY.
        Try

            '* ----------------------------------------------------------------
            '*	execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            Dim sptParam As SqlParameter
            Dim lstWheres As New List(Of String)
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes]"

            For Each sptParam In aspParams
                If Not sptParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & sptParam.ParameterName)
                Else
                    lstWheres.Add("[" & sptParam.ParameterName.Trim("@"c) & "] = " & _
                                sptParam.ParameterName)
                End If
            Next
            If lstWheres.Count > 0 Then
                strSql = strSql & _
                          " WHERE " & VB.Join(lstWheres.ToArray, " AND ")
            End If
            ' The check happens after the WHERE clause is built but before execution. A bad sort
            ' never reaches the server.
            CheckOrderBy4(strOrderBy)
            strSql = strSql & _
                      " ORDER BY " & strOrderBy

            '* ----------------------------------------------------------------
            '*	create a select command
            ' -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                sctSelect.CommandTimeout = 30
                sctSelect.Parameters.AddRange(aspParams)

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data set to populate with results
                    '* -----------------
                    GetDataSetSort = New clsDsxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetDataSetSort, "xCompanyTypes")

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exAll As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataSet: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetDataSetLike
    '*
    '* PURPOSE:		This is the procedure to get data on the table into a
    '*              typed DataSet.  Equality comparisons will use the Like
    '*              operator rather than the equals.
    '*
    '* INPUT:		SqlConnection - the connection to the datasource
    '*              SqlParameter array - key-value pairs for where clauses
    '*
    '* RETURNS:		DataSet - typed (clsDsxCompanyTypes)
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetDataSetLike _
        (ByVal scConnection As SqlConnection, _
         ParamArray aspParams As SqlParameter()) _
        As clsDsxCompanyTypes

        ' Pattern-match filter into the typed DataSet. String values use LIKE with the caller's
        ' own wildcards, and all other values use =. All conditions must hold.
        Try

            '* ----------------------------------------------------------------
            '*	execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            Dim sptParam As SqlParameter
            Dim lstWheres As New List(Of String)
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes]"

            For Each sptParam In aspParams
                If Not sptParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & sptParam.ParameterName)
                Else
                    ' The LIKE-or-= choice depends only on whether Value is a String at run time.
                    ' DBNull falls to = and matches nothing.
                    If TypeOf (sptParam.Value) Is String Then
                        lstWheres.Add("[" & sptParam.ParameterName.Trim("@"c) & "] LIKE " & _
                                    sptParam.ParameterName)
                    Else
                        lstWheres.Add("[" & sptParam.ParameterName.Trim("@"c) & "] = " & _
                                    sptParam.ParameterName)
                    End If
                End If
            Next
            If lstWheres.Count > 0 Then
                strSql = strSql & _
                          " WHERE " & VB.Join(lstWheres.ToArray, " AND ")
            End If

            '* ----------------------------------------------------------------
            '*	create a select command
            ' -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                sctSelect.CommandTimeout = 30
                sctSelect.Parameters.AddRange(aspParams)

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data set to populate with results
                    '* -----------------
                    GetDataSetLike = New clsDsxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetDataSetLike, "xCompanyTypes")

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exAll As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataSet: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetDataSetLikeSort
    '*
    '* PURPOSE:		This is the procedure to get data on the table into a
    '*              typed DataSet.  Equality comparisons will use the Like
    '*              operator rather than the equals.
    '*
    '* INPUT:		SqlConnection - the connection to the datasource
    '*              SqlParameter array - key-value pairs for where clauses
    '*
    '* RETURNS:		DataSet - typed (clsDsxCompanyTypes)
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort _
        (ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ParamArray aspParams As SqlParameter()) _
        As clsDsxCompanyTypes

        ' Pattern-match filter plus checked sort, with the results in the typed DataSet. An empty
        ' parameter list gives every row, sorted.
        Try

            '* ----------------------------------------------------------------
            '*	execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            Dim sptParam As SqlParameter
            Dim lstWheres As New List(Of String)
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes]"

            For Each sptParam In aspParams
                If Not sptParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & sptParam.ParameterName)
                Else
                    If TypeOf (sptParam.Value) Is String Then
                        lstWheres.Add("[" & sptParam.ParameterName.Trim("@"c) & "] LIKE " & _
                                    sptParam.ParameterName)
                    Else
                        lstWheres.Add("[" & sptParam.ParameterName.Trim("@"c) & "] = " & _
                                    sptParam.ParameterName)
                    End If
                End If
            Next
            If lstWheres.Count > 0 Then
                strSql = strSql & _
                          " WHERE " & VB.Join(lstWheres.ToArray, " AND ")
            End If
            ' The check runs after the parameter names are checked and before execution.
            CheckOrderBy4(strOrderBy)
            strSql = strSql & _
                      " ORDER BY " & strOrderBy

            '* ----------------------------------------------------------------
            '*	create a select command
            ' -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                sctSelect.CommandTimeout = 30
                sctSelect.Parameters.AddRange(aspParams)

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data set to populate with results
                    '* -----------------
                    GetDataSetLikeSort = New clsDsxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetDataSetLikeSort, "xCompanyTypes")

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exAll As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataSet: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetDataSet
    '*
    '* PURPOSE:		This is the procedure to get data on the table into a
    '*              typed DataSet.
    '*
    '* INPUT:		SqlConnection - the connection to the datasource
    '*              column "CompanyTypeID"
    '*
    '* RETURNS:		DataSet - typed (clsDsxCompanyTypes)
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetDataSet _
        (ByVal scConnection As SqlConnection, _
         ByVal lngCompanyTypeID As Int64) _
        As clsDsxCompanyTypes

        ' Loads the row for one number into a new typed DataSet. The DataSet's xCompanyTypes table
        ' is left empty when no row has that number.
        Try

            '* ----------------------------------------------------------------
            '*  execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes] " & _
                       "WHERE [CompanyTypeID] = @CompanyTypeID"

            '* ----------------------------------------------------------------
            '*  create a select command
            '* -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                sctSelect.CommandTimeout = 30
                ' Sent as bigint, because AddWithValue infers the type from Int64.
                sctSelect.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data set to populate with results
                    '* -----------------
                    GetDataSet = New clsDsxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetDataSet, "xCompanyTypes")

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exAll As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataSet: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetDataSetSort
    '*
    '* PURPOSE:		This is the procedure to get data on the table into a
    '*              typed DataSet.
    '*
    '* INPUT:		SortColumn - the column to sort the data by
    '*              SqlConnection - the connection to the datasource
    '*              column "CompanyTypeID"
    '*
    '* RETURNS:		DataSet - typed (clsDsxCompanyTypes)
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetDataSetSort _
        (ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ByVal lngCompanyTypeID As Int64) _
        As clsDsxCompanyTypes

        ' Lookup by number with a checked sort, into the typed DataSet. The sort text is checked
        ' first.
        Try

            '* ----------------------------------------------------------------
            '*  verify the sort expression
            '* -----------------
            CheckOrderBy4(strOrderBy)

            '* ----------------------------------------------------------------
            '*  execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes] " & _
                       "WHERE [CompanyTypeID] = @CompanyTypeID " & _
                       "ORDER BY " & strOrderBy

            '* ----------------------------------------------------------------
            '*  create a select command
            '* -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                sctSelect.CommandTimeout = 30
                sctSelect.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data set to populate with results
                    '* -----------------
                    GetDataSetSort = New clsDsxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetDataSetSort, "xCompanyTypes")

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exAll As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetDataSet: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

    '* -----------------------------------------------------------------------
    '*
    '* METHOD:		GetRecord
    '*
    '* PURPOSE:		This is the procedure to return a record as a typed
    '*              DataSet.
    '*
    '* INPUT:		SqlConnection - the connection to the datasource
    '*              column "CompanyTypeID"
    '*
    '* RETURNS:		DataSet - typed (clsDsxCompanyTypes)
    '*
    '* REFERENCES:	none.
    '*
    '* EXCEPTIONS:	Application exception on error.
    '*
    '* CREATED:		Wed Oct 25, 2006
    '*
    '* UPDATED:		Wed Oct 25, 2006
    '*
    '* CHANGE HISTORY:
    '*     Wed Oct 25, 2006
    '*     - Genesis.
    '*
    '* -----------------------------------------------------------------------
    Friend Shared Function GetRecord _
        (ByVal scConnection As SqlConnection, _
         ByVal lngCompanyTypeID As Int64) _
        As clsDsxCompanyTypes

        ' Gives the same result as GetDataSet(scConnection, lngCompanyTypeID): a typed DataSet
        ' holding the matching row, or no row. An unknown number returns an empty table, not an
        ' error.
        Try

            '* ----------------------------------------------------------------
            '*  execute call and retrieve information in a DataTable
            '* -----------------
            Dim strSql As String
            strSql = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                       "FROM [xCompanyTypes] " & _
                       "WHERE [CompanyTypeID] = @CompanyTypeID"

            '* ----------------------------------------------------------------
            '*  create a select command
            '* -----------------
            Using sctSelect As New SqlCommand(strSql, scConnection)
                sctSelect.CommandTimeout = 30
                ' Bigint parameter, inferred from the Int64 argument.
                sctSelect.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)

                '* ----------------------------------------------------------------
                '*	create a data adapter
                '* -----------------
                Using sdaCompanyTypes As New SqlDataAdapter(sctSelect)

                    '* ----------------------------------------------------------------
                    '*  create a data set to populate with results
                    '* -----------------
                    GetRecord = New clsDsxCompanyTypes()

                    '* ----------------------------------------------------------------
                    '*  fill dataset, or throw ApplicationException on error
                    '* ---------
                    sdaCompanyTypes.Fill(GetRecord, "xCompanyTypes")

                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch exAll As Exception
            Throw New ApplicationException("clsDbxCompanyTypes.GetRecord: " & _
                "Error retrieving data from table ""xCompanyTypes"": " & _
                exAll.Message, exAll)

        End Try

    End Function

#End Region

End Class
