Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxPostcodes

#Region "Methods (6)"

	' One ORDER BY item: a column name, optionally qualified and bracketed, with an optional direction.
	Private Const ORDER_BY_ITEM As String = "\s*(\[\w+\]|\w+)(\s*\.\s*(\[\w+\]|\w+))?(\s+(ASC|DESC))?\s*"

	''' <summary>
	''' Built once and shared by every call. The whole list must match from start to end, so a
	''' trailing comma, a semicolon or any other SQL text fails the check. For example,
	''' "[PostcodeNumber] desc, PostcodeID" passes, and IgnoreCase lets the direction be written in
	''' lower case.
	''' </summary>
	Private Shared ReadOnly rxOrderBy As New Regex("^" & ORDER_BY_ITEM & "(," & ORDER_BY_ITEM & ")*$", RegexOptions.IgnoreCase)

	''' <summary>
	''' Check that an ORDER BY list holds only column names and sort directions.
	''' </summary>
	''' <param name="strOrderBy">Comma separated list of columns to sort by.</param>
	''' <returns>The checked ORDER BY list.</returns>
	''' <exception cref="ApplicationException">Raised if the list holds anything else.</exception>
	Private Shared Function CheckOrderBy5(ByVal strOrderBy As String) As String
		' Nothing is tested first because IsMatch does not accept a null input. An empty or blank
		' list also fails, because each item needs at least one word character.
		If strOrderBy Is Nothing OrElse Not rxOrderBy.IsMatch(strOrderBy) Then
			' The rejected list is placed in the message. For Nothing it appears empty.
			Throw New ApplicationException("Invalid ORDER BY list: " & strOrderBy)
		End If
		' The list is returned unchanged, spaces included, and goes straight into the command
		' text. The pattern above alone decides what text can follow ORDER BY.
		Return strOrderBy
	End Function

	''' <summary>
	''' Get data row from table "xPostcodes".
	''' </summary>
	''' <param name="scConnection">SqlConnection object opened to required database.</param>
	''' <param name="stTransaction">Optional SqlTransaction object.</param>
	''' <param name="aspParams">Array of SqlParameters to use as the search criteria.</param>
	''' <returns>clsDrxPostcodes object containing the returned data row.</returns>
	''' <exception cref="ApplicationException">Raised on error.</exception>
	''' <remarks>Passing no search criteria will cause ALL records in the table to be returned.
	''' If more than one record matches the search criteria, only the FIRST will be returned.</remarks>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrxPostcodes
		' A ParamArray the caller leaves empty arrives as an empty array, so the loop below is
		' skipped.
		Dim drRow As clsDrxPostcodes = Nothing
		Dim strCommand As String
		Dim spParam As SqlParameter
		Dim colWhere As New Generic.List(Of String)
		' The '@' check and the query both run inside this Try. A bad parameter name therefore
		' reaches the caller as an ApplicationException wrapped in another one.
		Try
			' Build command. SELECT all data.
			strCommand = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			' Process parameters.
			For Each spParam In aspParams
				' Parameter name begins with an at symbol (@) as it must correspond with
				' one of the values in the WHERE clause below.
				If spParam.ParameterName.StartsWith("@") = False Then
					' The same name serves as the placeholder in the command text and, without its
					' '@', as the column name. Without the '@' the placeholder would not be a SQL
					' variable.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values are compared with LIKE, so % and _ inside the value act as
				' wildcards, and a caller wanting an exact string match must escape them. Any
				' other value type, DBNull included, is compared with =.
				If TypeOf (spParam.Value) Is String Then
					' The column name is the parameter name with its '@' removed, so every
					' parameter must be named after a column of xPostcodes. For example,
					' "@PostcodeNumber" gives "[PostcodeNumber] LIKE @PostcodeNumber".
					colWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					colWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Any WHERE clauses to add?
			If colWhere.Count > 0 Then
				' Criteria are joined with AND, so a row must meet all of them. With no parameters
				' there is no WHERE clause and every row is read.
				strCommand &= " WHERE " & Join(colWhere.ToArray, " AND ")
			End If

			' Create command object.
			Using cmTmp As New SqlCommand(strCommand, scConnection, stTransaction)
				' Set command timeout.
				cmTmp.CommandTimeout = 30

				' Add parameters.
				cmTmp.Parameters.AddRange(aspParams)

				' Create data adapter object. This is used to execute the command.
				Using daTmp As New SqlDataAdapter(cmTmp)
					' Create new table object.
					Using dtTable As New clsDtxPostcodes()
						' Execute command data.
						daTmp.Fill(dtTable)

						' Got data?
						If (dtTable.Rows.Count > 0) Then drRow = DirectCast(dtTable.Rows(0), clsDrxPostcodes)
					End Using ' dtTable disposed here.
				End Using ' daTmp disposed here.
			End Using ' cmTmp disposed here.
		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is passed on unchanged rather than wrapped in an ApplicationException
			' by the catch below.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, and its message is also copied
			' into the new text.
			Throw New ApplicationException("clsDbxPostcodes.GetDataRow: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
		' Nothing is returned when no row matches. The query has no ORDER BY, so when several rows
		' match, SQL Server does not define which one comes first. drRow.Table still refers to the
		' table filled above.
		Return drRow
	End Function

	''' <summary>
	''' Get data row from table "xPostcodes".
	''' </summary>
	''' <param name="scConnection">SqlConnection object opened to required database.</param>
	''' <param name="stTransaction">Optional SqlTransaction object.</param>
	''' <param name="lngPostcodeID">[PostcodeID] long value to search for.</param>
	''' <returns>clsDrxPostcodes object containing the returned data row.</returns>
	''' <exception cref="ApplicationException">Raised on error.</exception>
	''' <remarks>If more than one record matches the search criteria, only the FIRST will be returned.</remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngPostcodeID As Long) As clsDrxPostcodes
		' Stays Nothing when no row has this ID.
		Dim drRow As clsDrxPostcodes = Nothing
		Dim strCommand As String
		Try
			' "@PostcodeID" here must match the name given to AddWithValue below. The Long value
			' is sent as bigint.
			strCommand = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]" & _
										" WHERE [PostcodeID] = @PostcodeID"

			' Create command object.
			Using cmTmp As New SqlCommand(strCommand, scConnection, stTransaction)
				' Set command timeout.
				cmTmp.CommandTimeout = 30

				' Add parameters.
				cmTmp.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)

				' Create data adapter object. This is used to execute the command.
				Using daTmp As New SqlDataAdapter(cmTmp)
					' Create new table object.
					Using dtTable As New clsDtxPostcodes()
						' Execute command data.
						daTmp.Fill(dtTable)

						' Got data?
						If (dtTable.Rows.Count > 0) Then drRow = DirectCast(dtTable.Rows(0), clsDrxPostcodes)
					End Using ' dtTable disposed here.
				End Using ' daTmp disposed here.
			End Using ' cmTmp disposed here.
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataRow: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
		Return drRow
	End Function

	''' <summary>
	''' Get data table from table "xPostcodes".
	''' </summary>
	''' <param name="scConnection">SqlConnection object opened to required database.</param>
	''' <param name="stTransaction">Optional SqlTransaction object.</param>
	''' <returns>clsDtxPostcodes object containing the returned data.</returns>
	''' <exception cref="ApplicationException">Raised on error.</exception>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtxPostcodes
		' Assigned inside the Using blocks. If Fill fails, the catch throws, so Return is never
		' reached without a table. The returned table is not disposed here and belongs to the
		' caller.
		Dim dtTable As clsDtxPostcodes
		Dim strCommand As String
		Try
			' Reads every row with no filter. The 30 second command timeout still applies, and a
			' timeout comes back wrapped like any other error.
			strCommand = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			' Create command object.
			Using cmTmp As New SqlCommand(strCommand, scConnection, stTransaction)
				' Set command timeout.
				cmTmp.CommandTimeout = 30

				' Create data adapter object. This is used to execute the command.
				Using daTmp As New SqlDataAdapter(cmTmp)
					' Create new table object.

					dtTable = New clsDtxPostcodes()

					' Execute command data.
					daTmp.Fill(dtTable)
				End Using ' daTmp disposed here.
			End Using ' cmTmp disposed here.
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
		Return dtTable
	End Function


	''' <summary>
	''' Get data table and sort from table "xPostcodes".
	''' </summary>
	''' <param name="scConnection">SqlConnection object opened to required database.</param>
	''' <param name="stTransaction">Optional SqlTransaction object.</param>
	''' <returns>clsDtxPostcodes object containing the returned data.</returns>
	''' <exception cref="ApplicationException">Raised on error.</exception>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtxPostcodes
		Dim dtTable As clsDtxPostcodes
		Dim strCommand As String
		Try
			' CheckOrderBy runs while the text is built, before any command exists, so a bad list
			' fails without a round trip to the server. Its ApplicationException is then wrapped
			' again by the catch below.
			strCommand = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes] ORDER BY " & CheckOrderBy5(strOrderBy)

			' Create command object.
			Using cmTmp As New SqlCommand(strCommand, scConnection, stTransaction)
				' Set command timeout.
				cmTmp.CommandTimeout = 30

				' Create data adapter object. This is used to execute the command.
				Using daTmp As New SqlDataAdapter(cmTmp)
					' Create new table object.

					dtTable = New clsDtxPostcodes()

					' Execute command data.
					daTmp.Fill(dtTable)
				End Using ' daTmp disposed here.
			End Using ' cmTmp disposed here.
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
		Return dtTable
	End Function

	''' <summary>
	''' Get data table from table "xPostcodes".
	''' </summary>
	''' <param name="scConnection">SqlConnection object opened to required database.</param>
	''' <param name="stTransaction">Optional SqlTransaction object.</param>
	''' <param name="aspParams">Array of SqlParameters to use as the search criteria.</param>
	''' <returns>clsDtxPostcodes object containing the returned data.</returns>
	''' <exception cref="ApplicationException">Raised on error.</exception>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtxPostcodes
		' The returned table is empty, not Nothing, when no row matches, which differs from
		' GetDataRow.
		Dim dtTable As clsDtxPostcodes
		Dim strCommand As String
		Dim spParam As SqlParameter
		Dim colWhere As New Generic.List(Of String)
		Try
			' Build command. SELECT all data.
			strCommand = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			' Process parameters.
			For Each spParam In aspParams
				' Parameter name begins with an at symbol (@) as it must correspond with
				' one of the values in the WHERE clause below.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Unlike the Like variants, string values are matched with = here, so % and _ are
				' plain characters. A DBNull value gives "= NULL", which matches no row when
				' ANSI_NULLS is on.
				colWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' Any WHERE clauses to add?
			If colWhere.Count > 0 Then
				strCommand &= " WHERE " & Join(colWhere.ToArray, " AND ")
			End If

			' Create command object.
			Using cmTmp As New SqlCommand(strCommand, scConnection, stTransaction)
				' Set command timeout.
				cmTmp.CommandTimeout = 30

				' Add parameters.
				cmTmp.Parameters.AddRange(aspParams)

				' Create data adapter object. This is used to execute the command.
				Using daTmp As New SqlDataAdapter(cmTmp)
					' Create new table object.

					dtTable = New clsDtxPostcodes()

					' Execute command data.
					daTmp.Fill(dtTable)
				End Using ' daTmp disposed here.
			End Using ' cmTmp disposed here.
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
		Return dtTable
	End Function

	''' <summary>
	''' Get data table from table "xPostcodes".
	''' </summary>
	''' <param name="scConnection">SqlConnection object opened to required database.</param>
	''' <param name="stTransaction">Optional SqlTransaction object.</param>
	''' <param name="aspParams">Array of SqlParameters to use as the search criteria.</param>
	''' <returns>clsDtxPostcodes object containing the returned data.</returns>
	''' <exception cref="ApplicationException">Raised on error.</exception>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtxPostcodes
		Dim dtTable As clsDtxPostcodes
		Dim strCommand As String
		Dim spParam As SqlParameter
		Dim colWhere As New Generic.List(Of String)
		Try
			' Build command. SELECT all data.
			strCommand = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			' Process parameters.
			For Each spParam In aspParams
				' Parameter name begins with an at symbol (@) as it must correspond with
				' one of the values in the WHERE clause below.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				colWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' Any WHERE clauses to add?
			If colWhere.Count > 0 Then
				strCommand &= " WHERE " & Join(colWhere.ToArray, " AND ")
			End If

			' ORDER BY must follow the WHERE clause, so it is appended only after all criteria.
			' The list is checked before the command is created.
			strCommand &= " ORDER BY " & CheckOrderBy5(strOrderBy)

			' Create command object.
			Using cmTmp As New SqlCommand(strCommand, scConnection, stTransaction)
				' Set command timeout.
				cmTmp.CommandTimeout = 30

				' Add parameters.
				cmTmp.Parameters.AddRange(aspParams)

				' Create data adapter object. This is used to execute the command.
				Using daTmp As New SqlDataAdapter(cmTmp)
					' Create new table object.

					dtTable = New clsDtxPostcodes()

					' Execute command data.
					daTmp.Fill(dtTable)
				End Using ' daTmp disposed here.
			End Using ' cmTmp disposed here.
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
		Return dtTable
	End Function

	''' <summary>
	''' Get data table from table "xPostcodes".
	''' </summary>
	''' <param name="scConnection">SqlConnection object opened to required database.</param>
	''' <param name="stTransaction">Optional SqlTransaction object.</param>
	''' <param name="aspParams">Array of SqlParameters to use as the search criteria.</param>
	''' <returns>clsDtxPostcodes object containing the returned data.</returns>
	''' <exception cref="ApplicationException">Raised on error.</exception>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtxPostcodes
		' The returned table is empty, not Nothing, when nothing matches, and it belongs to the
		' caller.
		Dim dtTable As clsDtxPostcodes
		Dim strCommand As String
		Dim spParam As SqlParameter
		Dim colWhere As New Generic.List(Of String)
		Try
			' Build command. SELECT all data.
			strCommand = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			' Process parameters.
			For Each spParam In aspParams
				' Parameter name begins with an at symbol (@) as it must correspond with
				' one of the values in the WHERE clause below.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					' String values use LIKE here too, so wildcards in them apply. Other types use
					' =.
					colWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					colWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Any WHERE clauses to add?
			If colWhere.Count > 0 Then
				strCommand &= " WHERE " & Join(colWhere.ToArray, " AND ")
			End If

			' Create command object.
			Using cmTmp As New SqlCommand(strCommand, scConnection, stTransaction)
				' Set command timeout.
				cmTmp.CommandTimeout = 30

				' Add parameters.
				cmTmp.Parameters.AddRange(aspParams)

				' Create data adapter object. This is used to execute the command.
				Using daTmp As New SqlDataAdapter(cmTmp)
					' Create new table object.

					dtTable = New clsDtxPostcodes()

					' Execute command data.
					daTmp.Fill(dtTable)
				End Using ' daTmp disposed here.
			End Using ' cmTmp disposed here.
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
		Return dtTable
	End Function

	''' <summary>
	''' Get data table from table "xPostcodes".
	''' </summary>
	''' <param name="scConnection">SqlConnection object opened to required database.</param>
	''' <param name="stTransaction">Optional SqlTransaction object.</param>
	''' <param name="aspParams">Array of SqlParameters to use as the search criteria.</param>
	''' <returns>clsDtxPostcodes object containing the returned data.</returns>
	''' <exception cref="ApplicationException">Raised on error.</exception>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtxPostcodes
		Dim dtTable As clsDtxPostcodes
		Dim strCommand As String
		Dim spParam As SqlParameter
		Dim colWhere As New Generic.List(Of String)
		Try
			' Build command. SELECT all data.
			strCommand = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			' Process parameters.
			For Each spParam In aspParams
				' Parameter name begins with an at symbol (@) as it must correspond with
				' one of the values in the WHERE clause below.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					colWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					colWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Any WHERE clauses to add?
			If colWhere.Count > 0 Then
				strCommand &= " WHERE " & Join(colWhere.ToArray, " AND ")
			End If

			' The sort is appended after the WHERE clause and checked before the command is
			' created. An invalid list raises before anything reaches the server.
			strCommand &= " ORDER BY " & CheckOrderBy5(strOrderBy)

			' Create command object.
			Using cmTmp As New SqlCommand(strCommand, scConnection, stTransaction)
				' Set command timeout.
				cmTmp.CommandTimeout = 30

				' Add parameters.
				cmTmp.Parameters.AddRange(aspParams)

				' Create data adapter object. This is used to execute the command.
				Using daTmp As New SqlDataAdapter(cmTmp)
					' Create new table object.

					dtTable = New clsDtxPostcodes()

					' Execute command data.
					daTmp.Fill(dtTable)
				End Using ' daTmp disposed here.
			End Using ' cmTmp disposed here.
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
		Return dtTable
	End Function

	''' <summary>
	''' Get data table from table "xPostcodes".
	''' </summary>
	''' <param name="scConnection">SqlConnection object opened to required database.</param>
	''' <param name="stTransaction">Optional SqlTransaction object.</param>
	''' <param name="lngPostcodeID">[PostcodeID] long value to search for.</param>
	''' <returns>clsDtxPostcodes object containing the returned data.</returns>
	''' <exception cref="ApplicationException">Raised on error.</exception>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngPostcodeID As Long) As clsDtxPostcodes
		' Returns an empty table, not Nothing, when the ID is not found.
		Dim dtTable As clsDtxPostcodes
		Dim strCommand As String
		Try
			strCommand = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]" & _
										" WHERE [PostcodeID] = @PostcodeID"

			' Create command object.
			Using cmTmp As New SqlCommand(strCommand, scConnection, stTransaction)
				' Set command timeout.
				cmTmp.CommandTimeout = 30

				' Add parameters.
				cmTmp.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)

				' Create data adapter object. This is used to execute the command.
				Using daTmp As New SqlDataAdapter(cmTmp)
					' Create new table object.

					dtTable = New clsDtxPostcodes()

					' Execute command data.
					daTmp.Fill(dtTable)
				End Using ' daTmp disposed here.
			End Using ' cmTmp disposed here.
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
		Return dtTable
	End Function

	''' <summary>
	''' Get data table from table "xPostcodes".
	''' </summary>
	''' <param name="scConnection">SqlConnection object opened to required database.</param>
	''' <param name="stTransaction">Optional SqlTransaction object.</param>
	''' <param name="lngPostcodeID">[PostcodeID] long value to search for.</param>
	''' <returns>clsDtxPostcodes object containing the returned data.</returns>
	''' <exception cref="ApplicationException">Raised on error.</exception>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngPostcodeID As Long) As clsDtxPostcodes
		Dim dtTable As clsDtxPostcodes
		Dim strCommand As String
		Try
			' The sort list is checked even though the filter is a single ID. An invalid list
			' raises before the query runs.
			strCommand = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]" & _
										" WHERE [PostcodeID] = @PostcodeID ORDER BY " & CheckOrderBy5(strOrderBy)

			' Create command object.
			Using cmTmp As New SqlCommand(strCommand, scConnection, stTransaction)
				' Set command timeout.
				cmTmp.CommandTimeout = 30

				' Add parameters.
				cmTmp.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)

				' Create data adapter object. This is used to execute the command.
				Using daTmp As New SqlDataAdapter(cmTmp)
					' Create new table object.

					dtTable = New clsDtxPostcodes()

					' Execute command data.
					daTmp.Fill(dtTable)
				End Using ' daTmp disposed here.
			End Using ' cmTmp disposed here.
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
		Return dtTable
	End Function

	''' <summary>
	''' Get data set containing one table (xPostcodes).
	''' </summary>
	''' <param name="scConnection">SqlConnection object opened to required database.</param>
	''' <param name="stTransaction">Optional SqlTransaction object.</param>
	''' <returns>clsDsxPostcodes object containing the returned data.</returns>
	''' <exception cref="ApplicationException">Raised on error.</exception>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsxPostcodes
		' Fill puts the rows in the data set's table named "xPostcodes" and creates that table if
		' the data set has none by that name. The data set belongs to the caller.
		Dim dsData As clsDsxPostcodes
		Dim strCommand As String
		Try
			strCommand = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			' Create command object.
			Using cmTmp As New SqlCommand(strCommand, scConnection, stTransaction)
				' Set command timeout.
				cmTmp.CommandTimeout = 30

				' Create data adapter object. This is used to execute the command.
				Using daTmp As New SqlDataAdapter(cmTmp)
					' Create new clsDsxPostcodes object instance.
					dsData = New clsDsxPostcodes()

					' Execute command data.
					daTmp.Fill(dsData, "xPostcodes")
				End Using ' daTmp disposed here.
			End Using ' cmTmp disposed here.
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' Get data set containing one table (xPostcodes).
	''' </summary>
	''' <param name="scConnection">SqlConnection object opened to required database.</param>
	''' <param name="stTransaction">Optional SqlTransaction object.</param>
	''' <returns>clsDsxPostcodes object containing the returned data.</returns>
	''' <exception cref="ApplicationException">Raised on error.</exception>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsxPostcodes
		Dim dsData As clsDsxPostcodes
		Dim strCommand As String
		Try
			' The list is checked before the command exists. Only column names, optional
			' qualifiers and ASC or DESC can follow ORDER BY.
			strCommand = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes] ORDER BY " & CheckOrderBy5(strOrderBy)

			' Create command object.
			Using cmTmp As New SqlCommand(strCommand, scConnection, stTransaction)
				' Set command timeout.
				cmTmp.CommandTimeout = 30

				' Create data adapter object. This is used to execute the command.
				Using daTmp As New SqlDataAdapter(cmTmp)
					' Create new clsDsxPostcodes object instance.
					dsData = New clsDsxPostcodes()

					' Execute command data.
					daTmp.Fill(dsData, "xPostcodes")
				End Using ' daTmp disposed here.
			End Using ' cmTmp disposed here.
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' Get data set containing one table (xPostcodes).
	''' </summary>
	''' <param name="scConnection">SqlConnection object opened to required database.</param>
	''' <param name="stTransaction">Optional SqlTransaction object.</param>
	''' <param name="aspParams">Array of SqlParameters to use as the search criteria.</param>
	''' <returns>clsDsxPostcodes object containing the returned data.</returns>
	''' <exception cref="ApplicationException">Raised on error.</exception>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxPostcodes
		' Every criterion here is an exact match, strings included. With no parameters, every row
		' is read into the data set.
		Dim dsData As clsDsxPostcodes
		Dim strCommand As String
		Dim spParam As SqlParameter
		Dim colWhere As New Generic.List(Of String)
		Try
			' Build command. SELECT all data.
			strCommand = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			' Process parameters.
			For Each spParam In aspParams
				' Parameter name begins with an at symbol (@) as it must correspond with
				' one of the values in the WHERE clause below.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Strings are compared with =, so wildcard characters in a value have no special
				' meaning.
				colWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' Any WHERE clauses to add?
			If colWhere.Count > 0 Then
				strCommand &= " WHERE " & Join(colWhere.ToArray, " AND ")
			End If

			' Create command object.
			Using cmTmp As New SqlCommand(strCommand, scConnection, stTransaction)
				' Set command timeout.
				cmTmp.CommandTimeout = 30

				' Add parameters.
				cmTmp.Parameters.AddRange(aspParams)

				' Create data adapter object. This is used to execute the command.
				Using daTmp As New SqlDataAdapter(cmTmp)
					' Create new clsDsxPostcodes object instance.
					dsData = New clsDsxPostcodes()

					' Execute command data.
					daTmp.Fill(dsData, "xPostcodes")
				End Using ' daTmp disposed here.
			End Using ' cmTmp disposed here.
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' Get data set containing one table (xPostcodes).
	''' </summary>
	''' <param name="scConnection">SqlConnection object opened to required database.</param>
	''' <param name="stTransaction">Optional SqlTransaction object.</param>
	''' <param name="aspParams">Array of SqlParameters to use as the search criteria.</param>
	''' <returns>clsDsxPostcodes object containing the returned data.</returns>
	''' <exception cref="ApplicationException">Raised on error.</exception>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxPostcodes
		Dim dsData As clsDsxPostcodes
		Dim strCommand As String
		Dim spParam As SqlParameter
		Dim colWhere As New Generic.List(Of String)
		Try
			' Build command. SELECT all data.
			strCommand = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			' Process parameters.
			For Each spParam In aspParams
				' Parameter name begins with an at symbol (@) as it must correspond with
				' one of the values in the WHERE clause below.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				colWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' Any WHERE clauses to add?
			If colWhere.Count > 0 Then
				strCommand &= " WHERE " & Join(colWhere.ToArray, " AND ")
			End If

			' ORDER BY goes after the WHERE clause. A rejected list is wrapped by the catch below
			' like any other error.
			strCommand &= " ORDER BY " & CheckOrderBy5(strOrderBy)

			' Create command object.
			Using cmTmp As New SqlCommand(strCommand, scConnection, stTransaction)
				' Set command timeout.
				cmTmp.CommandTimeout = 30

				' Add parameters.
				cmTmp.Parameters.AddRange(aspParams)

				' Create data adapter object. This is used to execute the command.
				Using daTmp As New SqlDataAdapter(cmTmp)
					' Create new clsDsxPostcodes object instance.
					dsData = New clsDsxPostcodes()

					' Execute command data.
					daTmp.Fill(dsData, "xPostcodes")
				End Using ' daTmp disposed here.
			End Using ' cmTmp disposed here.
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' Get data set containing one table (xPostcodes).
	''' </summary>
	''' <param name="scConnection">SqlConnection object opened to required database.</param>
	''' <param name="stTransaction">Optional SqlTransaction object.</param>
	''' <param name="aspParams">Array of SqlParameters to use as the search criteria.</param>
	''' <returns>clsDsxPostcodes object containing the returned data.</returns>
	''' <exception cref="ApplicationException">Raised on error.</exception>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxPostcodes
		' String criteria use LIKE in this variant, so callers control matching through % and _ in
		' the value.
		Dim dsData As clsDsxPostcodes
		Dim strCommand As String
		Dim spParam As SqlParameter
		Dim colWhere As New Generic.List(Of String)
		Try
			' Build command. SELECT all data.
			strCommand = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			' Process parameters.
			For Each spParam In aspParams
				' Parameter name begins with an at symbol (@) as it must correspond with
				' one of the values in the WHERE clause below.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					' LIKE applies only when the value is a String. A numeric or DBNull value
					' falls through to =.
					colWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					colWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Any WHERE clauses to add?
			If colWhere.Count > 0 Then
				strCommand &= " WHERE " & Join(colWhere.ToArray, " AND ")
			End If

			' Create command object.
			Using cmTmp As New SqlCommand(strCommand, scConnection, stTransaction)
				' Set command timeout.
				cmTmp.CommandTimeout = 30

				' Add parameters.
				cmTmp.Parameters.AddRange(aspParams)

				' Create data adapter object. This is used to execute the command.
				Using daTmp As New SqlDataAdapter(cmTmp)
					' Create new clsDsxPostcodes object instance.
					dsData = New clsDsxPostcodes()

					' Execute command data.
					daTmp.Fill(dsData, "xPostcodes")
				End Using ' daTmp disposed here.
			End Using ' cmTmp disposed here.
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' Get data set containing one table (xPostcodes).
	''' </summary>
	''' <param name="scConnection">SqlConnection object opened to required database.</param>
	''' <param name="stTransaction">Optional SqlTransaction object.</param>
	''' <param name="aspParams">Array of SqlParameters to use as the search criteria.</param>
	''' <returns>clsDsxPostcodes object containing the returned data.</returns>
	''' <exception cref="ApplicationException">Raised on error.</exception>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxPostcodes
		Dim dsData As clsDsxPostcodes
		Dim strCommand As String
		Dim spParam As SqlParameter
		Dim colWhere As New Generic.List(Of String)
		Try
			' Build command. SELECT all data.
			strCommand = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			' Process parameters.
			For Each spParam In aspParams
				' Parameter name begins with an at symbol (@) as it must correspond with
				' one of the values in the WHERE clause below.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					colWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					colWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Any WHERE clauses to add?
			If colWhere.Count > 0 Then
				strCommand &= " WHERE " & Join(colWhere.ToArray, " AND ")
			End If

			' ORDER BY goes after the WHERE clause, and the list is checked before any command is
			' created.
			strCommand &= " ORDER BY " & CheckOrderBy5(strOrderBy)

			' Create command object.
			Using cmTmp As New SqlCommand(strCommand, scConnection, stTransaction)
				' Set command timeout.
				cmTmp.CommandTimeout = 30

				' Add parameters.
				cmTmp.Parameters.AddRange(aspParams)

				' Create data adapter object. This is used to execute the command.
				Using daTmp As New SqlDataAdapter(cmTmp)
					' Create new clsDsxPostcodes object instance.
					dsData = New clsDsxPostcodes()

					' Execute command data.
					daTmp.Fill(dsData, "xPostcodes")
				End Using ' daTmp disposed here.
			End Using ' cmTmp disposed here.
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
		Return dsData
	End Function

#End Region

End Class
