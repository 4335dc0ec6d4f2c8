' Reads the xSuburbs table (columns SuburbID and SuburbName) into typed containers through Shared
' functions that keep no state between calls. The DataSet functions open and close their own
' connection from mdlDeclarations.g_strConnectionString and fill a new clsDsxSuburbs. The
' DataTable and DataRow functions run on the connection the caller passes in and return a new
' clsDtxSuburbs, or the first fetched row as clsDrxSuburbs. Filters come either from a single
' SuburbID bound as @SuburbID, or from caller SqlParameters whose names, minus the '@', become
' column names in an AND-joined WHERE clause. The Like variants test string values with LIKE, and
' the Sort variants check the ORDER BY text against a pattern before appending it. Failures other
' than a thread abort reach the caller as an ApplicationException that carries a class and method
' label and keeps the original as InnerException.
Partial Friend NotInheritable Class clsDbxSuburbs

	#Region " Methods (Concrete)..."

#Region "      GetDataSetLike..."

#Region "         GetDataSetLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxSuburbs"

	''' <summary>
	''' Returns every xSuburbs row that satisfies all the given parameters, fetched on a connection
	''' of its own. Each parameter name, without its '@', is a column name. A String value is
	''' compared with LIKE, and any other value is compared with =. With no parameters the WHERE
	''' clause is left out, so the whole table comes back.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxSuburbs

		Dim sSQL As String
		Dim sWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)

		Dim dsxSuburbs As clsDsxSuburbs

		Try

			'   Build WHERE string...
			sSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each ParamX As System.Data.SqlClient.SqlParameter In aspParams
				' The name serves twice: with '@' as the SQL placeholder and without it as the
				' column name, so a name lacking the prefix is refused. This exception is thrown
				' inside the Try, so the caller receives it as the InnerException of the outer
				' wrapping ApplicationException.
				If (Not ParamX.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & ParamX.ParameterName)
				End If
				' LIKE treats the value as a pattern, so the caller supplies the % and _
				' wildcards, and a string without them acts as a plain comparison. TypeOf on a
				' Nothing value is False, so such a parameter takes the = branch.
				If (TypeOf ParamX.Value Is String) Then
					'   LIKE...
					sWhere.Add("[" & ParamX.ParameterName.Trim(New Char(0 To 0) {"@"c}) & "] LIKE " & ParamX.ParameterName)
				Else
					'   IS EQUAL TO...
					sWhere.Add("[" & ParamX.ParameterName.Trim(New Char(0 To 0) {"@"c}) & "] = " & ParamX.ParameterName)
				End If
			Next
			' Clauses are joined with AND, so a row must meet every parameter. Example:
			' ("@SuburbName", "Nor%") and ("@SuburbID", 3) give "SELECT [SuburbID], [SuburbName]
			' FROM [xSuburbs] WHERE [SuburbName] LIKE @SuburbName AND [SuburbID] = @SuburbID". An
			' empty list leaves the base SELECT unchanged.
			If (sWhere.Count > 0) Then sSQL &= " WHERE " & Join(sWhere.ToArray(), " AND ")

			'   Create & open connection...
			Using cnCon As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)

				' This connection belongs to the method alone. It is opened before the command is
				' built and is disposed at End Using even when Fill throws.
				cnCon.Open()

				'   Create command that links to open connection...
				Using scCmd = New System.Data.SqlClient.SqlCommand(sSQL, cnCon)

					scCmd.CommandTimeout = 30
					' The caller's SqlParameter objects are attached to this command and supply
					' the values for the placeholders written into the WHERE clause above.
					scCmd.Parameters.AddRange(aspParams)

					'   Create data adapter that links to command...
					Using sdaDa = New System.Data.SqlClient.SqlDataAdapter(scCmd)

						'   Create table & fill it...
						dsxSuburbs = New clsDsxSuburbs()
						' Rows go into the dataset table named xSuburbs. Fill creates that table
						' if the dataset holds none by that name, and otherwise adds to the
						' existing one.
						sdaDa.Fill(dsxSuburbs, "xSuburbs")

					End Using

				End Using

				' Close is reached only on success; after an exception, the Using disposal closes
				' the connection instead.
				cnCon.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged, so the general handler below never turns it
			' into an ApplicationException.
			Throw
		Catch ex As System.Exception
			' Wraps any other failure, keeping it as InnerException. That includes the '@' check
			' above and server errors such as a parameter name that is not a column of xSuburbs.
			' The text carries the GetDataSet label here.
			Throw New System.ApplicationException("clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try

		' Reached only when the Try completed, so dsxSuburbs has been assigned by Fill's enclosing
		' block.
		Return dsxSuburbs

	End Function

#End Region
#Region "         GetDataSetLikeSort(strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxSuburbs"

	''' <summary>
	''' Applies the same LIKE/= filter as GetDataSetLike, then an optional ORDER BY taken from
	''' strOrderBy. The WHERE clause is built, and the '@' names checked, before the sort text is
	''' examined, so a bad parameter name is reported first.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxSuburbs

		Dim sSQL As String
		Dim sWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)

		Dim dsxSuburbs As clsDsxSuburbs

		Try

			'   Build WHERE & ORDER BY strings...
			sSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each ParamX As System.Data.SqlClient.SqlParameter In aspParams
				If (Not ParamX.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & ParamX.ParameterName)
				End If
				If (TypeOf ParamX.Value Is String) Then
					'   LIKE...
					sWhere.Add("[" & ParamX.ParameterName.Trim(New Char(0 To 0) {"@"c}) & "] LIKE " & ParamX.ParameterName)
				Else
					'   IS EQUAL TO...
					sWhere.Add("[" & ParamX.ParameterName.Trim(New Char(0 To 0) {"@"c}) & "] = " & ParamX.ParameterName)
				End If
			Next
			' For example, strOrderBy "SuburbName DESC" with one ("@SuburbID", 3) parameter yields
			' "... WHERE [SuburbID] = @SuburbID ORDER BY SuburbName DESC".
			If (sWhere.Count > 0) Then sSQL &= " WHERE " & Join(sWhere.ToArray(), " AND ")
			' The sort text is concatenated into the SQL, so only a comma-separated list of column
			' names, each optionally followed by ASC or DESC, is accepted. "SuburbName DESC" or
			' "[SuburbName], [SuburbID]" pass. Anything with a quote, semicolon, dash, parenthesis
			' or further word does not.
			' The resulting ArgumentException still reaches the caller wrapped in an
			' ApplicationException.
			If (strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)) Then
				' Raised before any connection is opened, so a rejected sort never reaches the
				' database.
				Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
			End If
			' A null or empty sort expression passes the check and leaves out ORDER BY.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then sSQL &= " ORDER BY " & strOrderBy

			'   Create & open connection...
			Using cnCon As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)

				' The connection is opened only after the SQL text, sort included, is final.
				cnCon.Open()

				'   Create command that links to open connection...
				Using scCmd = New System.Data.SqlClient.SqlCommand(sSQL, cnCon)

					scCmd.CommandTimeout = 30
					scCmd.Parameters.AddRange(aspParams)

					'   Create data adapter that links to command...
					Using sdaDa = New System.Data.SqlClient.SqlDataAdapter(scCmd)

						'   Create table & fill it...
						dsxSuburbs = New clsDsxSuburbs()
						' With an ORDER BY present, the rows are added in the order the server
						' returns them, so the table's row order follows the sort.
						sdaDa.Fill(dsxSuburbs, "xSuburbs")

					End Using

				End Using

				cnCon.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			' The wrapped message carries the GetDataSet label for this method as well.
			Throw New System.ApplicationException("clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try

		Return dsxSuburbs

	End Function

#End Region

#End Region
#Region "      GetDataSet..."

#Region "         GetDataSet(lngSuburbID As Long) As clsDsxSuburbs"

	Friend Shared Function GetDataSet(ByVal lngSuburbID As Long) As clsDsxSuburbs

		Dim sSQL As String

		Dim dsxSuburbs As clsDsxSuburbs

		Try

			'   Get SQL command...
			sSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID"

			'   Create & open connection...
			Using cnCon As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)

				cnCon.Open()

				'   Create command that links to open connection...
				Using scCmd = New System.Data.SqlClient.SqlCommand(sSQL, cnCon)

					scCmd.CommandTimeout = 30
					' AddWithValue infers the parameter type from the Long argument, so the id is
					' sent as a bigint value.
					scCmd.Parameters.AddWithValue("@SuburbID", lngSuburbID)

					'   Create data adapter that links to command...
					Using sdaDa = New System.Data.SqlClient.SqlDataAdapter(scCmd)

						'   Create table & fill it...
						dsxSuburbs = New clsDsxSuburbs()
						' An id with no match is not an error; the returned dataset simply carries
						' no rows for it.
						sdaDa.Fill(dsxSuburbs, "xSuburbs")

					End Using

				End Using

				cnCon.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try

		Return dsxSuburbs

	End Function

#End Region
#Region "         GetDataSetSort(strOrderBy As String, lngSuburbID As Long) As clsDsxSuburbs"

	''' <summary>
	''' Works like GetDataSet(Long) with an optional sort. The sort text passes the same pattern
	''' check as GetDataSetLikeSort. A whitespace-only strOrderBy also matches the pattern and then
	''' adds no ORDER BY.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngSuburbID As Long) As clsDsxSuburbs

		Dim sSQL As String

		Dim dsxSuburbs As clsDsxSuburbs

		Try

			'   Get SQL command...
			If (strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)) Then
				' Thrown inside the Try, so it reaches the caller wrapped in an
				' ApplicationException like any other failure.
				Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
			End If
			' The sort text is appended after the fixed WHERE clause. Example: "[SuburbName] ASC"
			' yields "... WHERE [SuburbID] = @SuburbID ORDER BY [SuburbName] ASC".
			sSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			'   Create & open connection...
			Using cnCon As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)

				cnCon.Open()

				'   Create command that links to open connection...
				Using scCmd = New System.Data.SqlClient.SqlCommand(sSQL, cnCon)

					scCmd.CommandTimeout = 30
					' The id is bound the same way as in GetDataSet(Long); the sort text carries
					' no parameters.
					scCmd.Parameters.AddWithValue("@SuburbID", lngSuburbID)

					'   Create data adapter that links to command...
					Using sdaDa = New System.Data.SqlClient.SqlDataAdapter(scCmd)

						'   Create table & fill it...
						dsxSuburbs = New clsDsxSuburbs()
						sdaDa.Fill(dsxSuburbs, "xSuburbs")

					End Using

				End Using

				cnCon.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			' The wrapped message carries the GetDataSet label for this method as well.
			Throw New System.ApplicationException("clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try

		Return dsxSuburbs

	End Function

#End Region

#End Region
#Region "      GetRecord..."

#Region "         GetRecord(lngSuburbID As Long) As clsDsxSuburbs"

	''' <summary>
	''' Runs the same SQL, parameter and fill as GetDataSet(Long) and returns the same dataset. It
	''' differs only in the GetRecord label on errors.
	''' </summary>
	Friend Shared Function GetRecord(ByVal lngSuburbID As Long) As clsDsxSuburbs

		Dim sSQL As String

		Dim dsxSuburbs As clsDsxSuburbs

		Try

			'   Get SQL command...
			sSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID"

			'   Create & open connection...
			Using cnCon As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)

				cnCon.Open()

				'   Create command that links to open connection...
				Using scCmd = New System.Data.SqlClient.SqlCommand(sSQL, cnCon)

					scCmd.CommandTimeout = 30
					scCmd.Parameters.AddWithValue("@SuburbID", lngSuburbID)

					'   Create data adapter that links to command...
					Using sdaDa = New System.Data.SqlClient.SqlDataAdapter(scCmd)

						'   Create table & fill it...
						dsxSuburbs = New clsDsxSuburbs()
						sdaDa.Fill(dsxSuburbs, "xSuburbs")

					End Using

				End Using

				cnCon.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbxSuburbs.GetRecord: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try

		Return dsxSuburbs

	End Function

#End Region
#Region "         GetRecord(ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxSuburbs"

	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxSuburbs

		Dim sSQL As String
		Dim sWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)

		Dim dsxSuburbs As clsDsxSuburbs

		Try

			'   Build WHERE string...
			sSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each ParamX As System.Data.SqlClient.SqlParameter In aspParams
				If (Not ParamX.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & ParamX.ParameterName)
				End If
				' Trim strips '@' from both ends of the name, so "@SuburbID" becomes the bracketed
				' column [SuburbID].
				sWhere.Add("[" & ParamX.ParameterName.Trim(New Char(0 To 0) {"@"c}) & "] = " & ParamX.ParameterName)
			Next
			If (sWhere.Count > 0) Then sSQL &= " WHERE " & Join(sWhere.ToArray(), " AND ")

			'   Create & open connection...
			Using cnCon As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)

				cnCon.Open()

				'   Create command that links to open connection...
				Using scCmd = New System.Data.SqlClient.SqlCommand(sSQL, cnCon)

					scCmd.CommandTimeout = 30
					' Each placeholder written above is filled by the parameter of the same name
					' added here.
					scCmd.Parameters.AddRange(aspParams)

					'   Create data adapter that links to command...
					Using sdaDa = New System.Data.SqlClient.SqlDataAdapter(scCmd)

						'   Create table & fill it...
						dsxSuburbs = New clsDsxSuburbs()
						sdaDa.Fill(dsxSuburbs, "xSuburbs")

					End Using

				End Using

				cnCon.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			' The name check above also ends up here, wrapped with the GetRecord label.
			Throw New System.ApplicationException("clsDbxSuburbs.GetRecord: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try

		Return dsxSuburbs

	End Function

#End Region
#Region "         GetRecordLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxSuburbs"

	''' <summary>
	''' Builds the same SQL and returns the same result as GetDataSetLike, with string values
	''' matched by LIKE. Errors carry the GetRecord label.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxSuburbs

		Dim sSQL As String
		Dim sWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)

		Dim dsxSuburbs As clsDsxSuburbs

		Try

			'   Build WHERE string...
			sSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each ParamX As System.Data.SqlClient.SqlParameter In aspParams
				If (Not ParamX.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & ParamX.ParameterName)
				End If
				' String values become LIKE patterns; other values, Nothing included, use =.
				If (TypeOf ParamX.Value Is String) Then
					'   LIKE...
					sWhere.Add("[" & ParamX.ParameterName.Trim(New Char(0 To 0) {"@"c}) & "] LIKE " & ParamX.ParameterName)
				Else
					'   IS EQUAL TO...
					sWhere.Add("[" & ParamX.ParameterName.Trim(New Char(0 To 0) {"@"c}) & "] = " & ParamX.ParameterName)
				End If
			Next
			If (sWhere.Count > 0) Then sSQL &= " WHERE " & Join(sWhere.ToArray(), " AND ")

			'   Create & open connection...
			Using cnCon As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)

				cnCon.Open()

				'   Create command that links to open connection...
				Using scCmd = New System.Data.SqlClient.SqlCommand(sSQL, cnCon)

					scCmd.CommandTimeout = 30
					scCmd.Parameters.AddRange(aspParams)

					'   Create data adapter that links to command...
					Using sdaDa = New System.Data.SqlClient.SqlDataAdapter(scCmd)

						'   Create table & fill it...
						dsxSuburbs = New clsDsxSuburbs()
						' A pattern may match several rows, and all of them are added to the
						' dataset.
						sdaDa.Fill(dsxSuburbs, "xSuburbs")

					End Using

				End Using

				cnCon.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			' The wrapped message carries the GetRecord label.
			Throw New System.ApplicationException("clsDbxSuburbs.GetRecord: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try

		Return dsxSuburbs

	End Function

#End Region

#End Region
#Region "      GetDataRow..."

#Region "         GetDataRow(scConnection As SqlClient.SqlConnection) As clsDrxSuburbs"

	''' <summary>
	''' Runs an unfiltered SELECT on the caller's connection and returns only the first row
	''' received, or Nothing when the table is empty. With no ORDER BY, the server does not fix
	''' which row comes first.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDrxSuburbs

		Dim sSQL As String

		Dim drRow As clsDrxSuburbs = Nothing

		Try

			'   Get SQL command...
			sSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

			'   Create command that links to open connection...
			Using scCmd = New System.Data.SqlClient.SqlCommand(sSQL, scConnection)

				' No connection is created here; the command runs on scConnection as given.
				scCmd.CommandTimeout = 30

				'   Create data adapter that links to command...
				Using sdaDa = New System.Data.SqlClient.SqlDataAdapter(scCmd)

					'   Create table & fill it...
					Using dtTable = New clsDtxSuburbs()
						' Fill opens scConnection itself if it is closed and closes it again
						' afterwards. An already open connection is left open, so the caller keeps
						' ownership either way.
						sdaDa.Fill(dtTable)
						' With zero rows, drRow keeps its initial Nothing, and that is what the
						' caller gets back.
						If (dtTable.Rows.Count > 0) Then
							' The cast expects clsDtxSuburbs to produce rows of type
							' clsDrxSuburbs; any InvalidCastException is wrapped by the handler
							' below.
							drRow = DirectCast(dtTable.Rows(0), clsDrxSuburbs)
						End If
					End Using

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort passes through unwrapped.
			Throw
		Catch ex As System.Exception
			' Other failures, including a connection the adapter cannot open, come back wrapped
			' with the GetDataRow label.
			Throw New System.ApplicationException("clsDbxSuburbs.GetDataRow: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try

		' Nothing here means no row was found; errors never return Nothing, because they throw.
		Return drRow

	End Function

#End Region
#Region "         GetDataRow(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxSuburbs"

	''' <summary>
	''' Applies the equality filter of GetRecord(ParamArray) on the caller's connection and returns
	''' the first matching row or Nothing. With no parameters it behaves like
	''' GetDataRow(scConnection).
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrxSuburbs

		Dim sSQL As String
		Dim sWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)

		Dim drRow As clsDrxSuburbs = Nothing

		Try

			'   Build WHERE string...
			sSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each ParamX As System.Data.SqlClient.SqlParameter In aspParams
				If (Not ParamX.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & ParamX.ParameterName)
				End If
				' Every clause uses =, whatever the value type.
				sWhere.Add("[" & ParamX.ParameterName.Trim(New Char(0 To 0) {"@"c}) & "] = " & ParamX.ParameterName)
			Next
			If (sWhere.Count > 0) Then sSQL &= " WHERE " & Join(sWhere.ToArray(), " AND ")

			'   Create command that links to open connection...
			Using scCmd = New System.Data.SqlClient.SqlCommand(sSQL, scConnection)

				scCmd.CommandTimeout = 30
				' The caller's parameters supply the values for the placeholders built above.
				scCmd.Parameters.AddRange(aspParams)

				'   Create data adapter that links to command...
				Using sdaDa = New System.Data.SqlClient.SqlDataAdapter(scCmd)

					'   Create table & fill it...
					Using dtTable = New clsDtxSuburbs()
						sdaDa.Fill(dtTable)
						' Only the first matching row is returned; any further matches are
						' discarded.
						If (dtTable.Rows.Count > 0) Then
							drRow = DirectCast(dtTable.Rows(0), clsDrxSuburbs)
						End If
					End Using

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			' The '@' check above also surfaces here, wrapped with the GetDataRow label.
			Throw New System.ApplicationException("clsDbxSuburbs.GetDataRow: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try

		Return drRow

	End Function

#End Region
#Region "         GetDataRowLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxSuburbs"

	''' <summary>
	''' Applies the LIKE/= filter of GetDataSetLike on the caller's connection and returns the first
	''' matching row or Nothing. A pattern such as "Nor%" may match several suburbs, and only the
	''' first one received is kept.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrxSuburbs

		Dim sSQL As String
		Dim sWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)

		Dim drRow As clsDrxSuburbs = Nothing

		Try

			'   Build WHERE string...
			sSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each ParamX As System.Data.SqlClient.SqlParameter In aspParams
				If (Not ParamX.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & ParamX.ParameterName)
				End If
				' String values become LIKE patterns; other values, Nothing included, use =.
				If (TypeOf ParamX.Value Is String) Then
					'   LIKE...
					sWhere.Add("[" & ParamX.ParameterName.Trim(New Char(0 To 0) {"@"c}) & "] LIKE " & ParamX.ParameterName)
				Else
					'   IS EQUAL TO...
					sWhere.Add("[" & ParamX.ParameterName.Trim(New Char(0 To 0) {"@"c}) & "] = " & ParamX.ParameterName)
				End If
			Next
			If (sWhere.Count > 0) Then sSQL &= " WHERE " & Join(sWhere.ToArray(), " AND ")

			'   Create command that links to open connection...
			Using scCmd = New System.Data.SqlClient.SqlCommand(sSQL, scConnection)

				scCmd.CommandTimeout = 30
				scCmd.Parameters.AddRange(aspParams)

				'   Create data adapter that links to command...
				Using sdaDa = New System.Data.SqlClient.SqlDataAdapter(scCmd)

					'   Create table & fill it...
					Using dtTable = New clsDtxSuburbs()
						' Fill opens and closes scConnection only if it arrived closed.
						sdaDa.Fill(dtTable)
						If (dtTable.Rows.Count > 0) Then
							' Which match comes first is left to the server, since no ORDER BY is
							' sent.
							drRow = DirectCast(dtTable.Rows(0), clsDrxSuburbs)
						End If
					End Using

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			' The wrapped message carries the GetDataRow label for this method as well.
			Throw New System.ApplicationException("clsDbxSuburbs.GetDataRow: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try

		Return drRow

	End Function

#End Region
#Region "         GetDataRow(scConnection As SqlClient.SqlConnection, lngSuburbID As Long) As clsDrxSuburbs"

	''' <summary>
	''' Returns the row whose SuburbID equals lngSuburbID, fetched on the caller's connection, or
	''' Nothing when no row has that id.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngSuburbID As Long) As clsDrxSuburbs

		Dim sSQL As String

		Dim drRow As clsDrxSuburbs = Nothing

		Try

			'   Get SQL command...
			sSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID"

			'   Create command that links to open connection...
			Using scCmd = New System.Data.SqlClient.SqlCommand(sSQL, scConnection)

				scCmd.CommandTimeout = 30
				' Bound as bigint from the Long argument, as in GetDataSet(Long).
				scCmd.Parameters.AddWithValue("@SuburbID", lngSuburbID)

				'   Create data adapter that links to command...
				Using sdaDa = New System.Data.SqlClient.SqlDataAdapter(scCmd)

					'   Create table & fill it...
					Using dtTable = New clsDtxSuburbs()
						' Fill opens and closes scConnection only if it arrived closed.
						sdaDa.Fill(dtTable)
						If (dtTable.Rows.Count > 0) Then
							' Only the first row is taken if the id occurs more than once.
							drRow = DirectCast(dtTable.Rows(0), clsDrxSuburbs)
						End If
					End Using

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			' Failures come back wrapped with the GetDataRow label.
			Throw New System.ApplicationException("clsDbxSuburbs.GetDataRow: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try

		Return drRow

	End Function

#End Region

#End Region
#Region "      GetDataTable..."

#Region "         GetDataTable(scConnection As SqlClient.SqlConnection) As clsDtxSuburbs"

	''' <summary>
	''' Returns every xSuburbs row in a new clsDtxSuburbs, read over the caller's connection.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDtxSuburbs

		Dim sSQL As String

		Dim dtTable As clsDtxSuburbs

		Try

			'   Get SQL command...
			sSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"

			'   Create command that links to open connection...
			Using scCmd = New System.Data.SqlClient.SqlCommand(sSQL, scConnection)

				' The command borrows scConnection; disposing the command at End Using does not
				' close the connection.
				scCmd.CommandTimeout = 30

				'   Create data adapter that links to command...
				Using sdaDa = New System.Data.SqlClient.SqlDataAdapter(scCmd)

					'   Create table & fill it...
					dtTable = New clsDtxSuburbs()
					' An empty table is returned as a table with zero rows, not as Nothing.
					sdaDa.Fill(dtTable)

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			' Failures come back wrapped with the GetDataTable label.
			Throw New System.ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try

		Return dtTable

	End Function

#End Region
#Region "         GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection) As clsDtxSuburbs"

	''' <summary>
	''' Returns the whole table over the caller's connection, sorted when strOrderBy passes the same
	''' pattern check as GetDataSetLikeSort.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDtxSuburbs

		Dim sSQL As String

		Dim dtTable As clsDtxSuburbs

		Try

			'   Get SQL command...
			If (strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)) Then
				' Raised before the command is created, and wrapped by the handler below.
				Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
			End If
			' A null or empty strOrderBy leaves out ORDER BY.
			sSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			'   Create command that links to open connection...
			Using scCmd = New System.Data.SqlClient.SqlCommand(sSQL, scConnection)

				' The sort text is already part of sSQL when the command is created.
				scCmd.CommandTimeout = 30

				'   Create data adapter that links to command...
				Using sdaDa = New System.Data.SqlClient.SqlDataAdapter(scCmd)

					'   Create table & fill it...
					dtTable = New clsDtxSuburbs()
					' Rows are added in the order the server returns them, so a sort carries
					' through to the table.
					sdaDa.Fill(dtTable)

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try

		Return dtTable

	End Function

#End Region
#Region "         GetDataTable(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxSuburbs"

	''' <summary>
	''' Returns all rows matching every parameter by =, over the caller's connection. With no
	''' parameters it returns the whole table, like GetDataTable(scConnection).
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtxSuburbs

		Dim sSQL As String
		Dim sWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)

		Dim dtTable As clsDtxSuburbs

		Try

			'   Build WHERE string...
			sSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each ParamX As System.Data.SqlClient.SqlParameter In aspParams
				If (Not ParamX.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & ParamX.ParameterName)
				End If
				' The parameter name without '@' becomes the column name; a name that is not a
				' column makes the server reject the query.
				sWhere.Add("[" & ParamX.ParameterName.Trim(New Char(0 To 0) {"@"c}) & "] = " & ParamX.ParameterName)
			Next
			If (sWhere.Count > 0) Then sSQL &= " WHERE " & Join(sWhere.ToArray(), " AND ")

			'   Create command that links to open connection...
			Using scCmd = New System.Data.SqlClient.SqlCommand(sSQL, scConnection)

				scCmd.CommandTimeout = 30
				' The caller's parameters supply the values for the placeholders built above.
				scCmd.Parameters.AddRange(aspParams)

				'   Create data adapter that links to command...
				Using sdaDa = New System.Data.SqlClient.SqlDataAdapter(scCmd)

					'   Create table & fill it...
					dtTable = New clsDtxSuburbs()
					' No matches give a table with zero rows.
					sdaDa.Fill(dtTable)

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try

		Return dtTable

	End Function

#End Region
#Region "         GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxSuburbs"

	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtxSuburbs

		Dim sSQL As String
		Dim sWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)

		Dim dtTable As clsDtxSuburbs

		Try

			'   Build WHERE & ORDER BY strings...
			sSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each ParamX As System.Data.SqlClient.SqlParameter In aspParams
				If (Not ParamX.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & ParamX.ParameterName)
				End If
				sWhere.Add("[" & ParamX.ParameterName.Trim(New Char(0 To 0) {"@"c}) & "] = " & ParamX.ParameterName)
			Next
			If (sWhere.Count > 0) Then sSQL &= " WHERE " & Join(sWhere.ToArray(), " AND ")
			' Checked after the WHERE clause is built, so a parameter name without '@' is reported
			' before a bad sort.
			If (strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)) Then
				Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
			End If
			' ORDER BY must follow WHERE in the statement, which is why the sort is appended last.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then sSQL &= " ORDER BY " & strOrderBy

			'   Create command that links to open connection...
			Using scCmd = New System.Data.SqlClient.SqlCommand(sSQL, scConnection)

				scCmd.CommandTimeout = 30
				scCmd.Parameters.AddRange(aspParams)

				'   Create data adapter that links to command...
				Using sdaDa = New System.Data.SqlClient.SqlDataAdapter(scCmd)

					'   Create table & fill it...
					dtTable = New clsDtxSuburbs()
					' Fill opens and closes scConnection only if it arrived closed.
					sdaDa.Fill(dtTable)

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			Throw New System.ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try

		Return dtTable

	End Function

#End Region
#Region "         GetDataTableLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxSuburbs"

	''' <summary>
	''' Returns all rows matching every parameter over the caller's connection. Strings are compared
	''' with LIKE and other values with =, as in GetDataSetLike.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtxSuburbs

		Dim sSQL As String
		Dim sWhere As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)

		Dim dtTable As clsDtxSuburbs

		Try

			'   Build WHERE string...
			sSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each ParamX As System.Data.SqlClient.SqlParameter In aspParams
				If (Not ParamX.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & ParamX.ParameterName)
				End If
				' String values become LIKE patterns, so "Nor%" selects every name that begins
				' with Nor.
				If (TypeOf ParamX.Value Is String) Then
					'   LIKE...
					sWhere.Add("[" & ParamX.ParameterName.Trim(New Char(0 To 0) {"@"c}) & "] LIKE " & ParamX.ParameterName)
				Else
					'   IS EQUAL TO...
					sWhere.Add("[" & ParamX.ParameterName.Trim(New Char(0 To 0) {"@"c}) & "] = " & ParamX.ParameterName)
				End If
			Next
			If (sWhere.Count > 0) Then sSQL &= " WHERE " & Join(sWhere.ToArray(), " AND ")

			'   Create command that links to open connection...
			Using scCmd = New System.Data.SqlClient.SqlCommand(sSQL, scConnection)

				scCmd.CommandTimeout = 30
				scCmd.Parameters.AddRange(aspParams)

				'   Create data adapter that links to command...
				Using sdaDa = New System.Data.SqlClient.SqlDataAdapter(scCmd)

					'   Create table & fill it...
					dtTable = New clsDtxSuburbs()
					' All matching rows are kept, unlike GetDataRowLike, which keeps only the
					' first.
					sdaDa.Fill(dtTable)

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As System.Exception
			' Failures come back wrapped with the GetDataTable label.
			Throw New System.ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try

		Return dtTable

	End Function

#End Region

#End Region

	#End Region

End Class
