Partial Friend NotInheritable Class clsDbqStage


    ''' <summary>
    ''' Sort expressions are pasted straight into the statement text because ORDER BY cannot be sent
    ''' as a parameter, so this check guards them. Only a comma-separated list of column names, each
    ''' optionally followed by ASC or DESC, passes. "[StageDescription] DESC, StageID" is accepted;
    ''' anything with other words, quotes, parentheses, semicolons or dashes is refused. Nothing is
    ''' treated as an empty string, and an empty or blank string also passes, so that the callers
    ''' leave out ORDER BY.
    ''' </summary>
    Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean
        'Only column names, brackets, commas, dots, spaces and sort keywords are allowed
        Return SQLHelper.IsColumnList(If(strOrderBy, ""))
    End Function


    ''' <summary>
    ''' Returns every qStage row in the typed table. When stTransaction is set it must belong to
    ''' scConnection, and a connection with an open transaction needs it passed here, or SqlClient
    ''' refuses to run the command. Fill opens a closed connection and closes it again afterwards;
    ''' an already open connection is left open.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtqStage
        Try
            'Build sql statement
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage]"
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                ' The timeout is in seconds; 30 is also the SqlCommand default.
                sCmd.CommandTimeout = 30
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherited from standard DataTable
                    Dim dtq As New clsDtqStage
                    'populate the DataTable
                    adptr.Fill(dtq)
                    'return the populated DataTable
                    Return dtq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is passed on unchanged rather than wrapped. This catch must stay
            ' ahead of the general one, which would otherwise take it.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the table name in the message, and the original
            ' stays available as InnerException.
            Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Returns every row, sorted by strOrderBy after it passes IsValidOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtqStage
        Try
            ' This check runs inside Try, so a rejected sort expression is wrapped again by the
            ' general catch below, with this message kept as the inner exception. No statement
            ' reaches the server in that case. An empty expression passes and ORDER BY is then left
            ' out.
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            'Build sql statement
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                sCmd.CommandTimeout = 30
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherited from standard DataTable
                    Dim dtq As New clsDtqStage
                    'populate the DataTable
                    adptr.Fill(dtq)
                    'return the populated DataTable
                    Return dtq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Returns rows matching all supplied parameters exactly. The parameter objects are attached to
    ''' this command's collection, and SqlClient rejects a SqlParameter that already belongs to
    ''' another collection, so each call needs its own parameter instances. A DBNull value becomes
    ''' "= NULL", which matches no row under the default ANSI null setting.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqStage
        Try
            Dim lstSqlWhere As New List(Of String), p As SqlClient.SqlParameter
            'Build sql statement with named parameters
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage]"
            ' Each parameter becomes one equality test on the column that shares its name. Trim
            ' strips '@' from both ends, so "@StageIsActive" yields "[StageIsActive] =
            ' @StageIsActive". Parameter names must therefore match qStage columns. An empty
            ' parameter list adds no WHERE clause and returns every row.
            For Each p In aspParams
                ' Names are checked before any SQL is built, so a bad name fails without a round
                ' trip. Without the leading '@' the placeholder text would not be a valid SQL
                ' variable.
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                'Turn search parameters into search arguments
                lstSqlWhere.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next
            ' Terms are joined with AND, so every parameter must match. Two parameters give "WHERE
            ' [StageID] = @StageID AND [StageIsActive] = @StageIsActive".
            If lstSqlWhere.Count > 0 Then
                'Add the search arguments to the sql statement if any
                sqlText &= " WHERE " & Join(lstSqlWhere.ToArray, " AND ")
            End If
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                sCmd.CommandTimeout = 30
                'Add the parameters
                sCmd.Parameters.AddRange(aspParams)
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherited from standard DataTable
                    Dim dtq As New clsDtqStage
                    'populate the DataTable
                    adptr.Fill(dtq)
                    'return the populated DataTable
                    Return dtq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Exact-match filter plus sort; the parameter rules are the same as in the unsorted
    ''' GetDataTable overload.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqStage
        Try
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim lstSqlWhere As New List(Of String), p As SqlClient.SqlParameter
            'Build sql statement with named parameters
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage]"
            For Each p In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                'Turn search parameters into search arguments
                lstSqlWhere.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next
            If lstSqlWhere.Count > 0 Then
                'Add the search arguments to the sql statement if any
                sqlText &= " WHERE " & Join(lstSqlWhere.ToArray, " AND ")
            End If
            ' The ORDER BY must be appended after the optional WHERE clause, because SQL requires
            ' it last. Adding it earlier would place the filter after the sort and break the
            ' statement.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then sqlText &= " ORDER BY " & strOrderBy
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                sCmd.CommandTimeout = 30
                'Add the parameters
                sCmd.Parameters.AddRange(aspParams)
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherited from standard DataTable
                    Dim dtq As New clsDtqStage
                    'populate the DataTable
                    adptr.Fill(dtq)
                    'return the populated DataTable
                    Return dtq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Partial-match search: string values are compared with LIKE, all other values with "=". No
    ''' wildcards are added here, so the caller puts them in the value. "Draft%" finds descriptions
    ''' starting with "Draft"; a value without wildcards only matches whole values.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqStage
        Try
            Dim lstSqlWhere As New List(Of String), p As SqlClient.SqlParameter
            'Build sql statement with named parameters
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage]"
            For Each p In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                'Turn search parameters into search arguments
                If TypeOf p.Value Is String Then
                    ' The choice depends on the runtime type of the value, not on its SqlDbType,
                    ' so any column given a string value is compared with LIKE.
                    lstSqlWhere.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    lstSqlWhere.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next
            If lstSqlWhere.Count > 0 Then
                'Add the search arguments to the sql statement if any
                sqlText &= " WHERE " & Join(lstSqlWhere.ToArray, " AND ")
            End If
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                sCmd.CommandTimeout = 30
                'Add the parameters
                sCmd.Parameters.AddRange(aspParams)
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherited from standard DataTable
                    Dim dtq As New clsDtqStage
                    'populate the DataTable
                    adptr.Fill(dtq)
                    'return the populated DataTable
                    Return dtq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Partial-match search as in GetDataTableLike, sorted by strOrderBy. The sort check runs
    ''' before the loop, so a bad sort fails before any parameter is examined.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqStage
        Try
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim lstSqlWhere As New List(Of String), p As SqlClient.SqlParameter
            'Build sql statement with named parameters
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage]"
            For Each p In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                'Turn search parameters into search arguments
                If TypeOf p.Value Is String Then
                    lstSqlWhere.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    lstSqlWhere.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next
            If lstSqlWhere.Count > 0 Then
                'Add the search arguments to the sql statement if any
                sqlText &= " WHERE " & Join(lstSqlWhere.ToArray, " AND ")
            End If
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then sqlText &= " ORDER BY " & strOrderBy
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                sCmd.CommandTimeout = 30
                'Add the parameters
                sCmd.Parameters.AddRange(aspParams)
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherited from standard DataTable
                    Dim dtq As New clsDtqStage
                    'populate the DataTable
                    adptr.Fill(dtq)
                    'return the populated DataTable
                    Return dtq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Fetches a stage by id. AddWithValue infers bigint from the Long argument. An id with no row
    ''' gives an empty table, not an error.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngStageID As Long) As clsDtqStage
        Try
            'Build sql statement with exact values
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage] WHERE [StageID] = @StageID"
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                sCmd.CommandTimeout = 30
                'Add the search value
                sCmd.Parameters.AddWithValue("@StageID", lngStageID)
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherited from standard DataTable
                    Dim dtq As New clsDtqStage
                    'Populate the DataTable
                    adptr.Fill(dtq)
                    'return the populated DataTable
                    Return dtq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Filters on the id and sorts; here the ORDER BY follows a fixed WHERE clause inside the same
    ''' literal.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngStageID As Long) As clsDtqStage
        Try
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            'Build sql statement with exact values
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage] WHERE [StageID] = @StageID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                sCmd.CommandTimeout = 30
                'Add the search value
                sCmd.Parameters.AddWithValue("@StageID", lngStageID)
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherited from standard DataTable
                    Dim dtq As New clsDtqStage
                    'Populate the DataTable
                    adptr.Fill(dtq)
                    'return the populated DataTable
                    Return dtq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataTable: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Returns every qStage row inside the typed data set. Fill with the name "qStage" loads the
    ''' rows into the data set table of that name, creating it if the data set has none. A different
    ''' name would put the rows into a separate table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsqStage
        Try
            'Build sql statement
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage]"
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                sCmd.CommandTimeout = 30
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherits from standard DataSet 
                    Dim dsq As New clsDsqStage
                    'populate the dataset with qStage table 
                    adptr.Fill(dsq, "qStage")
                    'return the populated dataset
                    Return dsq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Data set version of the sorted full read; the sort text goes through IsValidOrderBy first.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsqStage
        Try
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            'Build sql statement
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                sCmd.CommandTimeout = 30
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherits from standard DataSet 
                    Dim dsq As New clsDsqStage
                    'populate the dataset with qStage table 
                    adptr.Fill(dsq, "qStage")
                    'return the populated dataset
                    Return dsq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Exact-match filter returning a data set. Parameters follow the same naming rule and AND
    ''' joining as the GetDataTable overload. They stay attached to this command afterwards.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqStage
        Try
            Dim lstSqlWhere As New List(Of String), p As SqlClient.SqlParameter
            'Build sql statement with named parameters
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage]"
            For Each p In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                'Turn search parameters into search arguments
                lstSqlWhere.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next
            If lstSqlWhere.Count > 0 Then
                'Add the search arguments to the sql statement if any
                sqlText &= " WHERE " & Join(lstSqlWhere.ToArray, " AND ")
            End If
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                sCmd.CommandTimeout = 30
                'Add the parameters
                sCmd.Parameters.AddRange(aspParams)
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherits from standard DataSet 
                    Dim dsq As New clsDsqStage
                    'populate the dataset with qStage table 
                    adptr.Fill(dsq, "qStage")
                    'return the populated dataset
                    Return dsq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Exact-match filter plus sort, returning a data set; the ORDER BY is appended last, after the
    ''' optional WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqStage
        Try
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim lstSqlWhere As New List(Of String), p As SqlClient.SqlParameter
            'Build sql statement with named parameters
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage]"
            For Each p In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                'Turn search parameters into search arguments
                lstSqlWhere.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next
            If lstSqlWhere.Count > 0 Then
                'Add the search arguments to the sql statement if any
                sqlText &= " WHERE " & Join(lstSqlWhere.ToArray, " AND ")
            End If
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then sqlText &= " ORDER BY " & strOrderBy
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                sCmd.CommandTimeout = 30
                'Add the parameters
                sCmd.Parameters.AddRange(aspParams)
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherits from standard DataSet 
                    Dim dsq As New clsDsqStage
                    'populate the dataset with qStage table 
                    adptr.Fill(dsq, "qStage")
                    'return the populated dataset
                    Return dsq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Partial-match search returning a data set. Only string values use LIKE, and any wildcards
    ''' must already be in the value.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqStage
        Try
            Dim lstSqlWhere As New List(Of String), p As SqlClient.SqlParameter
            'Build sql statement with named parameters
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage]"
            For Each p In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                'Turn search parameters into search arguments
                If TypeOf p.Value Is String Then
                    lstSqlWhere.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    lstSqlWhere.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next
            If lstSqlWhere.Count > 0 Then
                'Add the search arguments to the sql statement if any
                sqlText &= " WHERE " & Join(lstSqlWhere.ToArray, " AND ")
            End If
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                sCmd.CommandTimeout = 30
                'Add the parameters
                sCmd.Parameters.AddRange(aspParams)
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherits from standard DataSet 
                    Dim dsq As New clsDsqStage
                    'populate the dataset with qStage table 
                    adptr.Fill(dsq, "qStage")
                    'return the populated dataset
                    Return dsq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Partial-match search plus sort, returning a data set. An empty parameter list gives all rows
    ''' in the requested order.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqStage
        Try
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim lstSqlWhere As New List(Of String), p As SqlClient.SqlParameter
            'Build sql statement with named parameters
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage]"
            For Each p In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                'Turn search parameters into search arguments
                If TypeOf p.Value Is String Then
                    lstSqlWhere.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    lstSqlWhere.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next
            If lstSqlWhere.Count > 0 Then
                'Add the search arguments to the sql statement if any
                sqlText &= " WHERE " & Join(lstSqlWhere.ToArray, " AND ")
            End If
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then sqlText &= " ORDER BY " & strOrderBy
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                sCmd.CommandTimeout = 30
                'Add the parameters
                sCmd.Parameters.AddRange(aspParams)
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherits from standard DataSet 
                    Dim dsq As New clsDsqStage
                    'populate the dataset with qStage table 
                    adptr.Fill(dsq, "qStage")
                    'return the populated dataset
                    Return dsq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Fetches a stage by id into the data set. If no stage has that id, the "qStage" table comes
    ''' back with zero rows.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngStageID As Long) As clsDsqStage
        Try
            'Build sql statement with exact values
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage] WHERE [StageID] = @StageID"
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                sCmd.CommandTimeout = 30
                'Add the search value
                sCmd.Parameters.AddWithValue("@StageID", lngStageID)
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherits from standard DataSet
                    Dim dsq As New clsDsqStage
                    'Populate the dataset with qStage table 
                    adptr.Fill(dsq, "qStage")
                    'Return the populated dataset
                    Return dsq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetDataSet: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Runs the same query as the GetDataSet id overload. Callers get an empty "qStage" table, not
    ''' an exception, when the id does not exist.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngStageID As Long) As clsDsqStage
        Try
            'Build sql statement with exact values
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage] WHERE [StageID] = @StageID"
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                sCmd.CommandTimeout = 30
                'Add the search value
                sCmd.Parameters.AddWithValue("@StageID", lngStageID)
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherits from standard DataSet
                    Dim dsq As New clsDsqStage
                    'Populate the dataset with qStage table 
                    adptr.Fill(dsq, "qStage")
                    'Return the populated dataset
                    Return dsq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetRecord: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function



    ''' <summary>
    ''' Exact-match filter returning a data set. With no parameters there is no WHERE clause, so
    ''' every row comes back rather than a single record.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqStage
        Try
            Dim lstSqlWhere As New List(Of String), p As SqlClient.SqlParameter
            'Build sql statement with named parameters
            Dim sqlText As String = "SELECT [StageID], " &
              "[StageDescription], " &
              "[StageIsActive] " &
            "FROM [qStage]"
            For Each p In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                'Turn search parameters into search arguments
                lstSqlWhere.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next
            If lstSqlWhere.Count > 0 Then
                'Add the search arguments to the sql statement if any
                sqlText &= " WHERE " & Join(lstSqlWhere.ToArray, " AND ")
            End If
            'Create the command and set its properties
            Using sCmd As New SqlClient.SqlCommand(sqlText, scConnection, stTransaction)
                sCmd.CommandTimeout = 30
                'Add the parameters
                sCmd.Parameters.AddRange(aspParams)
                'Create the adapter
                Using adptr As New SqlClient.SqlDataAdapter(sCmd)
                    'Create a dataset that inherits from standard DataSet
                    Dim dsq As New clsDsqStage
                    'Populate the dataset with qStage table 
                    adptr.Fill(dsq, "qStage")
                    'Return the populated dataset
                    Return dsq
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.GetRecord: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
    End Function


End Class
