' Reads rows of qMessageTemplate through ADO.NET and returns them as the typed containers
' clsDrqMessageTemplate, clsDtqMessageTemplate and clsDsqMessageTemplate. Every method selects the
' same four columns, sets a 30-second command timeout, fills through a SqlDataAdapter, and wraps
' any failure other than a thread abort in an ApplicationException that keeps the inner exception.
' The overloads differ only in filter and result shape: no filter, one MessageTemplateID, or a
' WHERE clause built from caller-supplied SqlParameters whose names double as column names, with
' LIKE for string values and an optional ORDER BY text in some variants. The methods share no
' state between calls, and the caller supplies and owns the connection.
Partial Friend NotInheritable Class clsDbqMessageTemplate

#Region " Methods - Select "

    ''' <summary>
    ''' Returns the first row matching the ID, or Nothing when none matches, so callers must test
    ''' for Nothing before reading columns. The GetDataTable overload that takes an ID returns an
    ''' empty table instead.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal intMessageTemplateID As Integer) As clsDrqMessageTemplate

        ' Starts as Nothing so that the empty case reaches the Return unchanged when Fill adds no
        ' rows.
        Dim drqMessageTemplate As clsDrqMessageTemplate = Nothing

        Try

            ' Columns are listed explicitly, so only these four are read into the typed table.
            Const strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate] WHERE [MessageTemplateID] = @MessageTemplateID"
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' the general Catch below wraps.
                cmdSelect.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.Int from the Integer argument, so the ID is sent
                ' as a typed parameter rather than being pasted into the SQL text.
                cmdSelect.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    Using dtqMessageTemplate As New clsDtqMessageTemplate()
                        ' If the connection is closed, Fill opens it and closes it again
                        ' afterwards. An already open connection is left open, so the caller
                        ' decides how long the connection lives.
                        daSelect.Fill(dtqMessageTemplate)
                        If dtqMessageTemplate.Rows.Count > 0 Then
                            ' Only the first row is taken, and any further rows with the same ID
                            ' are ignored. The cast succeeds only when the typed table creates its
                            ' rows as clsDrqMessageTemplate.
                            drqMessageTemplate = CType(dtqMessageTemplate.Rows(0), clsDrqMessageTemplate)
                        End If
                    End Using

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged instead of being wrapped by the general Catch,
            ' so code that watches for ThreadAbortException still sees that exception type.
            Throw

        Catch ex As Exception
            ' The method and table names go in front of the original message. The original
            ' exception is kept as InnerException, which preserves its stack trace and any
            ' SqlException details.
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataRow: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

        Return drqMessageTemplate

    End Function

    ''' <summary>
    ''' Returns every row of qMessageTemplate in no guaranteed order. When the table has no rows, an
    ''' empty table comes back, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtqMessageTemplate

        Try

            Const strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    ' Declared outside any Using block, so the table is not disposed when the
                    ' command and adapter blocks close on Return.
                    Dim dtqMessageTemplate As New clsDtqMessageTemplate()
                    daSelect.Fill(dtqMessageTemplate)
                    ' Returning from inside the Using blocks still disposes the adapter and the
                    ' command before control reaches the caller.
                    Return dtqMessageTemplate

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Unfiltered select of all rows, sorted by strOrderBy when it contains text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtqMessageTemplate

        Try

            Const strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            ' strOrderBy goes into the statement as SQL text, so it must be a valid column list
            ' such as "[Name] DESC". For Nothing or a blank string ORDER BY is left out and the rows
            ' come back unsorted.
            Using cmdSelect As New SqlClient.SqlCommand(strSQL & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy), scConnection)

                cmdSelect.CommandTimeout = 30
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    Dim dtqMessageTemplate As New clsDtqMessageTemplate()
                    daSelect.Fill(dtqMessageTemplate)
                    Return dtqMessageTemplate

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As clsDtqMessageTemplate

        Try

            ' Collects one condition per parameter, in argument order, to be joined with AND.
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name must start with '@' because it appears both in the SQL text and as the
                ' bound parameter name. This exception is raised inside the Try, so the caller
                ' receives it wrapped by the general Catch, with the GetDataTable prefix in front
                ' of this message.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends, so "@Name" becomes the column "[Name]". The
                ' name must match a column of qMessageTemplate, or the server rejects the
                ' statement and the Catch wraps that error.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' For example, the parameters @Name and @MessageTypeID give " WHERE [Name] = @Name AND
            ' [MessageTypeID] = @MessageTypeID", so a row must match every condition.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command, and ADO.NET
                ' refuses a parameter already held by another command's collection, so pass new
                ' parameter objects on each call. A value of DBNull.Value produces "= NULL", which
                ' matches no row under the default ANSI_NULLS setting.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    Dim dtqMessageTemplate As New clsDtqMessageTemplate()
                    daSelect.Fill(dtqMessageTemplate)
                    Return dtqMessageTemplate

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Equality filter built like the ParamArray GetDataTable, followed by an optional ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As clsDtqMessageTemplate

        Try

            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            ' ORDER BY is appended only after the WHERE text is complete, because SQL requires it
            ' to come after WHERE. For example, strOrderBy "[Name], [MessageTemplateID] DESC"
            ' sorts by name, then by ID in descending order.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    Dim dtqMessageTemplate As New clsDtqMessageTemplate()
                    daSelect.Fill(dtqMessageTemplate)
                    Return dtqMessageTemplate

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Works like the equality-filtered ParamArray GetDataTable, except that string values are
    ''' compared with LIKE, so the caller controls matching through wildcards in the value.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As clsDtqMessageTemplate

        Try

            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test checks the runtime type of Value. A String such as "Wel%" produces
                ' "[Name] LIKE @Name" and matches every name starting with Wel. A string without %
                ' or _ behaves like a plain comparison. Nothing and DBNull.Value are not Strings,
                ' so they fall to the equality branch.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Integers and other non-string values keep exact equality, for example
                    ' "[MessageTypeID] = @MessageTypeID" with value 3.
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    Dim dtqMessageTemplate As New clsDtqMessageTemplate()
                    daSelect.Fill(dtqMessageTemplate)
                    Return dtqMessageTemplate

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE filter of GetDataTableLike with the optional sort of GetDataTableSort. The
    ''' WHERE text is built first, and ORDER BY is appended last.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As clsDtqMessageTemplate

        Try

            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            ' When strOrderBy is Nothing or whitespace, the sort is skipped and the rows come back
            ' in whatever order the server returns them.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    Dim dtqMessageTemplate As New clsDtqMessageTemplate()
                    daSelect.Fill(dtqMessageTemplate)
                    Return dtqMessageTemplate

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the rows matching one MessageTemplateID as a table, which is empty when nothing
    ''' matches. GetDataRow, by contrast, returns a single row or Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intMessageTemplateID As Integer) As clsDtqMessageTemplate

        Try

            Const strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate] WHERE [MessageTemplateID] = @MessageTemplateID"
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    Dim dtqMessageTemplate As New clsDtqMessageTemplate()
                    daSelect.Fill(dtqMessageTemplate)
                    Return dtqMessageTemplate

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' ID filter with an optional ORDER BY. The sort orders only the rows that share the given ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intMessageTemplateID As Integer) As clsDtqMessageTemplate

        Try

            Const strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate] WHERE [MessageTemplateID] = @MessageTemplateID"
            ' The fixed WHERE is already part of the constant, so ORDER BY is simply concatenated
            ' after it, giving for example "... WHERE [MessageTemplateID] = @MessageTemplateID
            ' ORDER BY [Name]".
            Using cmdSelect As New SqlClient.SqlCommand(strSQL & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy), scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    Dim dtqMessageTemplate As New clsDtqMessageTemplate()
                    daSelect.Fill(dtqMessageTemplate)
                    Return dtqMessageTemplate

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataTable: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Same query as the unfiltered GetDataTable, but the rows are returned inside a
    ''' clsDsqMessageTemplate dataset.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsqMessageTemplate

        Try

            Const strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    Dim dsqMessageTemplate As New clsDsqMessageTemplate()
                    ' Rows go into the dataset table named "qMessageTemplate". If the typed
                    ' dataset already defines that table, Fill uses it and its schema; otherwise
                    ' Fill creates a table with that name. Callers reach the rows through
                    ' Tables("qMessageTemplate").
                    daSelect.Fill(dsqMessageTemplate, "qMessageTemplate")
                    Return dsqMessageTemplate

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Dataset counterpart of the unfiltered GetDataTableSort. A blank strOrderBy leaves the rows
    ''' unsorted.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsqMessageTemplate

        Try

            Const strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            Using cmdSelect As New SqlClient.SqlCommand(strSQL & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy), scConnection)

                cmdSelect.CommandTimeout = 30
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    Dim dsqMessageTemplate As New clsDsqMessageTemplate()
                    daSelect.Fill(dsqMessageTemplate, "qMessageTemplate")
                    Return dsqMessageTemplate

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Dataset counterpart of the equality-filtered GetDataTable. It uses the same WHERE building
    ''' and the same '@' check, and returns all rows when no parameters are passed.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As clsDsqMessageTemplate

        Try

            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                ' As in the table overloads, these parameter objects must not already belong to
                ' another command.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    Dim dsqMessageTemplate As New clsDsqMessageTemplate()
                    daSelect.Fill(dsqMessageTemplate, "qMessageTemplate")
                    Return dsqMessageTemplate

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Dataset version of the parameterised GetDataTableSort: equality conditions joined by AND,
    ''' then the optional ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As clsDsqMessageTemplate

        Try

            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    Dim dsqMessageTemplate As New clsDsqMessageTemplate()
                    daSelect.Fill(dsqMessageTemplate, "qMessageTemplate")
                    Return dsqMessageTemplate

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Dataset version of GetDataTableLike. String parameter values use LIKE with caller-supplied
    ''' wildcards, and all other values use equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As clsDsqMessageTemplate

        Try

            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only the runtime type of Value is checked, not the column's type, so a number
                ' passed as the string "3" takes the LIKE branch while the Integer 3 takes
                ' equality.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    Dim dsqMessageTemplate As New clsDsqMessageTemplate()
                    daSelect.Fill(dsqMessageTemplate, "qMessageTemplate")
                    Return dsqMessageTemplate

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Dataset version of GetDataTableLikeSort: LIKE for strings and equality for other values,
    ''' with WHERE built first and ORDER BY appended last.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As clsDsqMessageTemplate

        Try

            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    Dim dsqMessageTemplate As New clsDsqMessageTemplate()
                    daSelect.Fill(dsqMessageTemplate, "qMessageTemplate")
                    Return dsqMessageTemplate

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTable by ID. The ID is bound as an Int parameter, and the
    ''' matching rows are filled into the dataset table "qMessageTemplate".
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intMessageTemplateID As Integer) As clsDsqMessageTemplate

        Try

            Const strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate] WHERE [MessageTemplateID] = @MessageTemplateID"
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    Dim dsqMessageTemplate As New clsDsqMessageTemplate()
                    daSelect.Fill(dsqMessageTemplate, "qMessageTemplate")
                    Return dsqMessageTemplate

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTableSort by ID, returning the matching rows sorted inside a
    ''' clsDsqMessageTemplate.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intMessageTemplateID As Integer) As clsDsqMessageTemplate

        Try

            Const strSQL As String = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate] WHERE [MessageTemplateID] = @MessageTemplateID"
            ' ORDER BY comes after the fixed WHERE. When strOrderBy is Nothing or whitespace, the
            ' statement is the constant unchanged.
            Using cmdSelect As New SqlClient.SqlCommand(strSQL & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy), scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    Dim dsqMessageTemplate As New clsDsqMessageTemplate()
                    daSelect.Fill(dsqMessageTemplate, "qMessageTemplate")
                    Return dsqMessageTemplate

                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)

        End Try

    End Function

#End Region ' Methods - Select

End Class
