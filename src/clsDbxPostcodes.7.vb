' Reads and deletes rows of the xPostcodes table through SqlClient, and filters rows already
' loaded into a typed table. The Fill variants run a SELECT of PostcodeID and PostcodeNumber into
' a DataSet table named xPostcodes. They filter by one ID, load the whole table, or build a WHERE
' clause from caller-supplied SqlParameter objects, whose names minus the @ are taken as column
' names; the Sort variants also append a raw ORDER BY. The Delete variants build their DELETE the
' same ways, on a caller-owned connection (optionally in a transaction) or on a new one opened
' from g_strConnectionString. The Param functions build the parameters those methods expect, and
' the two lookups turn the same parameters into a DataTable.Select expression instead of SQL.
' Every method with a Try block rethrows failures other than ThreadAbortException as an
' ApplicationException that keeps the original as its InnerException.
Partial Friend NotInheritable Class clsDbxPostcodes

#Region "Fill"

	''' <summary>
	''' Retrieve a DataSet of filtered data from the xPostcodes database table within the Aurora database.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngPostcodeID As Long)
		' The command carries no transaction, so this overload suits a connection without a
		' pending one. SqlDataAdapter.Fill opens a closed connection itself and closes it
		' afterwards, but leaves an already open connection open.
		Try
			' Only rows whose PostcodeID equals the argument are loaded; an ID with no row adds
			' nothing and raises no error.
			Const strSql As String = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes] WHERE [PostcodeID] = @PostcodeID"
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				' Seconds the server may spend on the statement before SqlClient stops waiting;
				' every command in this class uses the same 30.
				scCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Long, giving BigInt, the same type
				' ParamPostcodeID sets explicitly.
				scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' Fill puts rows into the DataSet table named xPostcodes and creates that
					' table on first use. A second call on the same DataSet adds to the existing
					' table rather than replacing it, and merges by key if the table has a primary
					' key.
					sdaDataAdapter.Fill(dsDataSet, "xPostcodes")
				End Using
			End Using
        Catch exThread As Threading.ThreadAbortException
            ' Rethrowing here keeps a thread abort out of the wrapping below, so callers see the
            ' abort itself and not an ApplicationException.
            Throw
        Catch ex As Exception
			' Any other failure, such as a timeout or an SQL error, becomes an
			' ApplicationException whose message names the table, with the original kept as
			' InnerException.
			Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Retrieve a DataSet of filtered data from the xPostcodes database table within the Aurora database.
	''' </summary>
	''' <param name="strOrderBy">Fields to sort data by, separated with commas.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngPostcodeID As Long)
		' Same query as the Fill by ID, with a caller-chosen sort order added to the text.
		Try
			' strOrderBy is appended as SQL text, not passed as a parameter. It must be a list of
			' column names, optionally with ASC or DESC. An empty string leaves out ORDER BY, so
			' the rows come back unsorted.
			Const strSql As String = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes] WHERE [PostcodeID] = @PostcodeID"
			' A Nothing or whitespace-only strOrderBy also counts as empty. Passing
			' "PostcodeNumber DESC" gives ... WHERE [PostcodeID] = @PostcodeID ORDER BY
			' PostcodeNumber DESC.
			Using scCommand As New SqlClient.SqlCommand(strSql & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy), scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "xPostcodes")
				End Using
			End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Loads every row of xPostcodes with no filter. The command names stTransaction because
	''' SqlClient requires a command on a connection with a pending transaction to carry that
	''' transaction; Nothing works when there is none.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		Try
			Const strSql As String = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' Rows are appended to the xPostcodes table already in dsDataSet, so calling
					' this after a filtered Fill adds the rest of the table to it.
					sdaDataAdapter.Fill(dsDataSet, "xPostcodes")
				End Using
			End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		Try
			Const strSql As String = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"
			' With no WHERE, the ORDER BY follows the bare SELECT directly, e.g. ... FROM
			' [xPostcodes] ORDER BY PostcodeID.
			Using scCommand As New SqlClient.SqlCommand(strSql & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy), scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "xPostcodes")
				End Using
			End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Retrieve a DataSet of filtered data from the xPostcodes database table within the Aurora database.
	''' This Fill is filtered on exact matches of all given fields.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSql As String
			Dim aslParams As List(Of String) = New List(Of String)
			strSql = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			' Each parameter name doubles as a column name: "@PostcodeNumber" yields
			' [PostcodeNumber] = @PostcodeNumber. A name that is not a column of xPostcodes
			' therefore fails on the server and comes back wrapped.
			For Each spParam As SqlClient.SqlParameter In aspParams
				' Without the leading @, the generated text would compare a column to an
				' undeclared name, so such a name is refused before any SQL is sent.
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " +  spParam.ParameterName)
				' Trim strips @ from both ends of the name, and the brackets let the column name
				' contain spaces or reserved words.
				aslParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			' With no parameters the WHERE is left out and the whole table is loaded. With
			' ParamPostcodeID(7) and ParamPostcodeNumber("2000") the clause is [PostcodeID] =
			' @PostcodeID AND [PostcodeNumber] = @PostcodeNumber.
			If aslParams.Count > 0 Then
                strSql += " WHERE " + String.Join(" AND ", aslParams.ToArray())
			End If

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' The same parameter objects supply the values and SQL types for the placeholders
				' named in the WHERE text. They bind by name, so their order need not match the
				' order of the conditions.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "xPostcodes")
				End Using
			End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Retrieve a DataSet of filtered data from the xPostcodes database table within the Aurora database.
	''' This Fill is filtered on exact matches of all given fields.
	''' </summary>
	''' <param name="strOrderBy">Fields to sort data by, separated with commas.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSql As String
			Dim aslParams As List(Of String) = New List(Of String)
			strSql = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " +  spParam.ParameterName)
				aslParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			If aslParams.Count > 0 Then
                strSql += " WHERE " + String.Join(" AND ", aslParams.ToArray())
			End If
			' strOrderBy goes in as raw SQL text; an empty one leaves out ORDER BY.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql += " ORDER BY " + strOrderBy

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "xPostcodes")
				End Using
			End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Retrieve a DataSet of filtered data from the xPostcodes database table within the Aurora database.
	''' This Fill is filtered on exact matches (or LIKE matches for String fields) of all given fields.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSql As String
			Dim aslParams As List(Of String) = New List(Of String)
			strSql = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " +  spParam.ParameterName)
				' Only the runtime type of Value picks the operator. A String gets LIKE, so any %,
				' _ or [ in it act as wildcards; any other type, such as the Long from
				' ParamPostcodeID, gets =.
				If TypeOf spParam.Value Is String Then
					' ParamPostcodeNumber("2000") here matches only the text 2000, because it
					' carries no %. LikeParamPostcodeNumber("2000") sends %2000% and matches any
					' number containing 2000.
					aslParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					aslParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next
			If aslParams.Count > 0 Then
                strSql += " WHERE " + String.Join(" AND ", aslParams.ToArray())
			End If

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' Parameters bind by name, so mixing LIKE and = conditions needs no particular
				' order in aspParams.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "xPostcodes")
				End Using
			End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Retrieve a DataSet of filtered data from the xPostcodes database table within the Aurora database.
	''' This Fill is filtered on exact matches (or LIKE matches for String fields) of all given fields.
	''' </summary>
	''' <param name="strOrderBy">Fields to sort data by, separated with commas.</param>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSql As String
			Dim aslParams As List(Of String) = New List(Of String)
			strSql = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " +  spParam.ParameterName)
				' Same operator choice as FillLike: a String value gets LIKE and anything else
				' gets =.
				If TypeOf spParam.Value Is String Then
					aslParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
				Else
					aslParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
				End If
			Next
			If aslParams.Count > 0 Then
                strSql += " WHERE " + String.Join(" AND ", aslParams.ToArray())
			End If
			' strOrderBy goes in as raw SQL text; an empty one leaves out ORDER BY.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql += " ORDER BY " + strOrderBy

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "xPostcodes")
				End Using
			End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Retrieve a DataSet of filtered data from the xPostcodes database table within the Aurora database.
	''' This Fill is filtered on exact matches of fields within the PK.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngPostcodeID As Long)
		' Same lookup by ID as the first Fill, but inside the caller's transaction, so it also
		' sees rows that transaction has written and not yet committed.
		Try
			Const strSql As String = "SELECT [PostcodeID], [PostcodeNumber] FROM [xPostcodes] WHERE [PostcodeID] = @PostcodeID"
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "xPostcodes")
				End Using
			End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.Fill: Error retrieving data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region "Delete"

	''' <summary>
	''' Delete data from xPostcodes table in the Aurora database given the Primary Key values.
	''' </summary>
	Friend Shared Sub Delete(ByVal lngPostcodeID As Long)
		' Opens and owns its own connection from g_strConnectionString, so the delete runs outside
		' any transaction the caller holds. The Using blocks close and dispose the connection even
		' when the command fails.
		Try
			Const strSql As String = "DELETE FROM [xPostcodes] WHERE [PostcodeID] = @PostcodeID"
			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)
					' The count of deleted rows returned by ExecuteNonQuery is dropped, so an ID
					' with no row completes without error.
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.Delete: Error deleting data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Delete data from xPostcodes table in the Aurora database.
	''' </summary>
	Friend Shared Sub Delete(ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSql As String
			Dim aslParams As List(Of String) = New List(Of String)
			strSql = "DELETE FROM [xPostcodes]"

			Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

				' The connection is opened before the conditions are built, so a parameter name
				' without @ is refused after Open; the Using still closes the connection.
				scConnection.Open()
				For Each spParam As SqlClient.SqlParameter In aspParams
					If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                    End If
                    aslParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                Next
                ' With no parameters no WHERE is added, and the statement removes every row of
                ' xPostcodes. ParamPostcodeNumber("2000") gives DELETE FROM [xPostcodes] WHERE
                ' [PostcodeNumber] = @PostcodeNumber, removing all rows with that number.
                If aslParams.Count > 0 Then
                    strSql += " WHERE " + String.Join(" AND ", aslParams.ToArray())
                End If

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
					scCommand.ExecuteNonQuery()
				End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.Delete: Error deleting data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Delete data from xPostcodes table in the Aurora database given the Primary Key values.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal lngPostcodeID As Long)
		' The caller owns scConnection and must have it open: ExecuteNonQuery, unlike the
		' adapter's Fill, does not open it, and nothing here closes it. A pending transaction on
		' that connection makes SqlClient refuse this command.
		Try
			Const strSql As String = "DELETE FROM [xPostcodes] WHERE [PostcodeID] = @PostcodeID"
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)
				scCommand.ExecuteNonQuery()
			End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.Delete: Error deleting data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Delete data from xPostcodes table in the Aurora database.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter)
		' Same WHERE building as the parameter-based Fill, on the caller's open connection and
		' with no transaction. An empty parameter list again deletes all rows.
		Try
			Dim strSql As String
			Dim aslParams As List(Of String) = New List(Of String)
			strSql = "DELETE FROM [xPostcodes]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " +  spParam.ParameterName)
				aslParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			If aslParams.Count > 0 Then
                strSql += " WHERE " + String.Join(" AND ", aslParams.ToArray())
			End If

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.Delete: Error deleting data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Delete data from xPostcodes table in the Aurora database given the Primary Key values.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngPostcodeID As Long)
		' The delete joins stTransaction, so it is undone if the caller rolls that transaction
		' back.
		Try
			Const strSql As String = "DELETE FROM [xPostcodes] WHERE [PostcodeID] = @PostcodeID"
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)
				scCommand.ExecuteNonQuery()
			End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.Delete: Error deleting data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Delete data from xPostcodes table in the Aurora database.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter)
		' The conditions are built as in the other parameter-based methods, then the statement
		' runs within stTransaction on the caller's connection.
		Try
			Dim strSql As String
			Dim aslParams As List(Of String) = New List(Of String)
			strSql = "DELETE FROM [xPostcodes]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " +  spParam.ParameterName)
				aslParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
			Next
			If aslParams.Count > 0 Then
                strSql += " WHERE " + String.Join(" AND ", aslParams.ToArray())
			End If

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.Delete: Error deleting data from table ""xPostcodes"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region "LookupDataRowFromTable"

	''' <summary>
	''' Lookup (and filter) a table of data from the passed-in table
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbxPostcodes.clsDtxPostcodes, ParamArray aspParams() As SqlClient.SqlParameter) As clsDbxPostcodes.clsDrxPostcodes
		' Works only on rows already in dtTable; no database call is made. The parameters become a
		' DataTable.Select expression rather than SQL, so the branches below write each value as a
		' literal instead of binding it.
		Dim aLookupResults() As clsDbxPostcodes.clsDrxPostcodes
		Dim aslParams As List(Of String) = New List(Of String)
		Try
			' String is tested first, so a numeric-looking string such as "2000" becomes
			' PostcodeNumber = '2000', quoted.
			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then 
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' Doubling single quotes keeps the literal intact: O'Neil becomes 'O''Neil'.
                    ' The column name is the parameter name minus its first character, without
                    ' brackets.
                    aslParams.Add(spParam.ParameterName.Substring(1) + " = '" + CType(spParam.Value, String).Replace("'", "''") + "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' Boolean is tested before the numeric branch, so it is written as True or
                    ' False.
                    aslParams.Add(spParam.ParameterName.Substring(1) + " = " & CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' The invariant format provider gives a culture-independent month/day/year
                    ' text between # marks, the form Select expressions read as a date.
                    aslParams.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) + " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Invariant number formatting keeps a dot as the decimal separator whatever
                    ' the thread's culture. ParamPostcodeID(42) gives PostcodeID = 42.
                    aslParams.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) + " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid is compared as its quoted string form.
                    aslParams.Add(spParam.ParameterName.Substring(1) + " = '" + spParam.Value.ToString() + "'")
                Else
                    ' Any other type, including DBNull, is refused. A Nothing Value also lands
                    ' here and fails on GetType; either way the outer catch reports an
                    ' ApplicationException.
                    Throw New ApplicationException("Cannot select by data type '" + spParam.Value.GetType().ToString() + "' on field [" + spParam.ParameterName.Substring(1) + "]")
                End If
            Next
			' Conditions are joined with AND; with no parameters the filter is empty and Select
			' returns every row. The array cast succeeds only when Select's result is a
			' clsDrxPostcodes array; otherwise it raises and is wrapped below.
			aLookupResults = CType(dtTable.Select(String.Join(" AND ", aslParams.ToArray())), clsDbxPostcodes.clsDrxPostcodes())
			' No match gives Nothing rather than an error. With several matches, only the first in
			' Select's order is returned.
			If aLookupResults Is Nothing OrElse aLookupResults.Length = 0 Then Return Nothing
			Return CType(aLookupResults(0), clsDbxPostcodes.clsDrxPostcodes)
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.LookupDataRowFromTable: Error filtering data in table ""xPostcodes"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Lookup (and filter) a table of data from the passed-in table
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDbxPostcodes.clsDtxPostcodes, ParamArray aspParams() As SqlClient.SqlParameter) As clsDbxPostcodes.clsDtxPostcodes
		Dim aLookupResults() As clsDbxPostcodes.clsDrxPostcodes
		Dim dtResultTable As clsDbxPostcodes.clsDtxPostcodes
		Dim aslParams As List(Of String) = New List(Of String)
		Try
			' The result is a new, separate table, so rows added to it never belong to dtTable.
			dtResultTable = New clsDbxPostcodes.clsDtxPostcodes
			' The filter text is built exactly as in LookupDataRowFromTable. A
			' LikeParamPostcodeNumber value is therefore compared literally, % signs included,
			' because Select here uses = and not LIKE.
			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					aslParams.Add(spParam.ParameterName.Substring(1) + " = '" + CType(spParam.Value, String).Replace("'", "''") + "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					aslParams.Add(spParam.ParameterName.Substring(1) + " = " & CBool(spParam.Value))
				ElseIf TypeOf spParam.Value Is DateTime Then
					aslParams.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) + " = #{0}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					aslParams.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) + " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					aslParams.Add(spParam.ParameterName.Substring(1) + " = '" + spParam.Value.ToString() + "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" + spParam.Value.GetType().ToString() + "' on field [" + spParam.ParameterName.Substring(1) + "]")
				End If
			Next
			aLookupResults = CType(dtTable.Select(String.Join(" AND ", aslParams.ToArray())), clsDbxPostcodes.clsDrxPostcodes())
			If aLookupResults IsNot Nothing Then
				For Each drxPostcodes As clsDbxPostcodes.clsDrxPostcodes In aLookupResults
					' ImportRow copies each row's values and RowState into dtResultTable, so edits
					' to the result do not touch dtTable. With no matches the result is an empty
					' table.
					dtResultTable.ImportRow(drxPostcodes)
				Next
			End If
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
			Throw New ApplicationException("clsDbxPostcodes.LookupDataTableFromTable: Error filtering data in table ""xPostcodes"": " & ex.Message, ex)
		End Try
		' Failures are wrapped and thrown, so this Return is reached only after a successful
		' filter, and the table it returns is never Nothing.
		Return dtResultTable
	End Function

#End Region

#Region "Param Functions"

	Friend Shared Function ParamPostcodeID(ByVal lngPostcodeID As Long) As SqlClient.SqlParameter
		' BigInt matches the Long, so the value is sent as a 64-bit integer. The name @PostcodeID
		' also gives the column name the parameter-based methods derive.
		Return New SqlClient.SqlParameter With {.ParameterName = "@PostcodeID", .SqlDbType = SqlDbType.BigInt, .Value = lngPostcodeID}
	End Function

	Friend Shared Function ParamPostcodeNumber(ByVal strPostcodeNumber As String) As SqlClient.SqlParameter
		' A plain value gives an exact match in Fill, Delete and the lookups. Under FillLike it is
		' still a pattern, where any %, _ or [ in it act as wildcards.
		Return New SqlClient.SqlParameter With {.ParameterName = "@PostcodeNumber", .SqlDbType = SqlDbType.VarChar, .Value = strPostcodeNumber}
	End Function

	Friend Shared Function LikeParamPostcodeNumber(ByVal strPostcodeNumber As String) As SqlClient.SqlParameter
		' Escapes the LIKE wildcards, then wraps the text in % for a contains match: "5%" becomes
		' "%5[%]%". The [ is escaped first so the brackets added for % and _ are not escaped
		' again. A Nothing argument raises on Replace.
		Return New SqlClient.SqlParameter With {.ParameterName = "@PostcodeNumber", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strPostcodeNumber.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function

#End Region

End Class
