' Reads rows from the xSuburbs table (columns SuburbID and SuburbName) through shared functions
' that each build a SELECT, run it with a SqlDataAdapter on the caller's connection and
' transaction, and return a clsDrxSuburbs row, a clsDtxSuburbs table or a clsDsxSuburbs data set.
' The parameter-array variants turn each SqlParameter name into a column filter joined with AND.
' The Like variants use LIKE for string values. The Sort variants append ORDER BY after
' CheckOrderBy has matched the sort text against a column-list pattern. No state is shared: each
' call creates and disposes its own command and adapter, and any failure other than a thread abort
' comes back as a wrapping ApplicationException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxSuburbs

#Region " Retrieve Methods "

	'=========================================================
	Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
		' Null, empty or all-whitespace input means no sort; the callers test the same condition
		' before adding ORDER BY, so nothing is appended in that case.
		If String.IsNullOrWhiteSpace(strOrderBy) Then Return
		' Accepts only a comma-separated list of names made of word characters, square brackets
		' and dots, each optionally followed by ASC or DESC in any case. "[SuburbName] desc,
		' SuburbID" matches, while "SuburbName; SELECT 1" fails on the semicolon and
		' "LEN(SuburbName)" fails on the parentheses. The sort text is concatenated into the SQL
		' verbatim, so this pattern is the only check on its content.
		If Not Regex.IsMatch(strOrderBy, "^\s*[\[\]\w\.]+(\s+(ASC|DESC))?\s*(,\s*[\[\]\w\.]+(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
			' Callers run this inside their own Try block, so this exception reaches their caller
			' wrapped in a second ApplicationException.
			Throw New ApplicationException("Invalid sort order: " & strOrderBy)
		End If
	End Sub

	'=========================================================
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngSuburbID As Long) As clsDrxSuburbs
		' Stays Nothing when no row has the given ID, so callers must test for Nothing rather than
		' expect an exception.
		Dim drxSuburb As clsDrxSuburbs = Nothing

		Try
			Const strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID"

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Long argument, giving a bigint
				' parameter.
				cmdSelect.Parameters.AddWithValue("@SuburbID", lngSuburbID)
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					Using dtxSuburbs As New clsDtxSuburbs
						' Fill opens the connection if it is closed and closes it again
						' afterwards; an already open connection, which a transaction requires, is
						' left open.
						daAdapter.Fill(dtxSuburbs)
						If dtxSuburbs.Rows.Count > 0 Then
							' Only the first row is taken; the cast relies on clsDtxSuburbs
							' producing its rows as clsDrxSuburbs.
							drxSuburb = DirectCast(dtxSuburbs.Rows(0), clsDrxSuburbs)
						End If
					End Using
				End Using
			End Using

		Catch exSQL As System.Threading.ThreadAbortException
			' A thread abort is rethrown as is, so the wrapper below does not disguise it as a
			' data error.
			Throw
		Catch exAny As Exception
			' Every other exception, including SQL errors, timeouts and connection failures, is
			' wrapped with a method name and the original message, and kept as InnerException.
			Throw New ApplicationException("clsDbxSuburbs.GetDataRow: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

		Return drxSuburb
	End Function

	'=========================================================
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtxSuburbs
		Dim dtxSuburbs As clsDtxSuburbs

		Try
			' No filter and no ORDER BY, so the row order is whatever the server returns.
			Const strSQL As String =	"SELECT " & _
														"[SuburbID], " & _
														"[SuburbName] " & _
														"FROM [xSuburbs]"

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				' 30 seconds, the same limit every query in this class uses.
				cmdSelect.CommandTimeout = 30
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					dtxSuburbs = New clsDtxSuburbs
					daAdapter.Fill(dtxSuburbs)
				End Using
			End Using

		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch exAny As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

		' Always a new table, empty when xSuburbs has no rows; it is never Nothing on return
		' because any failure throws first.
		Return dtxSuburbs
	End Function

	'=========================================================
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtxSuburbs
		Dim dtxSuburbs As clsDtxSuburbs

		Try
			' Validated before the SQL is built, so a rejected sort string never reaches the
			' server; its error is wrapped by the Catch below.
			CheckOrderBy(strOrderBy)
			' The space after [xSuburbs] separates the table name from ORDER BY; "SuburbName DESC"
			' gives "... FROM [xSuburbs] ORDER BY SuburbName DESC", and with no sort the statement
			' simply ends in that space.
			Dim strSQL As String =	"SELECT " & _
														"[SuburbID], " & _
														"[SuburbName] " & _
														"FROM [xSuburbs] " & _
														If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					dtxSuburbs = New clsDtxSuburbs
					daAdapter.Fill(dtxSuburbs)
				End Using
			End Using

		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch exAny As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

		Return dtxSuburbs
	End Function

	'=========================================================
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtxSuburbs
		Dim dtxSuburbs As clsDtxSuburbs

		Try
			' Holds one condition per parameter; an empty parameter array leaves it empty, and the
			' query then returns every row.
			Dim strWhereList As New List(Of String)
      Dim strSQL As String =	"SELECT " & _
                              "[SuburbID], " & _
                              "[SuburbName] " & _
                              "FROM [xSuburbs]"

      For Each spParam As SqlParameter In aspParams
        ' Each name serves both as the SQL placeholder and, without its '@', as the column name,
        ' so it must start with '@'. This check runs inside the Try, so its error is wrapped again
        ' below.
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' A parameter named "@SuburbName" adds "[SuburbName] = @SuburbName". Trim removes '@' from
        ' both ends, and the column part is not checked against the table, so an unknown name only
        ' fails when the server runs the query.
        strWhereList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next

      If strWhereList.Count > 0 Then
        ' Parameters @SuburbID and @SuburbName give " WHERE [SuburbID] = @SuburbID AND
        ' [SuburbName] = @SuburbName", so a row must satisfy every condition.
        strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")
      End If

      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        ' The caller's parameter objects are attached to this command as they are and supply the
        ' values for the placeholders built above.
        cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					dtxSuburbs = New clsDtxSuburbs
					daAdapter.Fill(dtxSuburbs)
				End Using
			End Using


		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch exAny As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

    Return dtxSuburbs
  End Function

	'=========================================================
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtxSuburbs
		Dim dtxSuburbs As clsDtxSuburbs

		Try
			Dim strWhereList As New List(Of String)
      Dim strSQL As String =	"SELECT " & _
                              "[SuburbID], " & _
                              "[SuburbName] " & _
                              "FROM [xSuburbs]"

      ' Same WHERE construction as the unsorted parameter version; a name without '@' is reported
      ' before any sort problem.
      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        strWhereList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next

      If strWhereList.Count > 0 Then
        strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")
      End If

      ' Checked only after the WHERE clause exists, because ORDER BY must follow WHERE in the
      ' statement.
      CheckOrderBy(strOrderBy)
      ' Appended with a leading space because the statement built so far has no trailing one.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					dtxSuburbs = New clsDtxSuburbs
					daAdapter.Fill(dtxSuburbs)
				End Using
			End Using


		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch exAny As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

    Return dtxSuburbs
  End Function

	'=========================================================
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtxSuburbs
		Dim dtxSuburbs As clsDtxSuburbs

		Try
			Dim strWhereList As New List(Of String)
      Dim strSQL As String =	"SELECT " & _
                              "[SuburbID], " & _
                              "[SuburbName] " & _
                              "FROM [xSuburbs]"

      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' A String value is matched with LIKE, so '%' and '_' in it act as wildcards:
        ' "@SuburbName" with value "North%" adds "[SuburbName] LIKE @SuburbName" and matches names
        ' starting with North. A string without wildcards behaves like an equality test.
        If TypeOf spParam.Value Is String Then
          strWhereList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          ' Any other value, including a number or DBNull, gets the same exact equality test as
          ' GetDataTable with parameters.
          strWhereList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Conditions are still joined with AND, so a LIKE test and an equality test must both hold
      ' for a row.
      If strWhereList.Count > 0 Then
        strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")
      End If

      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					dtxSuburbs = New clsDtxSuburbs
					daAdapter.Fill(dtxSuburbs)
				End Using
			End Using


		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch exAny As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

    Return dtxSuburbs
  End Function

	'=========================================================
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtxSuburbs
		Dim dtxSuburbs As clsDtxSuburbs

		Try
			Dim strWhereList As New List(Of String)
      Dim strSQL As String =	"SELECT " & _
                              "[SuburbID], " & _
                              "[SuburbName] " & _
                              "FROM [xSuburbs]"

      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Same LIKE-or-equality choice as GetDataTableLike, decided per parameter by the runtime
        ' type of its Value.
        If TypeOf spParam.Value Is String Then
          strWhereList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          strWhereList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next

      If strWhereList.Count > 0 Then
        strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")
      End If

      ' Sort validation follows the parameter loop, as in GetDataTableSort with parameters, so
      ' ORDER BY lands after WHERE.
      CheckOrderBy(strOrderBy)
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					dtxSuburbs = New clsDtxSuburbs
					daAdapter.Fill(dtxSuburbs)
				End Using
			End Using


		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch exAny As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

    Return dtxSuburbs
  End Function

	'=========================================================
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,	ByVal lngSuburbID As Long) As clsDtxSuburbs
		Dim dtxSuburbs As clsDtxSuburbs

		Try
			' Unlike GetDataRow, this returns the whole table, which is empty rather than Nothing
			' when no row has the ID.
			Const strSQL As String =	"SELECT " & _
														"[SuburbID], " & _
														"[SuburbName] " & _
														"FROM [xSuburbs] "											& _
														"WHERE [SuburbID] = @SuburbID"

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@SuburbID", lngSuburbID)
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					dtxSuburbs = New clsDtxSuburbs
					daAdapter.Fill(dtxSuburbs)
				End Using
			End Using

		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch exAny As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

		Return dtxSuburbs
	End Function

	'=========================================================
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,	ByVal lngSuburbID As Long) As clsDtxSuburbs
		Dim dtxSuburbs As clsDtxSuburbs

		Try
			' The sort is checked first, so a rejected sort string throws before the connection is
			' used.
			CheckOrderBy(strOrderBy)
			' The space after @SuburbID separates it from ORDER BY; the ID filter is fixed and the
			' sort only orders its matches.
			Dim strSQL As String =	"SELECT " & _
														"[SuburbID], " & _
														"[SuburbName] " & _
														"FROM [xSuburbs] "											& _
														"WHERE [SuburbID] = @SuburbID " & _
														If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@SuburbID", lngSuburbID)
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					dtxSuburbs = New clsDtxSuburbs
					daAdapter.Fill(dtxSuburbs)
				End Using
			End Using

		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch exAny As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataTable: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

		Return dtxSuburbs
	End Function

	'=========================================================
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsxSuburbs
		Dim dsxSuburbs As clsDsxSuburbs

		Try
			' Same statement as the unfiltered GetDataTable, but the rows go into a clsDsxSuburbs
			' data set.
			Const strSQL As String =	"SELECT " & _
														"[SuburbID], " & _
														"[SuburbName] " & _
														"FROM [xSuburbs]"

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					dsxSuburbs = New clsDsxSuburbs
					' With a table name, Fill puts the rows into the set's table named xSuburbs,
					' creating that table if the set has none by that name.
					daAdapter.Fill(dsxSuburbs, "xSuburbs")
				End Using
			End Using

		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch exAny As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

		Return dsxSuburbs
	End Function

	'=========================================================
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsxSuburbs
		Dim dsxSuburbs As clsDsxSuburbs

		Try
			' Same sort handling as GetDataTableSort: validated before the SQL is built, and
			' omitted when blank.
			CheckOrderBy(strOrderBy)
			Dim strSQL As String =	"SELECT " & _
														"[SuburbID], " & _
														"[SuburbName] " & _
														"FROM [xSuburbs] " & _
														If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					dsxSuburbs = New clsDsxSuburbs
					daAdapter.Fill(dsxSuburbs, "xSuburbs")
				End Using
			End Using

		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch exAny As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

		Return dsxSuburbs
	End Function

	'=========================================================
	Friend Shared Function	GetDataSet(ByVal scConnection As SqlConnection,	ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxSuburbs
		Dim dsxSuburbs As clsDsxSuburbs

		Try

			' Builds the WHERE clause as GetDataTable with parameters does: one equality per
			' parameter, joined with AND, none for an empty array.
			Dim strWhereList As New List(Of String)
      Dim strSQL As String =	"SELECT " & _
                              "[SuburbID], " & _
                              "[SuburbName] " & _
                              "FROM [xSuburbs]"

      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        strWhereList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next

      If strWhereList.Count > 0 Then
        strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")
      End If

      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					dsxSuburbs = New clsDsxSuburbs
					' Fills the set's xSuburbs table, as the parameterless GetDataSet does.
					daAdapter.Fill(dsxSuburbs, "xSuburbs")
				End Using
			End Using


		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch exAny As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

    Return dsxSuburbs
  End Function

	'=========================================================
	Friend Shared Function	GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxSuburbs
		Dim dsxSuburbs As clsDsxSuburbs

		Try

			Dim strWhereList As New List(Of String)
      Dim strSQL As String =	"SELECT " & _
                              "[SuburbID], " & _
                              "[SuburbName] " & _
                              "FROM [xSuburbs]"

      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        strWhereList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next

      If strWhereList.Count > 0 Then
        strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")
      End If

      ' Validated after the WHERE clause is built, then appended last.
      CheckOrderBy(strOrderBy)
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					dsxSuburbs = New clsDsxSuburbs
					daAdapter.Fill(dsxSuburbs, "xSuburbs")
				End Using
			End Using


		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch exAny As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

    Return dsxSuburbs
  End Function

	'=========================================================
	Friend Shared Function	GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxSuburbs
		Dim dsxSuburbs As clsDsxSuburbs

		Try

			Dim strWhereList As New List(Of String)
      Dim strSQL As String =	"SELECT " & _
                              "[SuburbID], " & _
                              "[SuburbName] " & _
                              "FROM [xSuburbs]"

      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' String values give LIKE and all others give equality, as in GetDataTableLike.
        If TypeOf spParam.Value Is String Then
          strWhereList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          strWhereList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next

      If strWhereList.Count > 0 Then
        strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")
      End If

      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					dsxSuburbs = New clsDsxSuburbs
					daAdapter.Fill(dsxSuburbs, "xSuburbs")
				End Using
			End Using


		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch exAny As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

    Return dsxSuburbs
  End Function

	'=========================================================
	Friend Shared Function	GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxSuburbs
		Dim dsxSuburbs As clsDsxSuburbs

		Try

			Dim strWhereList As New List(Of String)
      Dim strSQL As String =	"SELECT " & _
                              "[SuburbID], " & _
                              "[SuburbName] " & _
                              "FROM [xSuburbs]"

      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Same LIKE-or-equality rule; ORDER BY is appended after the combined WHERE clause below.
        If TypeOf spParam.Value Is String Then
          strWhereList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          strWhereList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next

      If strWhereList.Count > 0 Then
        strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")
      End If

      CheckOrderBy(strOrderBy)
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

      Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					dsxSuburbs = New clsDsxSuburbs
					daAdapter.Fill(dsxSuburbs, "xSuburbs")
				End Using
			End Using


		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch exAny As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

    Return dsxSuburbs
  End Function

	'=========================================================
	Friend Shared Function	GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,	ByVal lngSuburbID As Long) As clsDsxSuburbs
		Dim dsxSuburbs As clsDsxSuburbs

		Try
			' Fixed ID filter; an unknown ID leaves the returned set's xSuburbs table empty.
			Const strSQL As String =	"SELECT " & _
														"[SuburbID], " & _
														"[SuburbName] " & _
														"FROM [xSuburbs] "											& _
														"WHERE [SuburbID] = @SuburbID"

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@SuburbID", lngSuburbID)
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					dsxSuburbs = New clsDsxSuburbs
					daAdapter.Fill(dsxSuburbs, "xSuburbs")
				End Using
			End Using

		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch exAny As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetDataSet: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

		Return dsxSuburbs
	End Function

	'=========================================================
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngSuburbID As Long) As clsDsxSuburbs
		Dim dsxSuburbs As clsDsxSuburbs

		Try
			' Same query and result as GetDataSet with an ID; only the method name in the error
			' message differs.
			Const strSQL As String =	"SELECT " & _
														"[SuburbID], " & _
														"[SuburbName] " & _
														"FROM [xSuburbs] "											& _
														"WHERE [SuburbID] = @SuburbID"

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@SuburbID", lngSuburbID)
				Using daAdapter As New SqlDataAdapter(cmdSelect)
					dsxSuburbs = New clsDsxSuburbs
					daAdapter.Fill(dsxSuburbs, "xSuburbs")
				End Using
			End Using

		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch exAny As Exception
			Throw New ApplicationException("clsDbxSuburbs.GetRecord: Error retrieving data from table ""xSuburbs"": " & exAny.Message, exAny)

		End Try

		' A missing record shows up as an empty xSuburbs table in the returned set, not as
		' Nothing.
		Return dsxSuburbs
	End Function

#End Region

End Class
