' Reads rows of the xDepartment table (DepartmentID, DepartmentCode, DepartmentName) into a typed
' DataTable, a typed DataSet or a single typed row, using shared functions that each build one
' SELECT, run it through a SqlDataAdapter on the caller's connection and return the filled
' container. Filters come either from a department ID bound as @DepartmentID or from
' caller-supplied SqlParameters whose names become column names in an AND-joined WHERE clause. In
' the "Like" variants, string-valued parameters are compared with LIKE. Every sorted variant
' passes the caller's sort text through BuildOrderBy4, which admits only the three known columns
' plus ASC or DESC. Failures other than thread aborts come back as an ApplicationException that
' wraps the original error.
Partial Friend NotInheritable Class clsDbxDepartment

	''' <summary>
	''' Turns caller sort text such as "DepartmentName desc, DepartmentID" into an ORDER BY list
	''' that names only known columns in bracketed, canonical spelling. Any term it cannot match
	''' throws ApplicationException. Because every sorted query in this class calls it while
	''' building its command text, a bad sort string fails before any SQL is sent.
	''' </summary>
	Private Shared Function BuildOrderBy4(ByVal strOrderBy As String) As String
		' These three names are the whole whitelist for sorting. A column added to the SELECT
		' lists cannot be sorted on until it is also added here.
		Dim astrColumns() As String = {"DepartmentID", "DepartmentCode", "DepartmentName"}
		Dim lstTerms As New System.Collections.Generic.List(Of String)
		' Each comma-separated item is one sort term. An empty input or a trailing comma yields an
		' empty item, which splits to zero parts and is rejected below.
		For Each strItem As String In strOrderBy.Split(","c)
			' Splitting on both space and tab with RemoveEmptyEntries tolerates repeated
			' whitespace. For example, "DepartmentCode   desc" gives exactly two parts,
			' "DepartmentCode" and "desc".
			Dim astrParts() As String = strItem.Trim.Split(New Char() {" "c, ControlChars.Tab}, System.StringSplitOptions.RemoveEmptyEntries)
			' A term must be a column alone or a column followed by a direction. Zero parts (an
			' empty item) or three or more parts (for example "DepartmentCode DESC x") are
			' refused.
			If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
				Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			Dim strColumn As String = astrParts(0)
			' Brackets are removed only when both are present and something lies between them.
			' "[DepartmentCode]" becomes "DepartmentCode", while "[]" (length 2) and
			' "[DepartmentCode" are kept as they are and then fail the lookup.
			If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
				strColumn = strColumn.Substring(1, strColumn.Length - 2)
			End If
			' The match ignores case but returns the spelling stored in astrColumns. The emitted
			' SQL therefore always uses the whitelist text and never the caller's text.
			Dim strMatch As String = System.Array.Find(astrColumns, Function(strName As String) String.Equals(strName, strColumn, System.StringComparison.OrdinalIgnoreCase))
			If strMatch Is Nothing Then
				' The message shows the part as the caller wrote it, brackets included, so it
				' reads like the input.
				Throw New System.ApplicationException("Invalid sort column: " & astrParts(0))
			End If
			Dim strTerm As String = "[" & strMatch & "]"
			If astrParts.Length = 2 Then
				' Only ASC or DESC, in any letter case, is accepted. The direction is normalised
				' to upper case; a term without one takes the database's default ascending order.
				If String.Equals(astrParts(1), "ASC", System.StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", System.StringComparison.OrdinalIgnoreCase) Then
					strTerm &= " " & astrParts(1).ToUpperInvariant
				Else
					Throw New System.ApplicationException("Invalid sort direction: " & astrParts(1))
				End If
			End If
			lstTerms.Add(strTerm)
		Next
		' Worked trace: "departmentname DESC, [departmentid]" yields the terms "[DepartmentName]
		' DESC" and "[DepartmentID]", joined as "[DepartmentName] DESC, [DepartmentID]".
		Return Join(lstTerms.ToArray, ", ")
	End Function

#Region "Select Data"

#Region "Get Data Table"

#Region "Returns All Records"

	''' <summary>
	''' Fetches the department with the given ID into a new typed table. When no row has that ID,
	''' the result is an empty table rather than Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
											  ByVal lngDepartmentID As Long) As clsDbxDepartment.clsDtxDepartment
		Dim dtxDepartment As clsDbxDepartment.clsDtxDepartment

		Try

			' The ID is bound as a parameter instead of being concatenated into the text, so the
			' SQL text stays the same for every ID.
			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment] WHERE [DepartmentID] = @DepartmentID"

			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection)
				' CommandTimeout is in seconds: the query may run for 30 seconds before SqlClient
				' gives up and throws, which the general catch below then wraps.
				cmdSelect.CommandTimeout = 30
				' AddWithValue infers the SQL type from the .NET type of the value, so a Long is
				' sent as bigint.
				cmdSelect.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)

				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)
					dtxDepartment = New clsDbxDepartment.clsDtxDepartment
					' SqlDataAdapter.Fill opens a closed connection and closes it again
					' afterwards, while an already-open connection is left open. Callers may
					' therefore pass the connection in either state.
					adapGetData.Fill(dtxDepartment)
				End Using
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			' Re-throwing ThreadAbortException as-is keeps it out of the general catch below,
			' which would otherwise wrap it in an ApplicationException.
			Throw
		Catch Ex As System.Exception
			' The original exception is kept as InnerException, so SqlException details such as
			' error numbers remain available to callers.
			Throw New System.ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		' This is reached only when Fill completed, so dtxDepartment is always assigned here.
		Return dtxDepartment

	End Function

	''' <summary>
	''' Same single-ID query as GetDataTable, with an ORDER BY appended from the caller's sort text.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
											  ByVal scConnection As System.Data.SqlClient.SqlConnection, _
											  ByVal lngDepartmentID As Long) As clsDbxDepartment.clsDtxDepartment
		Dim dtxDepartment As clsDbxDepartment.clsDtxDepartment

		Try

			' BuildOrderBy4 runs inside the Try, so an invalid sort string reaches the caller
			' wrapped in this method's ApplicationException, with the validation message inside.
			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment] WHERE [DepartmentID] = @DepartmentID ORDER BY " & BuildOrderBy4(strOrderBy)

			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)

				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)
					dtxDepartment = New clsDbxDepartment.clsDtxDepartment
					adapGetData.Fill(dtxDepartment)
				End Using
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		Return dtxDepartment

	End Function

#End Region

#Region "Options That Use the Same SP"

	''' <summary>
	''' Builds its WHERE clause from the supplied parameters, one equality test per parameter,
	''' joined with AND, then sorts. Each parameter name minus its "@" must be a column of
	''' xDepartment, or the server rejects the query.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
															  ByVal scConnection As System.Data.SqlClient.SqlConnection, _
															  ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbxDepartment.clsDtxDepartment
		Dim dtxDepartment As clsDbxDepartment.clsDtxDepartment

		Try

			Dim lstParams As New System.Collections.Generic.List(Of String)
			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				' The name serves both as the placeholder in the SQL text and, once stripped, as
				' the column name. Without the leading "@" the placeholder would not bind, so the
				' name is refused up front.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Example: a parameter named "@DepartmentCode" produces "[DepartmentCode] =
				' @DepartmentCode". Trim removes "@" from both ends of the name.
				lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' With no parameters, no WHERE is added and every row of the table is returned,
			' sorted.
			If lstParams.Count > 0 Then
				strCmdText &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If
			' ORDER BY must follow the WHERE clause in SQL, so it is appended only after the
			' filter has been built.
			strCmdText &= " ORDER BY " & BuildOrderBy4(strOrderBy)

			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection)
				cmdSelect.CommandTimeout = 30
				' The same parameter objects whose names went into the WHERE text are attached
				' here, so each placeholder finds its value by name.
				cmdSelect.Parameters.AddRange(aspParams)

				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)
					dtxDepartment = New clsDbxDepartment.clsDtxDepartment
					adapGetData.Fill(dtxDepartment)
				End Using
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		Return dtxDepartment

	End Function
	''' <summary>
	''' Like GetDataTableSort's filter, except that a parameter whose Value is a String is compared
	''' with LIKE. The result is unsorted.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
															  ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbxDepartment.clsDtxDepartment
		Dim dtxDepartment As clsDbxDepartment.clsDtxDepartment

		Try

			Dim lstParams As New System.Collections.Generic.List(Of String)
			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' A Nothing or DBNull value is not a String, so such parameters fall through to
				' the "=" branch.
				If TypeOf spParam.Value Is String Then
					' LIKE matches patterns only when the caller puts wildcards such as % or _ in
					' the value. For example, "Sal%" matches every DepartmentName starting with
					' "Sal".
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Non-string values such as numeric IDs still use exact equality.
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstParams.Count > 0 Then
				strCmdText &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)

				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)
					dtxDepartment = New clsDbxDepartment.clsDtxDepartment
					adapGetData.Fill(dtxDepartment)
				End Using
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		Return dtxDepartment

	End Function
	''' <summary>
	''' The LIKE-capable filter from GetDataTableLike, followed by the validated ORDER BY.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
															  ByVal scConnection As System.Data.SqlClient.SqlConnection, _
															  ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbxDepartment.clsDtxDepartment
		Dim dtxDepartment As clsDbxDepartment.clsDtxDepartment

		Try

			Dim lstParams As New System.Collections.Generic.List(Of String)
			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"
			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstParams.Count > 0 Then
				strCmdText &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If
			' The sort is appended after the WHERE, exactly as in the non-LIKE sorted variant.
			strCmdText &= " ORDER BY " & BuildOrderBy4(strOrderBy)

			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)

				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)
					dtxDepartment = New clsDbxDepartment.clsDtxDepartment
					adapGetData.Fill(dtxDepartment)
				End Using
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbxDepartment.GetDataTable: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		Return dtxDepartment

	End Function

#End Region

#End Region

#Region "Get DataSet"

#Region "Returns All Records"

	''' <summary>
	''' Returns every department row in a typed DataSet, in whatever order the server returns them.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDsxDepartment
		Dim dsxDepartment As clsDsxDepartment

		Try

			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"

			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection)
				cmdSelect.CommandTimeout = 30

				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					dsxDepartment = New clsDsxDepartment
					' Rows go into the DataSet table named "xDepartment"; Fill creates a table of
					' that name if the DataSet lacks one. Callers reading the result rely on that
					' name.
					adapGetData.Fill(dsxDepartment, "xDepartment")

				End Using

			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		Return dsxDepartment

	End Function

	''' <summary>
	''' All rows with a validated ORDER BY. An empty or invalid sort string throws instead of
	''' returning unsorted data.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
												  ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDsxDepartment
		Dim dsxDepartment As clsDsxDepartment

		Try

			' The sort clause is attached to the unfiltered SELECT, since this overload takes no
			' filter.
			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment] ORDER BY " & BuildOrderBy4(strOrderBy)

			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection)
				cmdSelect.CommandTimeout = 30
				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)
					dsxDepartment = New clsDsxDepartment
					adapGetData.Fill(dsxDepartment, "xDepartment")
				End Using
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		Return dsxDepartment

	End Function

#End Region

#Region "Options That Use the Same SP"

	''' <summary>
	''' DataSet form of the parameter-built equality filter. An empty ParamArray returns the whole
	''' table.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
												  ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxDepartment
		Dim dsxDepartment As clsDsxDepartment

		Try

			Dim lstParams As New System.Collections.Generic.List(Of String)
			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"

			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Each parameter adds one "[Column] = @Column" test. Two parameters, for example,
				' give "[DepartmentCode] = @DepartmentCode AND [DepartmentName] =
				' @DepartmentName".
				lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstParams.Count > 0 Then
				strCmdText &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection)
				cmdSelect.CommandTimeout = 30
				' Values reach the server only through these parameters, never through the command
				' text.
				cmdSelect.Parameters.AddRange(aspParams)

				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)
					dsxDepartment = New clsDsxDepartment
					adapGetData.Fill(dsxDepartment, "xDepartment")
				End Using
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		Return dsxDepartment

	End Function
	''' <summary>
	''' Equality filter plus validated sort, returned as a DataSet with the rows in table
	''' "xDepartment".
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
												  ByVal scConnection As System.Data.SqlClient.SqlConnection, _
												  ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxDepartment
		Dim dsxDepartment As clsDsxDepartment

		Try

			Dim lstParams As New System.Collections.Generic.List(Of String)
			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"

			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstParams.Count > 0 Then
				strCmdText &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If
			' Appended after the WHERE (or directly after FROM when there are no parameters).
			strCmdText &= " ORDER BY " & BuildOrderBy4(strOrderBy)

			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)

				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)
					dsxDepartment = New clsDsxDepartment
					adapGetData.Fill(dsxDepartment, "xDepartment")
				End Using
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		Return dsxDepartment

	End Function
	''' <summary>
	''' DataSet form of the LIKE-capable filter, with no sorting.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
												  ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxDepartment
		Dim dsxDepartment As clsDsxDepartment

		Try

			Dim lstParams As New System.Collections.Generic.List(Of String)
			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"

			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The choice between LIKE and "=" depends on the runtime type of each parameter's
				' Value, not on its SqlDbType.
				If TypeOf spParam.Value Is String Then
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstParams.Count > 0 Then
				strCmdText &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)

				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)
					dsxDepartment = New clsDsxDepartment
					adapGetData.Fill(dsxDepartment, "xDepartment")
				End Using
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		Return dsxDepartment

	End Function
	''' <summary>
	''' LIKE-capable filter plus validated ORDER BY, returned as a DataSet.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
												  ByVal scConnection As System.Data.SqlClient.SqlConnection, _
												  ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxDepartment
		Dim dsxDepartment As clsDsxDepartment

		Try

			Dim lstParams As New System.Collections.Generic.List(Of String)
			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"

			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstParams.Count > 0 Then
				strCmdText &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If
			' An invalid sort term throws here before the command is created, so no query runs.
			strCmdText &= " ORDER BY " & BuildOrderBy4(strOrderBy)

			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)

				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)
					dsxDepartment = New clsDsxDepartment
					adapGetData.Fill(dsxDepartment, "xDepartment")
				End Using
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		Return dsxDepartment

	End Function

#End Region

#End Region

#Region "Get Single Record "

	''' <summary>
	''' Single-ID lookup returned as a DataSet. A missing ID gives an empty "xDepartment" table.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
												 ByVal lngDepartmentID As Long) As clsDsxDepartment
		Dim dsxDepartment As clsDsxDepartment

		Try

			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment] WHERE [DepartmentID] = @DepartmentID"

			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection)
				cmdSelect.CommandTimeout = 30
				' Bound as bigint, as in the DataTable variant.
				cmdSelect.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)

				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					dsxDepartment = New clsDsxDepartment
					adapGetData.Fill(dsxDepartment, "xDepartment")

				End Using

			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		Return dsxDepartment

	End Function

	''' <summary>
	''' Single-ID lookup sorted by the caller's terms. Since the filter is on one ID, the sort only
	''' matters if several rows share it.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
												  ByVal scConnection As System.Data.SqlClient.SqlConnection, _
												  ByVal lngDepartmentID As Long) As clsDsxDepartment
		Dim dsxDepartment As clsDsxDepartment

		Try

			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment] WHERE [DepartmentID] = @DepartmentID ORDER BY " & BuildOrderBy4(strOrderBy)

			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)
				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)
					dsxDepartment = New clsDsxDepartment
					adapGetData.Fill(dsxDepartment, "xDepartment")
				End Using
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbxDepartment.GetDataSet: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		Return dsxDepartment

	End Function

#End Region

#Region "Get Single Record"

	''' <summary>
	''' Runs the same query as the single-ID GetDataSet overload; the two differ only in the method
	''' name in the error message.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
												 ByVal lngDepartmentID As Long) As clsDsxDepartment

		Dim dsxDepartment As clsDsxDepartment

		Try

			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment] WHERE [DepartmentID] = @DepartmentID"

			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)

				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					dsxDepartment = New clsDsxDepartment
					' The caller finds the row, if any, in dsxDepartment's "xDepartment" table and
					' must check the row count itself.
					adapGetData.Fill(dsxDepartment, "xDepartment")

				End Using

			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbxDepartment.GetRecord: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		Return dsxDepartment

	End Function

#End Region

#Region "Get Single Record with optional where parameters"

	''' <summary>
	''' Equality filter from the supplied parameters, returned as a DataSet. Nothing limits the
	''' result to one row, so several matches are all returned.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
																	ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxDepartment

		Dim dsxDepartment As clsDsxDepartment

		Try

			Dim lstParams As New System.Collections.Generic.List(Of String)
			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"

			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The column is derived from the parameter name, so "@DepartmentID" filters on
				' [DepartmentID].
				lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstParams.Count > 0 Then
				strCmdText &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)

				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)
					dsxDepartment = New clsDsxDepartment
					adapGetData.Fill(dsxDepartment, "xDepartment")
				End Using
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbxDepartment.GetRecord: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		Return dsxDepartment

	End Function

	''' <summary>
	''' LIKE-capable form of GetRecord. A string pattern with wildcards can match many rows.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
											  ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxDepartment
		Dim dsxDepartment As clsDsxDepartment

		Try

			Dim lstParams As New System.Collections.Generic.List(Of String)
			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"

			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values become LIKE tests and all other values equality tests, as in the
				' other Like methods.
				If TypeOf spParam.Value Is String Then
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstParams.Count > 0 Then
				strCmdText &= " WHERE " & Join(lstParams.ToArray, " AND ")
			End If

			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)

				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)
					dsxDepartment = New clsDsxDepartment
					adapGetData.Fill(dsxDepartment, "xDepartment")
				End Using
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbxDepartment.GetRecord: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		Return dsxDepartment

	End Function
#End Region

#Region "Get Data Row"

	''' <summary>
	''' Reads the table under the caller's transaction and hands back the first row as a typed row,
	''' or Nothing when the table is empty.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
												  ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDbxDepartment.clsDrxDepartment
		Dim drxDepartment As clsDbxDepartment.clsDrxDepartment = Nothing

		Try

			' With no WHERE or ORDER BY, the "first" row is whichever one the server returns
			' first, which SQL does not define.
			Dim strCmdText As String = "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] FROM [xDepartment]"

			' SqlClient requires a command on a connection that has a pending local transaction to
			' carry that transaction, so stTransaction is passed into the command.
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCmdText, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30

				Using adapGetData As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)
					Using dtxDepartment As New clsDbxDepartment.clsDtxDepartment
						adapGetData.Fill(dtxDepartment)
						' An empty result leaves drxDepartment as Nothing, which the caller must
						' test for.
						If dtxDepartment.Rows.Count > 0 Then
							' Rows of the typed table are created as clsDrxDepartment, so the cast
							' to the row type succeeds.
							drxDepartment = CType(dtxDepartment.Rows(0), clsDbxDepartment.clsDrxDepartment)
						End If
					End Using
				End Using
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As System.Exception
			Throw New System.ApplicationException("clsDbxDepartment.GetDataRow: Error retrieving data from table ""xDepartment"": " & Ex.Message, Ex)
		End Try

		' Nothing when no rows were read; otherwise the first row read.
		Return drxDepartment

	End Function

#End Region

#End Region

End Class
