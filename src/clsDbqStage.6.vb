' Reads the three columns of the qStage table into a DataSet table named "qStage", using a family
' of shared overloads that differ only in how rows are filtered, sorted and connected. Filters
' come from caller-supplied SqlParameter objects: each name, minus its '@', becomes a column name,
' and the conditions are joined with AND. The Like variants compare String values with LIKE and
' everything else with =, while the lngStageID variants filter on a single StageID. Every Sort
' variant appends an ORDER BY built by GetOrderByClause, which accepts only the three known column
' names plus ASC or DESC. Overloads without a connection argument open and close their own
' connection from g_strConnectionString; the rest run on the caller's connection and, where one is
' given, its transaction.
Imports System.Data.SqlClient
Imports Cyrofen.qWare4
Imports Cyrofen.qWare4.Security

Partial Friend NotInheritable Class clsDbqStage
	
	''' <summary>
	''' Fills a dataset with a given set of records. This should be used only for temporary type tables, 
    ''' as it uses <em>LIKE</em> for string parameters and <em>=</em> for everything else.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsqStage
		' A new clsDsqStage is created on every call, so the result holds only the rows from this
		' query and never rows from an earlier call.
		Dim dsDataSet As clsDsqStage
		Dim strSQL As String
		Dim lstWheres As List(Of String)
		
		Try
            lstWheres = New List(Of String)
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage]"
			' Each parameter name, with '@' removed, is used as the column name. For example,
			' "@StageDescription" holding "Pre%" and "@StageIsActive" holding True give "WHERE
			' [StageDescription] LIKE @StageDescription AND [StageIsActive] = @StageIsActive".
			' With no parameters the loop adds nothing and the whole table is read.
			For Each cParam As SqlParameter In aspParams
				' The name check runs before any SQL is sent. Its ApplicationException is raised
				' inside the Try, so the caller receives it wrapped in the outer
				' ApplicationException from the general Catch below.
				If Not cParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cParam.ParameterName)
				End If
				' Only values whose runtime type is String get LIKE, so wildcards such as % come
				' from the value itself. A DBNull value falls to "=", and under the default
				' ANSI_NULLS setting a comparison with NULL matches no rows.
				If TypeOf cParam.Value Is String Then
					lstWheres.Add("[" & cParam.ParameterName.Trim("@"c) & "] LIKE " & cParam.ParameterName)
				Else
					lstWheres.Add("[" & cParam.ParameterName.Trim("@"c) & "] = " & cParam.ParameterName)
				End If
			Next
			' Join puts " AND " only between conditions, so a single parameter yields one
			' condition with no dangling operator.
			If lstWheres.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
			End If
			
            ' The command is bound to the caller's connection and transaction, and this method
            ' neither opens nor closes that connection. When the connection has an open local
            ' transaction, SqlCommand will only run if that same transaction is the one passed
            ' here.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects. An SqlParameter can
                ' belong to only one parameter collection, so each call needs parameter objects
                ' that have not been added to another command.
                scCommand.Parameters.AddRange(aspParams)
				Using daDataAdapter As New SqlDataAdapter(scCommand)
                    dsDataSet = New clsDsqStage
					' DataAdapter.Fill opens a closed connection for the duration of the fill and
					' closes it again afterwards. A connection that was already open is left open.
					daDataAdapter.Fill(dsDataSet, "qStage")
				End Using
            End Using
			
		Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so the general handler below does not turn it
            ' into an ApplicationException.
            Throw
        Catch ex As Exception
            ' All other failures, including the name check and any SQL error, are rethrown with
            ' the table name in the message and the original exception as InnerException.
            Throw New ApplicationException("clsDbqStage.GetRecord: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
		Return dsDataSet
		
	End Function
	''' <summary>
	''' Fills a dataset with the contents of the qStage table.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		Dim strSQL As String
		
		Try
            ' This is the same column list used by every overload, so all of them produce the same
            ' "qStage" table shape.
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage]"
			
            ' This overload owns its connection: it is created from g_strConnectionString, opened
            ' here, and disposed by Using even when the fill throws. The explicit Close is
            ' therefore reached only on success.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        ' Rows are added to an existing "qStage" table, or a table of that name is
                        ' created. Filling the same dataset twice without clearing it adds the
                        ' rows again, unless the table has a primary key, in which case rows with
                        ' matching keys are refreshed instead.
                        daDataAdapter.Fill(dsDataSet, "qStage")
                    End Using
                End Using
                scConnection.Close()
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
	End Sub
	''' <summary>
	''' Fills a dataset with the contents of the qStage table.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		Dim strSQL As String
		
		Try
            ' GetOrderByClause runs before the connection is opened, so an invalid sort expression
            ' fails without contacting the database.
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage]" & _
                " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        daDataAdapter.Fill(dsDataSet, "qStage")
                    End Using
                End Using
                scConnection.Close()
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
	End Sub
	
	''' <summary>
	''' Fills a dataset with a given set of records.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())
		Dim strSQL As String
		Dim lstWheres As List(Of String)
		
		Try
            lstWheres = New List(Of String)
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage]"
			' Unlike the Like variants, every parameter here is compared with =, strings included,
			' so a value such as "Pre%" matches only that literal text.
			For Each cParam As SqlParameter In aspParams
				If Not cParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cParam.ParameterName)
				End If
				lstWheres.Add("[" & cParam.ParameterName.Trim("@"c) & "] = " & cParam.ParameterName)
			Next
			If lstWheres.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
			End If
			
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The placeholders written into the WHERE text use the same parameter names,
                    ' so every added parameter has a matching placeholder by construction.
                    scCommand.Parameters.AddRange(aspParams)
                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        daDataAdapter.Fill(dsDataSet, "qStage")
                    End Using
                End Using
                scConnection.Close()
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
	End Sub
	''' <summary>
	''' Fills a dataset with a given set of records.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
		Dim strSQL As String
		Dim lstWheres As List(Of String)
		
		Try
            lstWheres = New List(Of String)
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage]"
			For Each cParam As SqlParameter In aspParams
				If Not cParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cParam.ParameterName)
				End If
				lstWheres.Add("[" & cParam.ParameterName.Trim("@"c) & "] = " & cParam.ParameterName)
			Next
			If lstWheres.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
			End If
			' ORDER BY is appended after the optional WHERE, as SQL requires. Its text comes only
			' from GetOrderByClause and never directly from strOrderBy.
			strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)
			
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        daDataAdapter.Fill(dsDataSet, "qStage")
                    End Using
                End Using
                scConnection.Close()
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
	End Sub
	''' <summary>
	''' Fills a dataset with a given set of records. Uses LIKE for string parameters.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())
		Dim strSQL As String
		Dim lstWheres As List(Of String)
		
		Try
            lstWheres = New List(Of String)
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage]"
			For Each cParam As SqlParameter In aspParams
				If Not cParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cParam.ParameterName)
				End If
				' String values get LIKE and all others get =, with one condition per parameter in
				' the order the parameters were passed.
				If TypeOf cParam.Value Is String Then
					lstWheres.Add("[" & cParam.ParameterName.Trim("@"c) & "] LIKE " & cParam.ParameterName)
				Else
					lstWheres.Add("[" & cParam.ParameterName.Trim("@"c) & "] = " & cParam.ParameterName)
				End If
			Next
			If lstWheres.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
			End If
			
            ' Connection handling is the same as in the plain Fill overloads: a private connection
            ' is opened here and disposed on exit.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        daDataAdapter.Fill(dsDataSet, "qStage")
                    End Using
                End Using
                scConnection.Close()
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
	End Sub
	''' <summary>
	''' Fills a dataset with a given set of records. Uses LIKE for string parameters.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
		Dim strSQL As String
		Dim lstWheres As List(Of String)
		
		Try
            lstWheres = New List(Of String)
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage]"
			For Each cParam As SqlParameter In aspParams
				If Not cParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cParam.ParameterName)
				End If
				If TypeOf cParam.Value Is String Then
					lstWheres.Add("[" & cParam.ParameterName.Trim("@"c) & "] LIKE " & cParam.ParameterName)
				Else
					lstWheres.Add("[" & cParam.ParameterName.Trim("@"c) & "] = " & cParam.ParameterName)
				End If
			Next
			If lstWheres.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
			End If
			' With "@StageDescription" holding "A%" and strOrderBy "StageID desc", the final text
			' ends "WHERE [StageDescription] LIKE @StageDescription ORDER BY [StageID] DESC".
			strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)
			
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        daDataAdapter.Fill(dsDataSet, "qStage")
                    End Using
                End Using
                scConnection.Close()
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
	End Sub
	''' <summary>
	''' Reads the rows whose StageID equals lngStageID, on a connection this method opens itself.
	''' The ID is sent as a parameter, not spliced into the SQL text.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngStageID As Long)
		Dim strSQL As String
		
		Try
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage] WHERE [StageID] = @StageID"
			
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long value, which gives BigInt.
                    scCommand.Parameters.AddWithValue("@StageID", lngStageID)
                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        daDataAdapter.Fill(dsDataSet, "qStage")
                    End Using
                End Using
                scConnection.Close()
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
	End Sub
    ''' <summary>
    ''' Applies the same single-StageID filter as the overload above, then the ORDER BY from
    ''' GetOrderByClause. The filter is in the fixed SQL, so only the sort part is built at run
    ''' time.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngStageID As Long)
		Dim strSQL As String
		
		Try
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage] WHERE [StageID] = @StageID" & _
                " ORDER BY " & GetOrderByClause(strOrderBy)
			
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@StageID", lngStageID)
                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        daDataAdapter.Fill(dsDataSet, "qStage")
                    End Using
                End Using
                scConnection.Close()
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
	End Sub
	''' <summary>
	''' Reads the whole table on the caller's connection with no transaction set. If that connection
	''' has a pending local transaction, use the overload that takes the SqlTransaction, because
	''' SqlCommand requires it.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
		Dim strSQL As String
		
		Try
			
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage]"
            ' No Open or Close here: the connection's lifetime belongs to the caller, and the
            ' adapter opens it only if it is closed.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "qStage")
                End Using
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
	End Sub
	''' <summary>
	''' Same as the unsorted caller-connection Fill, with the ORDER BY from GetOrderByClause
	''' appended to the fixed query.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
		Dim strSQL As String
		
		Try
			
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage]" & _
                " ORDER BY " & GetOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "qStage")
                End Using
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
	End Sub
	
	''' <summary>
	''' Applies the equality-only filter, as in the Fill overload with parameters, but executes on
	''' the caller's connection instead of a private one.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
		Dim strSQL As String
		Dim lstWheres As List(Of String)

		Try
            lstWheres = New List(Of String)
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage]"
			' An empty aspParams leaves lstWheres empty, so no WHERE is added and every row of the
			' table is returned.
			For Each cParam As SqlParameter In aspParams
				If Not cParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cParam.ParameterName)
				End If
				lstWheres.Add("[" & cParam.ParameterName.Trim("@"c) & "] = " & cParam.ParameterName)
			Next
			If lstWheres.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
			End If
			
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "qStage")
                End Using
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
	End Sub
	''' <summary>
	''' Combines the equality-only filter with a validated ORDER BY, on the caller's connection.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
		Dim strSQL As String
		Dim lstWheres As List(Of String)

		Try
            lstWheres = New List(Of String)
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage]"
			For Each cParam As SqlParameter In aspParams
				If Not cParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cParam.ParameterName)
				End If
				lstWheres.Add("[" & cParam.ParameterName.Trim("@"c) & "] = " & cParam.ParameterName)
			Next
			If lstWheres.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)
			
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "qStage")
                End Using
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
	End Sub
	''' <summary>
	''' Applies the LIKE-for-strings filter on the caller's connection. A parameter with a
	''' non-string value, such as a Long for StageID, still gets an equality test.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
		Dim strSQL As String
		Dim lstWheres As List(Of String)
		
		Try
            lstWheres = New List(Of String)
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage]"
			For Each cParam As SqlParameter In aspParams
				If Not cParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cParam.ParameterName)
				End If
				If TypeOf cParam.Value Is String Then
					lstWheres.Add("[" & cParam.ParameterName.Trim("@"c) & "] LIKE " & cParam.ParameterName)
				Else
					lstWheres.Add("[" & cParam.ParameterName.Trim("@"c) & "] = " & cParam.ParameterName)
				End If
			Next
			If lstWheres.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
			End If
			
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "qStage")
                End Using
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
	End Sub
	''' <summary>
	''' Combines the LIKE-for-strings filter with a validated ORDER BY, on the caller's connection.
	''' The WHERE conditions come first and the ORDER BY last.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
		Dim strSQL As String
		Dim lstWheres As List(Of String)

		Try
            lstWheres = New List(Of String)
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage]"
            For Each cParam As SqlParameter In aspParams
                If Not cParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & cParam.ParameterName)
                End If
                If TypeOf cParam.Value Is String Then
                    lstWheres.Add("[" & cParam.ParameterName.Trim("@"c) & "] LIKE " & cParam.ParameterName)
                Else
                    lstWheres.Add("[" & cParam.ParameterName.Trim("@"c) & "] = " & cParam.ParameterName)
                End If
            Next
            If lstWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If
            ' The sort clause is added even when there is no WHERE, giving "FROM [qStage] ORDER BY
            ' ...".
            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "qStage")
                End Using
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
	End Sub
    ''' <summary>
    ''' Applies the single-StageID filter on the caller's connection, which is neither opened nor
    ''' closed here.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngStageID As Long)
		Dim strSQL As String
		
		Try
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage] WHERE [StageID] = @StageID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@StageID", lngStageID)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "qStage")
                End Using
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
    End Sub
    ''' <summary>
    ''' Applies the single-StageID filter with a validated sort, on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngStageID As Long)
        Dim strSQL As String

        Try
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage] WHERE [StageID] = @StageID" & _
                " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@StageID", lngStageID)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "qStage")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try

    End Sub
	''' <summary>
	''' Reads the whole table inside the caller's transaction, so rows that this transaction has
	''' written but not yet committed are included.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Dim strSQL As String
		
		Try
			
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage]"
            ' Passing stTransaction enlists the command in it. The caller must supply the
            ' connection that owns that transaction.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "qStage")
                End Using
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
	End Sub
	''' <summary>
	''' Reads the whole table inside the caller's transaction, with the ORDER BY from
	''' GetOrderByClause.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Dim strSQL As String
		
		Try
			
            strSQL = "SELECT [StageID], [StageDescription], [StageIsActive] " & _
                "FROM [qStage]" & _
                " ORDER BY " & GetOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "qStage")
                End Using
            End Using
			
		Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)
        End Try
		
	End Sub
	
	''' <summary>
	''' Builds an ORDER BY list from a sort expression made of qStage column names, each optionally followed by ASC or DESC.
	''' </summary>
	Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String
		' This is the list of sortable columns. A term is accepted only if it names one of these,
		' and the name written to SQL is taken from this array, so the SQL always uses the
		' canonical casing.
		Dim astrColumns As String() = {"StageID", "StageDescription", "StageIsActive"}
		Dim lstTerms As New List(Of String)
		
		' An empty or whitespace-only expression is rejected, because callers always append "
		' ORDER BY " before this result and an empty list would be invalid SQL.
		If String.IsNullOrWhiteSpace(strOrderBy) Then
			Throw New ApplicationException("Sort expression is empty.")
		End If
		' For "stagedescription desc, [qStage].[StageID]", the first term gives the parts
		' "stagedescription" and "desc" and becomes "[StageDescription] DESC". The second term
		' loses the "[qStage]." prefix and its brackets to become "[StageID]". The result is
		' "[StageDescription] DESC, [StageID]".
		For Each strTerm As String In strOrderBy.Split(","c)
			' Splitting on space, tab, CR and LF with empty entries removed allows any amount of
			' whitespace inside a term. A blank term, such as the one after a trailing comma,
			' gives zero parts and is rejected, and three or more words are rejected too.
			Dim astrParts As String() = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			Dim strColumn As String = astrParts(0)
			' At most one table prefix is removed, bracketed or plain, compared without regard to
			' case. A prefix naming any other table stays in place and then fails the column
			' lookup.
			For Each strPrefix As String In New String() {"[qStage].", "qStage."}
				If strColumn.StartsWith(strPrefix, StringComparison.OrdinalIgnoreCase) Then
					strColumn = strColumn.Substring(strPrefix.Length)
					Exit For
				End If
			Next
			' The Length > 1 test stops a lone "[" from being treated as a bracketed name. "[]"
			' becomes an empty string and fails the lookup.
			If strColumn.Length > 1 AndAlso strColumn.StartsWith("["c) AndAlso strColumn.EndsWith("]"c) Then
				strColumn = strColumn.Substring(1, strColumn.Length - 2)
			End If
			Dim strName As String = strColumn
			' The lookup ignores case, and Array.Find returns Nothing when no listed column
			' matches.
			Dim strMatch As String = Array.Find(astrColumns, Function(s) String.Equals(s, strName, StringComparison.OrdinalIgnoreCase))
			If strMatch Is Nothing Then
				' The error message quotes the term as the caller wrote it, prefix and brackets
				' included.
				Throw New ApplicationException("Invalid sort column: " & astrParts(0))
			End If
			Dim strTermSQL As String = "[" & strMatch & "]"
			If astrParts.Length = 2 Then
				' A second word other than ASC or DESC, in any case, is rejected. The direction is
				' written in upper case, and a term without one carries no direction, leaving the
				' server's ascending default.
				If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
					strTermSQL &= " " & astrParts(1).ToUpperInvariant()
				Else
					Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
				End If
			End If
			lstTerms.Add(strTermSQL)
		Next
		
		' Terms keep the caller's order. A repeated column is not merged and is passed to the
		' server as written.
		Return String.Join(", ", lstTerms)
	End Function
End Class
