' Reads the xPostcodes table, with its PostcodeID and PostcodeNumber columns, through ADO.NET and
' returns the rows as a clsDsxPostcodes set, a clsDtxPostcodes table or a single clsDrxPostcodes
' row. The first region's methods open and close their own connection from g_strConnectionString.
' The second region's methods run on a connection the caller passes in. Filtered overloads turn
' each SqlParameter name into a column test, so "@PostcodeNumber" filters on [PostcodeNumber].
' Sort text passes through CheckOrderBy before it is appended, and any failure other than a thread
' abort is rethrown as an ApplicationException whose message names the table.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxPostcodes
#Region " Public Fill Methods"
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDsxPostcodes
        Try
            Dim ndtReturn As clsDsxPostcodes
            Dim strSelectCmd As String
            Dim spParam As SqlParameter
            Dim asWhereParams As New List(Of String)

            ' Build the SQL Select statement
            strSelectCmd = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"
            For Each spParam In aspParams
                ' The parameter name is both the placeholder and the column name, so it must begin
                ' with '@'. This throw happens inside the Try, so the caller receives it wrapped
                ' in the outer ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends of the name, so "@PostcodeID" becomes the column
                ' [PostcodeID]. The same SqlParameter then supplies the value under its full name.
                asWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asWhereParams.Count > 0 Then
                ' Join puts AND between the tests, so every condition must hold. A single
                ' parameter gives one test with no AND.
                strSelectCmd &= " WHERE " & Join(asWhereParams.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE clause in SQL, which is why it is appended last.
            ' CheckOrderBy throws for anything but a plain column list, and it does so before a
            ' connection is opened.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelectCmd &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Open connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Create Command.
                Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                    ' CommandTimeout is counted in seconds. A query that runs longer raises a
                    ' SqlException, which the catch below wraps.
                    scCommand.CommandTimeout = 30 ' 30 seconds
                    ' The caller's SqlParameter objects join this command's collection. SqlClient
                    ' rejects a parameter that already belongs to another command's collection, so
                    ' each call needs new parameter instances.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create DataAdapter.
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Create DataTable and Fill.
                        ndtReturn = New clsDsxPostcodes
                        ' Fill with a table name writes the rows into the set's table called
                        ' "xPostcodes", and callers read them from there. The set is created
                        ' before Fill, so an empty result still returns a set, never Nothing.
                        sdaAdapter.Fill(ndtReturn, "xPostcodes")

                    End Using ' Dispose of DataAdapter.
                End Using ' Dispose of Command.
                ' Close returns the connection to the pool. If an exception skips this line, the
                ' Dispose at End Using still releases the connection.
                scConnection.Close()
            End Using ' Dispose of Connection.
            Return ndtReturn
        Catch exThread As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not wrapped like the errors below.
            Throw
        Catch ex As Exception
            ' The original exception stays available as InnerException. Callers that want to react
            ' to a SqlException must look there, because only ApplicationException leaves this
            ' method.
            Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams As SqlParameter()) As clsDsxPostcodes
        Try
            Dim ndtReturn As clsDsxPostcodes
            Dim strSelectCmd As String
            Dim spParam As SqlParameter
            Dim asWhereParams As New List(Of String)

            ' Build the SQL Select statement
            strSelectCmd = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The branch depends on the runtime type of Value, not on the parameter's
                ' SqlDbType: a String gets LIKE, and a number gets =. A DBNull.Value also takes
                ' the = branch, and under SQL Server's default ANSI_NULLS setting a comparison
                ' with NULL matches no rows.
                If TypeOf spParam.Value Is String Then
                    asWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhereParams.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(asWhereParams.ToArray, " AND ")
            End If

            ' Open connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' This method owns the connection it opens here. End Using releases it even when
                ' Fill throws.
                scConnection.Open()

                ' Create Command.
                Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                    scCommand.CommandTimeout = 30 ' 30 seconds
                    ' As in the other overloads, the parameters passed in become attached to this
                    ' command and must not be reused in another call.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create DataAdapter.
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Create DataTable and Fill.
                        ndtReturn = New clsDsxPostcodes
                        ' Rows land in the "xPostcodes" table of the new set. Callers that look
                        ' for another table name will find nothing.
                        sdaAdapter.Fill(ndtReturn, "xPostcodes")

                    End Using ' Dispose of DataAdapter.
                End Using ' Dispose of Command.
                scConnection.Close()
            End Using ' Dispose of Connection.
            Return ndtReturn
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDsxPostcodes
        Try
            Dim ndtReturn As clsDsxPostcodes
            Dim strSelectCmd As String
            Dim spParam As SqlParameter
            Dim asWhereParams As New List(Of String)

            ' Build the SQL Select statement
            strSelectCmd = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Inside a LIKE value, '%' and '_' act as wildcards. A caller who wants a literal
                ' underscore must escape it, for example as [_].
                If TypeOf spParam.Value Is String Then
                    asWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhereParams.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(asWhereParams.ToArray, " AND ")
            End If
            ' The sort text is checked before the connection opens, so invalid sort text costs no
            ' round trip to the server.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelectCmd &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Open connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Create Command.
                Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                    scCommand.CommandTimeout = 30 ' 30 seconds
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create DataAdapter.
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Create DataTable and Fill.
                        ndtReturn = New clsDsxPostcodes
                        sdaAdapter.Fill(ndtReturn, "xPostcodes")

                    End Using ' Dispose of DataAdapter.
                End Using ' Dispose of Command.
                scConnection.Close()
            End Using ' Dispose of Connection.
            Return ndtReturn
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fixed query by ID. It returns a set whose xPostcodes table holds the rows with that
    ''' PostcodeID, and the table is empty when no row has the ID.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngPostcodeID As Long) As clsDsxPostcodes
        Try
            Dim ndtReturn As clsDsxPostcodes
            Dim strSelectCmd As String

            ' Build the SQL Select statement
            strSelectCmd = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes] WHERE [PostcodeID] = @PostcodeID"

            ' Open connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Create Command.
                Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET Long, which maps to bigint.
                    scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)

                    ' Create DataAdapter.
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Create DataTable and Fill.
                        ndtReturn = New clsDsxPostcodes
                        sdaAdapter.Fill(ndtReturn, "xPostcodes")

                    End Using ' Dispose of DataAdapter.
                End Using ' Dispose of Command.
                scConnection.Close()
            End Using ' Dispose of Connection.
            Return ndtReturn
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The same ID lookup, with the sort clause added only when strOrderBy is not blank. The If()
    ''' operator evaluates only the chosen branch, so CheckOrderBy is never called for blank text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngPostcodeID As Long) As clsDsxPostcodes
        Try
            Dim ndtReturn As clsDsxPostcodes
            Dim strSelectCmd As String

            ' Build the SQL Select statement
            strSelectCmd = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes] WHERE [PostcodeID] = @PostcodeID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy(strOrderBy))

            ' Open connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Create Command.
                Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)

                    ' Create DataAdapter.
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Create DataTable and Fill.
                        ndtReturn = New clsDsxPostcodes
                        sdaAdapter.Fill(ndtReturn, "xPostcodes")

                    End Using ' Dispose of DataAdapter.
                End Using ' Dispose of Command.
                scConnection.Close()
            End Using ' Dispose of Connection.
            Return ndtReturn
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same ID query as GetDataSet(Long) and also returns the whole set rather than a row.
    ''' Callers take the row from its xPostcodes table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngPostcodeID As Long) As clsDsxPostcodes
        Try
            Dim ndtReturn As clsDsxPostcodes
            Dim strSelectCmd As String

            ' Build the SQL Select statement
            strSelectCmd = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes] WHERE [PostcodeID] = @PostcodeID"

            ' Open connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Create Command.
                Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)

                    ' Create DataAdapter.
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Create DataTable and Fill.
                        ndtReturn = New clsDsxPostcodes
                        sdaAdapter.Fill(ndtReturn, "xPostcodes")

                    End Using ' Dispose of DataAdapter.
                End Using ' Dispose of Command.
                scConnection.Close()
            End Using ' Dispose of Connection.
            Return ndtReturn
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetRecord: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter over whatever columns the parameter names give, with no sort. It returns
    ''' every match, not only the first.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams As SqlParameter()) As clsDsxPostcodes
        Try
            Dim ndtReturn As clsDsxPostcodes
            Dim strSelectCmd As String
            Dim spParam As SqlParameter
            Dim asWhereParams As New List(Of String)

            ' Build the SQL Select statement
            strSelectCmd = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: a single @PostcodeID parameter builds "... WHERE [PostcodeID] =
                ' @PostcodeID".
                asWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asWhereParams.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(asWhereParams.ToArray, " AND ")
            End If

            ' Open connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Create Command.
                Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                    scCommand.CommandTimeout = 30 ' 30 seconds
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create DataAdapter.
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Create DataTable and Fill.
                        ndtReturn = New clsDsxPostcodes
                        sdaAdapter.Fill(ndtReturn, "xPostcodes")

                    End Using ' Dispose of DataAdapter.
                End Using ' Dispose of Command.
                scConnection.Close()
            End Using ' Dispose of Connection.
            Return ndtReturn
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetRecord: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The set-returning LIKE search with no sort; string values are matched as patterns and all
    ''' other values by equality.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlParameter()) As clsDsxPostcodes
        Try
            Dim ndtReturn As clsDsxPostcodes
            Dim strSelectCmd As String
            Dim spParam As SqlParameter
            Dim asWhereParams As New List(Of String)

            ' Build the SQL Select statement
            strSelectCmd = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' A value such as "3___" (3 followed by three underscores) matches any
                    ' four-character postcode that begins with 3, because each '_' stands for one
                    ' character.
                    asWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhereParams.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(asWhereParams.ToArray, " AND ")
            End If

            ' Open connection.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' Create Command.
                Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                    scCommand.CommandTimeout = 30 ' 30 seconds
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create DataAdapter.
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Create DataTable and Fill.
                        ndtReturn = New clsDsxPostcodes
                        sdaAdapter.Fill(ndtReturn, "xPostcodes")

                    End Using ' Dispose of DataAdapter.
                End Using ' Dispose of Command.
                scConnection.Close()
            End Using ' Dispose of Connection.
            Return ndtReturn
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetRecord: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Public Specific Fill Methods "
    ''' <summary>
    ''' Uses the caller's connection and never opens, closes or disposes it. SqlDataAdapter.Fill
    ''' opens a closed connection for the call and closes it again, and it leaves an open connection
    ''' open. Returns the first row of the whole table, or Nothing when the table is empty. With no
    ''' ORDER BY, the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrxPostcodes
        ' Starting at Nothing lets an empty result fall through to the return without an Else
        ' branch.
        GetDataRow = Nothing
        Try
            Dim strSelectCmd As String

            ' Build the SQL Select statement.
            strSelectCmd = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

            ' Create Command.
            Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                scCommand.CommandTimeout = 30
                ' Create DataAdapter.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Create DataTable and Fill.
                    Using ndtReturn As New clsDtxPostcodes
                        ' Without a table name, Fill loads the rows straight into this
                        ' clsDtxPostcodes table.
                        sdaAdapter.Fill(ndtReturn)
                        If ndtReturn.Rows.Count > 0 Then
                            ' CType converts the DataRow to clsDrxPostcodes and throws
                            ' InvalidCastException otherwise, which the catch wraps. The returned
                            ' row still refers to this table through its Table property after the
                            ' Using ends.
                            GetDataRow = CType(ndtReturn.Rows(0), clsDrxPostcodes)
                        End If
                    End Using ' Dispose of DataTable.

                End Using ' Dispose of DataAdapter.
            End Using ' Dispose of Command.
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataRow: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter on the caller's connection that returns only the first match. Later matches
    ''' are read and discarded.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDrxPostcodes
        GetDataRow = Nothing
        Try
            Dim strSelectCmd As String
            Dim spParam As SqlParameter
            Dim asWhereParams As New List(Of String)

            ' Build the SQL Select statement
            strSelectCmd = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asWhereParams.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(asWhereParams.ToArray, " AND ")
            End If

            ' Create Command.
            Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                scCommand.CommandTimeout = 30 ' 30 seconds
                ' No SqlTransaction is set on the command. If the connection has a pending local
                ' transaction, SqlClient refuses to run the command.
                scCommand.Parameters.AddRange(aspParams)

                ' Create DataAdapter.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Create DataTable and Fill.
                    Using ndtReturn As New clsDtxPostcodes
                        sdaAdapter.Fill(ndtReturn)
                        If ndtReturn.Rows.Count > 0 Then
                            GetDataRow = CType(ndtReturn.Rows(0), clsDrxPostcodes)
                        End If
                    End Using ' Dispose of DataTable.

                End Using ' Dispose of DataAdapter.
            End Using ' Dispose of Command.
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataRow: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDrxPostcodes
        GetDataRowLike = Nothing
        Try
            Dim strSelectCmd As String
            Dim spParam As SqlParameter
            Dim asWhereParams As New List(Of String)

            ' Build the SQL Select statement
            strSelectCmd = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    asWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhereParams.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(asWhereParams.ToArray, " AND ")
            End If

            ' Create Command.
            Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                scCommand.CommandTimeout = 30 ' 30 seconds
                scCommand.Parameters.AddRange(aspParams)

                ' Create DataAdapter.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Create DataTable and Fill.
                    Using ndtReturn As New clsDtxPostcodes
                        sdaAdapter.Fill(ndtReturn)
                        If ndtReturn.Rows.Count > 0 Then
                            GetDataRowLike = CType(ndtReturn.Rows(0), clsDrxPostcodes)
                        End If
                    End Using ' Dispose of DataTable.

                End Using ' Dispose of DataAdapter.
            End Using ' Dispose of Command.
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataRow: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' ID lookup on the caller's connection, returning the matching row or Nothing when no row has
    ''' that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngPostcodeID As Long) As clsDrxPostcodes
        GetDataRow = Nothing
        Try
            Dim strSelectCmd As String

            ' Build the SQL Select statement
            strSelectCmd = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes] WHERE [PostcodeID] = @PostcodeID"

            ' Create Command.
            Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)
                ' Create DataAdapter.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Create DataTable and Fill.
                    Using ndtReturn As New clsDtxPostcodes
                        ' The table is local to this call, so each call loads a separate copy of
                        ' the row.
                        sdaAdapter.Fill(ndtReturn)
                        If ndtReturn.Rows.Count > 0 Then
                            ' Only Rows(0) is kept. If several rows share the ID, the others are
                            ' dropped.
                            GetDataRow = CType(ndtReturn.Rows(0), clsDrxPostcodes)
                        End If
                    End Using ' Dispose of DataTable.

                End Using ' Dispose of DataAdapter.
            End Using ' Dispose of Command.
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataRow: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads the whole table into a new clsDtxPostcodes on the caller's connection. The function
    ''' name serves as the result variable. It is assigned before Fill, so a successful fill of zero
    ''' rows returns an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtxPostcodes
        Try
            Dim strSelectCmd As String

            ' Build the SQL Select statement.
            strSelectCmd = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

            ' Create Command.
            Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                scCommand.CommandTimeout = 30
                ' Create DataAdapter.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Create DataTable and Fill.
                    GetDataTable = New clsDtxPostcodes
                    ' Rows are appended to the table that was just created, so the result holds
                    ' only this query's rows.
                    sdaAdapter.Fill(GetDataTable)

                End Using ' Dispose of DataAdapter.
            End Using ' Dispose of Command.
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The sort text comes first and the connection second in this overload, unlike GetDataTable.
    ''' Blank sort text returns the table in the order the server chooses.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtxPostcodes
        Try
            Dim strSelectCmd As String

            ' Build the SQL Select statement.
            strSelectCmd = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy(strOrderBy))

            ' Create Command.
            Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                ' Reaching this point means the ORDER BY text, if any, has already passed
                ' CheckOrderBy.
                scCommand.CommandTimeout = 30
                ' Create DataAdapter.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Create DataTable and Fill.
                    GetDataTableSort = New clsDtxPostcodes
                    sdaAdapter.Fill(GetDataTableSort)

                End Using ' Dispose of DataAdapter.
            End Using ' Dispose of Command.
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality-filtered table on the caller's connection. With no parameters it behaves like
    ''' GetDataTable(scConnection).
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtxPostcodes
        Try
            Dim strSelectCmd As String
            Dim spParam As SqlParameter
            Dim asWhereParams As New List(Of String)

            ' Build the SQL Select statement
            strSelectCmd = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asWhereParams.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(asWhereParams.ToArray, " AND ")
            End If

            ' Create Command.
            Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                scCommand.CommandTimeout = 30 ' 30 seconds
                ' The caller's parameters are attached here and stay attached after the command is
                ' disposed.
                scCommand.Parameters.AddRange(aspParams)

                ' Create DataAdapter.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Create DataTable and Fill.
                    GetDataTable = New clsDtxPostcodes
                    sdaAdapter.Fill(GetDataTable)

                End Using ' Dispose of DataAdapter.
            End Using ' Dispose of Command.
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtxPostcodes
        Try
            Dim strSelectCmd As String
            Dim spParam As SqlParameter
            Dim asWhereParams As New List(Of String)

            ' Build the SQL Select statement
            strSelectCmd = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asWhereParams.Count > 0 Then
                strSelectCmd &= " WHERE " & Join(asWhereParams.ToArray, " AND ")
            End If
            ' The sort is appended only after the WHERE loop has finished, so it always ends the
            ' statement.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelectCmd &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create Command.
            Using scCommand As New SqlCommand(strSelectCmd, scConnection)
                scCommand.CommandTimeout = 30 ' 30 seconds
                scCommand.Parameters.AddRange(aspParams)

                ' Create DataAdapter.
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Create DataTable and Fill.
                    GetDataTableSort = New clsDtxPostcodes
                    ' The function name doubles as the result variable. It is set before Fill, so
                    ' a successful fill returns a table even when no rows match.
                    sdaAdapter.Fill(GetDataTableSort)

                End Using ' Dispose of DataAdapter.
            End Using ' Dispose of Command.
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region " Private Methods "
    ' Only column names, optionally with ASC or DESC, separated by commas.
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Returns the text unchanged once every item passes, so callers append exactly what they
        ' were given. Nothing and "" come back as they are, although every caller here already
        ' skips blank text.
        If String.IsNullOrEmpty(strOrderBy) Then Return strOrderBy
        ' Splitting on commas checks each sort key on its own. An empty key, such as the one a
        ' trailing comma leaves in "PostcodeID,", fails the pattern because a name needs at least
        ' one word character.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Each item may start with an optional name and a dot, then a column name, each
            ' optionally in square brackets, then ASC or DESC in any letter case. Example: "
            ' [xPostcodes].[PostcodeNumber] desc" passes, while "LEN(PostcodeNumber)" fails
            ' because parentheses are not word characters.
            If Not Regex.IsMatch(strItem, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                ' The message quotes the whole sort text rather than the failing item. The calling
                ' method's catch then wraps this exception in its own ApplicationException.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        Return strOrderBy
    End Function
#End Region

End Class
