Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxPostcodes
	''' <summary>
	''' Builds the ORDER BY list from the given sort terms, accepting only columns of the "Postcodes" table,
	''' each optionally followed by ASC or DESC.
	''' </summary>
	''' <param name="strOrderBy">Sort terms</param>
	''' <returns>The sort terms as SQL</returns>
	Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
		Dim asTerms As New System.Collections.Generic.List(Of String)
		' The typed table is created empty only to read its column names, and is disposed before
		' the function returns.
		Using dtColumns As New clsDbxPostcodes.clsDtxPostcodes
			' An empty string, or a trailing comma as in "PostcodeID,", yields a term with no
			' words, which fails the check below, so ORDER BY is never left bare. A null
			' strOrderBy fails here with a NullReferenceException.
			For Each strTerm As String In strOrderBy.Split(","c)
				' Any run of spaces, tabs or line breaks separates the column from the direction,
				' so "PostcodeID    desc" gives two words.
				Dim asWords() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
				' A term is a column, optionally followed by a direction. A bracketed name with a
				' space in it splits into extra words and is rejected.
				If asWords.Length < 1 OrElse asWords.Length > 2 Then
					Throw New ApplicationException("Invalid sort term: " & strTerm)
				End If
				Dim strColumn As String = asWords(0)
				' Removes one pair of brackets so "[PostcodeID]" and "PostcodeID" are checked
				' alike. Length > 2 keeps "[]" from becoming an empty name; it then fails the
				' column check.
				If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
					strColumn = strColumn.Substring(1, strColumn.Length - 2)
				End If
				' Only column names of the typed table pass. DataColumnCollection lookups ignore
				' case, so "postcodeid" is accepted and written back in the schema's spelling.
				If Not dtColumns.Columns.Contains(strColumn) Then
					Throw New ApplicationException("Invalid sort column: " & asWords(0))
				End If
				' Only the schema's own spelling of the column goes into the SQL, inside new
				' brackets. Apart from a checked direction, no text from the caller reaches the
				' query.
				Dim strTermSQL As String = "[" & dtColumns.Columns(strColumn).ColumnName & "]"
				If asWords.Length = 2 Then
					If String.Equals(asWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(asWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
						' The direction is normalised, so "desc" becomes "DESC". A term without a
						' direction keeps the server default, ascending.
						strTermSQL &= " " & asWords(1).ToUpperInvariant()
					Else
						Throw New ApplicationException("Invalid sort direction: " & asWords(1))
					End If
				End If
				asTerms.Add(strTermSQL)
			Next
		End Using
		' Terms keep the caller's order, so the first term is the primary sort key.
		Return Join(asTerms.ToArray, ", ")
	End Function

#Region "GetDataTable methods"
    ''' <summary>
	''' Returns a populated "Postcodes" data table based on all the parameters passed in, 
	''' ANDing each passed parameter. Wildcard "%" characters accepted with strings.
    ''' </summary>
    ''' <param name="scConnection">An established "SqlConnection"</param>
    ''' <param name="aspParams">Multiple SqlParameters passed as a referenced array</param>
    ''' <returns>clsDbxPostcodes.clsDtxPostcodes</returns>
    ''' <remarks>Auto-generated</remarks>
	Friend Shared Function GetDataTableLike( _
			ByVal scConnection As Data.SqlClient.SqlConnection, _
			ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) _
			As clsDbxPostcodes.clsDtxPostcodes
		Try
			' Dynamically build the list of fields based on the passed parameters
			Dim asParams As New System.Collections.Generic.List(Of String)
			Dim strSQL As String

			strSQL = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			For Each spParam As SqlParameter In aspParams
				' The name does double duty: with "@" it is the placeholder, and trimmed of "@" it
				' is the column name. A string value passed as "@PostcodeNumber" gives
				' "[PostcodeNumber] LIKE @PostcodeNumber".
				If spParam.ParameterName.StartsWith("@") = False Then ' Validation
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Use "LIKE" comparison if the parameter is string, to allow wildcard comparison.
				If TypeOf spParam.Value Is String Then
					' String values go through LIKE, so "%" and "_" in them act as wildcards;
					' "Ab%" matches every value starting with "Ab".
					asParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					' Values that are not strings, DBNull included, get "=". A DBNull value
					' therefore matches no rows, since a comparison with NULL is not true under
					' SQL Server's default ANSI_NULLS setting.
					asParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' With no parameters there is no WHERE clause, and the whole table is returned.
			If asParams.Count > 0 Then ' At least 1 parameter passed.
				' Every filter must match, since the conditions are joined with AND.
				strSQL &= " WHERE " & Join(asParams.ToArray, " AND ")
			End If

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection)
				' CommandTimeout is in seconds; 30 is also the SqlCommand default.
				scCommand.CommandTimeout = 30
				' Each SqlParameter joins this command's collection and stays there after the
				' command is disposed. Passing the same parameter objects to a second call throws,
				' so callers need new parameters for every call.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					' Assigning to the function name sets the return value. If Fill throws, the
					' handlers below rethrow, so no half-filled table is returned.
					GetDataTableLike = New clsDbxPostcodes.clsDtxPostcodes
					' Fill opens the connection if it is closed and closes it again afterwards. An
					' already open connection is left open.
					sdaAdapter.Fill(GetDataTableLike)
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			' This handler must stay above the general one, or the abort would be wrapped into an
			' ApplicationException like any other error.
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			' The "@" check above throws inside this Try, so it reaches callers wrapped a second
			' time, with the first ApplicationException as InnerException.
			Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function

	''' <summary>
	''' Returns a populated "Postcodes" data table sorted by the given sort terms, based on all the parameters passed in, 
	''' ANDing each passed parameter. Wildcard "%" characters accepted with strings.
	''' </summary>
	''' <param name="strOrderBy">Sort terms</param>
    ''' <param name="scConnection">An established "SqlConnection"</param>
    ''' <param name="aspParams">Multiple SqlParameters passed as a referenced array</param>
    ''' <returns>clsDbxPostcodes.clsDtxPostcodes</returns>
    ''' <remarks>Auto-generated</remarks>
	Friend Shared Function GetDataTableLikeSort( _
			ByVal strOrderBy As String, _
			ByVal scConnection As Data.SqlClient.SqlConnection, _
			ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) _
			As clsDbxPostcodes.clsDtxPostcodes
		Try
			' Dynamically build the list of fields based on the passed parameters
			Dim asParams As New System.Collections.Generic.List(Of String)
			Dim strSQL As String

			strSQL = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then ' Validation
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Use "LIKE" comparison if the parameter is string, to allow wildcard comparison.
				If TypeOf spParam.Value Is String Then
					asParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					asParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If asParams.Count > 0 Then ' At least 1 parameter passed.
				strSQL &= " WHERE " & Join(asParams.ToArray, " AND ")
			End If

			' The sort terms are checked after the WHERE clause is built but before the command
			' exists. A bad or empty strOrderBy throws here and arrives wrapped by the handler
			' below, so the unsorted method is the one to use when no sort is wanted.
			strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataTableLikeSort = New clsDbxPostcodes.clsDtxPostcodes
					sdaAdapter.Fill(GetDataTableLikeSort)
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function

	''' <summary>
	''' Returns a data table populated by the record with the given primary key
	''' </summary>
    ''' <param name="scConnection">An established "SqlConnection"</param>
    ''' <param name="lngPostcodeID">The value used to select the unique record</param>
    ''' <returns>clsDbxPostcodes.clsDtxPostcodes</returns>
    ''' <remarks>Auto-generated</remarks>
	Friend Shared Function GetDataTable( _
			ByVal scConnection As Data.SqlClient.SqlConnection, _
			ByVal lngPostcodeID As Int64) _
			As clsDbxPostcodes.clsDtxPostcodes
		Try
			Dim strSQL As String = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes] WHERE [PostcodeID] = @PostcodeID"

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				' AddWithValue with an Int64 sends the key as bigint.
				scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					' An unknown key gives an empty table, not Nothing.
					GetDataTable = New clsDbxPostcodes.clsDtxPostcodes
					sdaAdapter.Fill(GetDataTable)
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function

	''' <summary>
	''' Returns a data table populated by the record(s) with the given primary key, sorted by the given terms
	''' </summary>
	''' <param name="strOrderBy">Sort terms</param>
    ''' <param name="scConnection">An established "SqlConnection"</param>
    ''' <param name="lngPostcodeID">The value used to select the unique record</param>
    ''' <returns>clsDbxPostcodes.clsDtxPostcodes</returns>
    ''' <remarks>Auto-generated</remarks>
	Friend Shared Function GetDataTableSort( _
			ByVal strOrderBy As String, _
			ByVal scConnection As Data.SqlClient.SqlConnection, _
			ByVal lngPostcodeID As Int64) _
			As clsDbxPostcodes.clsDtxPostcodes
		Try
			' BuildOrderBy runs while the string is built, inside the Try, so a bad term throws
			' before the command is created and is wrapped below.
			Dim strSQL As String = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes] WHERE [PostcodeID] = @PostcodeID ORDER BY " & BuildOrderBy(strOrderBy)

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataTableSort = New clsDbxPostcodes.clsDtxPostcodes
					sdaAdapter.Fill(GetDataTableSort)
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataTable: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function
#End Region

#Region "GetDataSet methods"
    ''' <summary>
	''' Returns a popuated "Postcodes" dataset
	''' </summary>
    ''' <param name="scConnection">An established "SqlConnection"</param>
    ''' <returns>clsDsxPostcodes</returns>
    ''' <remarks>Auto-generated</remarks>
	Friend Shared Function GetDataSet( _
			ByVal scConnection As Data.SqlClient.SqlConnection) _
			As clsDsxPostcodes
		Try
			Dim strSQL As String = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSet = New clsDsxPostcodes
					' The rows go into the data set table named "xPostcodes". If the data set has
					' no table of that name, Fill adds one.
					sdaAdapter.Fill(GetDataSet, "xPostcodes")
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function

	''' <summary>
	''' Returns a popuated "Postcodes" dataset sorted by the given terms 
	''' </summary>
	''' <param name="strOrderBy">Sort terms</param>
    ''' <param name="scConnection">An established "SqlConnection"</param>
    ''' <returns>clsDsxPostcodes</returns>
    ''' <remarks>Auto-generated</remarks>
	Friend Shared Function GetDataSetSort( _
			ByVal strOrderBy As String, _
			ByVal scConnection As Data.SqlClient.SqlConnection) _
			As clsDsxPostcodes
		Try
			Dim strSQL As String = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes] ORDER BY " & BuildOrderBy(strOrderBy)

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSetSort = New clsDsxPostcodes
					sdaAdapter.Fill(GetDataSetSort, "xPostcodes")
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function

    ''' <summary>
    ''' Returns a populated "Postcodes" dataset based on all the parameters passed in, 
    ''' ANDing each passed parameter.
    ''' </summary>
    ''' <param name="scConnection">An established "SqlConnection"</param>
    ''' <param name="aspParams">Multiple SqlParameters passed as a referenced array</param>
    ''' <returns>clsDsxPostcodes</returns>
    ''' <remarks>Auto-generated</remarks>
	Friend Shared Function GetDataSet( _
			ByVal scConnection As Data.SqlClient.SqlConnection, _
			ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) _
			As clsDsxPostcodes
		Try
			' Dynamically build the list of fields based on the passed parameters
			Dim asParams As New System.Collections.Generic.List(Of String)
			Dim strSQL As String

			strSQL = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then ' Validation
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Unlike the Like methods, every value here is compared with "=", so a "%" in a
				' string is matched literally.
				asParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asParams.Count > 0 Then ' At least 1 parameter passed.
				strSQL &= " WHERE " & Join(asParams.ToArray, " AND ")
			End If

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				' Fresh SqlParameter objects are needed for each call, since each one stays
				' attached to this command's collection.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSet = New clsDsxPostcodes
					sdaAdapter.Fill(GetDataSet, "xPostcodes")
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function

	''' <summary>
	''' Returns a populated "Postcodes" dataset based on all the parameters passed in,
	''' sorted by the given terms, and ANDing each passed parameter.
	''' </summary>
	''' <param name="strOrderBy">Sort terms</param>
    ''' <param name="scConnection">An established "SqlConnection"</param>
    ''' <param name="aspParams">Multiple SqlParameters passed as a referenced array</param>
    ''' <returns>clsDsxPostcodes</returns>
    ''' <remarks>Auto-generated</remarks>
	Friend Shared Function GetDataSetSort( _
			ByVal strOrderBy As String, _
			ByVal scConnection As Data.SqlClient.SqlConnection, _
			ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) _
			As clsDsxPostcodes
		Try
			' Dynamically build the list of fields based on the passed parameters
			Dim asParams As New System.Collections.Generic.List(Of String)
			Dim strSQL As String

			strSQL = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then ' Validation
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				asParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asParams.Count > 0 Then
				strSQL &= " WHERE " & Join(asParams.ToArray, " AND ")
			End If

			' As in GetDataTableLikeSort, an invalid or empty strOrderBy throws here, before the
			' command runs.
			strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSetSort = New clsDsxPostcodes
					sdaAdapter.Fill(GetDataSetSort, "xPostcodes")
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function

    ''' <summary>
    ''' Returns a populated "Postcodes" dataset based on all the parameters passed in, 
    ''' ANDing each passed parameter. Wildcard "%" characters accepted with strings.
    ''' </summary>
    ''' <param name="scConnection">An established "SqlConnection"</param>
    ''' <param name="aspParams">Multiple SqlParameters passed as a referenced array</param>
    ''' <returns>clsDsxPostcodes</returns>
    ''' <remarks>Auto-generated</remarks>
	Friend Shared Function GetDataSetLike( _
			ByVal scConnection As Data.SqlClient.SqlConnection, _
			ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) _
			As clsDsxPostcodes
		Try
			' Dynamically build the list of fields based on the passed parameters
			Dim asParams As New System.Collections.Generic.List(Of String)
			Dim strSQL As String

			strSQL = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then ' Validation
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Use "LIKE" comparison if the parameter is string, to allow wildcard comparison.
				If TypeOf spParam.Value Is String Then
					asParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					asParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If asParams.Count > 0 Then ' At least 1 parameter passed.
				strSQL &= " WHERE " & Join(asParams.ToArray, " AND ")
			End If

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSetLike = New clsDsxPostcodes
					sdaAdapter.Fill(GetDataSetLike, "xPostcodes")
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function

	''' <summary>
	''' Returns a populated "Postcodes" dataset based on all the parameters passed in, 
	''' ANDing each passed parameter, and sorted by the given terms.
	''' Wildcard "%" characters accepted with strings.
	''' </summary>
	''' <param name="strOrderBy">Sort terms</param>
    ''' <param name="scConnection">An established "SqlConnection"</param>
    ''' <param name="aspParams">Multiple SqlParameters passed as a referenced array</param>
    ''' <returns>clsDsxPostcodes</returns>
    ''' <remarks>Auto-generated</remarks>
	Friend Shared Function GetDataSetLikeSort( _
			ByVal strOrderBy As String, _
			ByVal scConnection As Data.SqlClient.SqlConnection, _
			ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) _
			As clsDsxPostcodes
		Try
			' Dynamically build the list of fields based on the passed parameters
			Dim asParams As New System.Collections.Generic.List(Of String)
			Dim strSQL As String

			strSQL = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then ' Validation
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Use "LIKE" comparison if the parameter is string, to allow wildcard comparison.
				If TypeOf spParam.Value Is String Then
					asParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					asParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If asParams.Count > 0 Then ' At least 1 parameter passed.
				strSQL &= " WHERE " & Join(asParams.ToArray, " AND ")
			End If

			' As in GetDataTableLikeSort, an invalid or empty strOrderBy throws here, before the
			' command runs.
			strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSetLikeSort = New clsDsxPostcodes
					sdaAdapter.Fill(GetDataSetLikeSort, "xPostcodes")
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function

	''' <summary>
	''' Returns a populated "Postcodes" dataset based on the primary key
    ''' </summary>
    ''' <param name="scConnection">An established "SqlConnection"</param>
    ''' <param name="lngPostcodeID">The record's primary key</param>
    ''' <returns>clsDsxPostcodes</returns>
    ''' <remarks>Auto-generated</remarks>
	Friend Shared Function GetDataSet( _
			ByVal scConnection As Data.SqlClient.SqlConnection, _
			ByVal lngPostcodeID As Int64) _
			As clsDsxPostcodes
		Try
			Dim strSQL As String = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes] WHERE [PostcodeID] = @PostcodeID"

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSet = New clsDsxPostcodes
					sdaAdapter.Fill(GetDataSet, "xPostcodes")
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function

	''' <summary>
	''' Returns a populated "Postcodes" dataset based on the primary key, and sorted by the given terms
	''' </summary>
	''' <param name="strOrderBy">Sort terms</param>
    ''' <param name="scConnection">An established "SqlConnection"</param>
    ''' <param name="lngPostcodeID">The record's primary key</param>
    ''' <returns>clsDsxPostcodes</returns>
    ''' <remarks>Auto-generated</remarks>
	Friend Shared Function GetDataSetSort( _
			ByVal strOrderBy As String, _
			ByVal scConnection As Data.SqlClient.SqlConnection, _
			ByVal lngPostcodeID As Int64) _
			As clsDsxPostcodes
		Try
			' A bad sort term throws while this string is built, so no command is created.
			Dim strSQL As String = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes] WHERE [PostcodeID] = @PostcodeID ORDER BY " & BuildOrderBy(strOrderBy)

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetDataSetSort = New clsDsxPostcodes
					sdaAdapter.Fill(GetDataSetSort, "xPostcodes")
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataSet: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function
#End Region

#Region "GetRecord (GetDataSet) methods"
    ''' <summary>
    ''' Same query and result as GetDataSet with a key. An unknown key leaves the "xPostcodes" table
    ''' without rows.
    ''' </summary>
    Friend Shared Function GetRecord( _
			ByVal scConnection As Data.SqlClient.SqlConnection, _
			ByVal lngPostcodeID As Int64) _
			As clsDsxPostcodes
		Try
			Dim strSQL As String = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes] WHERE [PostcodeID] = @PostcodeID"

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetRecord = New clsDsxPostcodes
					sdaAdapter.Fill(GetRecord, "xPostcodes")
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetRecord: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function

    ''' <summary>
    ''' Returns a populated "Postcodes" dataset based on all the parameters passed in 
    ''' ANDing each passed parameter.
    ''' </summary>
    ''' <param name="scConnection">An established "SqlConnection"</param>
    ''' <param name="aspParams">Multiple SqlParameters passed as a referenced array</param>
    ''' <returns>clsDsxPostcodes</returns>
    ''' <remarks>Auto-generated</remarks>
	Friend Shared Function GetRecord( _
			ByVal scConnection As Data.SqlClient.SqlConnection, _
			ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) _
			As clsDsxPostcodes
		Try
			' Dynamically build the list of fields based on the passed parameters
			Dim asParams As New System.Collections.Generic.List(Of String)
			Dim strSQL As String

			strSQL = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then ' Validation
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Exact match only. A "%" in a string value is compared literally.
				asParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asParams.Count > 0 Then ' At least 1 parameter passed.
				strSQL &= " WHERE " & Join(asParams.ToArray, " AND ")
			End If

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetRecord = New clsDsxPostcodes
					sdaAdapter.Fill(GetRecord, "xPostcodes")
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetRecord: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function

    ''' <summary>
    ''' Returns a populated "Postcodes" dataset based on all the parameters passed in, 
    ''' ANDing each passed parameter. Wildcard "%" characters accepted with strings.
    ''' </summary>
    ''' <param name="scConnection">An established "SqlConnection"</param>
    ''' <param name="aspParams">Multiple SqlParameters passed as a referenced array</param>
    ''' <returns>clsDsxPostcodes</returns>
    ''' <remarks>Auto-generated</remarks>
	Friend Shared Function GetRecordLike( _
			ByVal scConnection As Data.SqlClient.SqlConnection, _
			ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) _
			As clsDsxPostcodes
		Try
			' Dynamically build the list of fields based on the passed parameters
			Dim asParams As New System.Collections.Generic.List(Of String)
			Dim strSQL As String

			strSQL = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then ' Validation
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Use "LIKE" comparison if the parameter is string, to allow wildcard comparison.
				If TypeOf spParam.Value Is String Then
					' As in GetDataTableLike, only string values get LIKE. Other values, DBNull
					' included, get "=".
					asParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					asParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If asParams.Count > 0 Then ' At least 1 parameter passed.
				strSQL &= " WHERE " & Join(asParams.ToArray, " AND ")
			End If

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				' Fresh SqlParameter objects are needed for each call, since each one stays
				' attached to this command's collection.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					GetRecordLike = New clsDsxPostcodes
					sdaAdapter.Fill(GetRecordLike, "xPostcodes")
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetRecord: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function
#End Region

#Region "Get Data Row (Record) methods"
    ''' <summary>
    ''' Returns the first "Postcodes" data row, or Nothing if the table is empty
    ''' </summary>
    ''' <param name="scConnection">An established "SqlConnection"</param>
    ''' <param name="stTransaction">The transaction the command runs in</param>
    ''' <returns>clsDbxPostcodes.clsDrxPostcodes</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataRow( _
			ByVal scConnection As Data.SqlClient.SqlConnection, _
			ByVal stTransaction As Data.SqlClient.SqlTransaction) _
			As clsDbxPostcodes.clsDrxPostcodes
		Try
			Dim strSQL As String = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					' The returned row still belongs to this table after the Using block disposes
					' it.
					Using dtTable As New clsDbxPostcodes.clsDtxPostcodes
						sdaAdapter.Fill(dtTable)
						' With no rows the function result is never assigned, and Nothing is
						' returned.
						If dtTable.Rows.Count > 0 Then
							' The query has no ORDER BY, so the server decides which row comes
							' first.
							GetDataRow = CType(dtTable.Rows(0), clsDbxPostcodes.clsDrxPostcodes)
						End If
					End Using
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataRow: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function

    ''' <summary>
    ''' Returns the first "Postcodes" data row matching all the parameters passed in,
    ''' ANDing each passed parameter, or Nothing if no record matches.
    ''' </summary>
    ''' <param name="scConnection">An established "SqlConnection"</param>
    ''' <param name="stTransaction">The transaction the command runs in</param>
    ''' <param name="aspParams">Multiple SqlParameters passed as a referenced array</param>
    ''' <returns>clsDbxPostcodes.clsDrxPostcodes</returns>
    ''' <remarks>Auto-generated</remarks>
    Friend Shared Function GetDataRow( _
			ByVal scConnection As Data.SqlClient.SqlConnection, _
			ByVal stTransaction As Data.SqlClient.SqlTransaction, _
			ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) _
			As clsDbxPostcodes.clsDrxPostcodes
		Try
			' Dynamically build the list of fields based on the passed parameters
			Dim asParams As New System.Collections.Generic.List(Of String)
			Dim strSQL As String

			strSQL = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then ' Validation
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' As in GetDataSet with parameters, every value is compared with "=", so wildcards
				' are not expanded.
				asParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asParams.Count > 0 Then ' At least 1 parameter passed.
				strSQL &= " WHERE " & Join(asParams.ToArray, " AND ")
			End If

			' Execute the command
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' Fresh SqlParameter objects are needed for each call, since each one stays
				' attached to this command's collection.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dtTable As New clsDbxPostcodes.clsDtxPostcodes
						sdaAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then
							' Only the first of possibly several matching rows is returned;
							' without ORDER BY, which one is up to the server.
							GetDataRow = CType(dtTable.Rows(0), clsDbxPostcodes.clsDrxPostcodes)
						End If
					End Using
				End Using
			End Using

		Catch spEX As System.Threading.ThreadAbortException
			Throw ' Do nothing. Gets called when Response.End is executed.

		Catch spEX As Exception
			Throw New ApplicationException("clsDbxPostcodes.GetDataRow: Error retrieving data from table ""xPostcodes"": " & spEX.Message, spEX)
		End Try
	End Function
#End Region
End Class
