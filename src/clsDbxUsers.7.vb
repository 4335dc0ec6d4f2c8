Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxUsers

#Region " SQL Queries "

	''' <summary>
	''' Sort columns that BuildOrderBy accepts. Keep this list in step with the SELECT lists below.
	''' A column not listed here cannot be sorted on. A listed column that the table lacks fails
	''' only when the query runs.
	''' </summary>
	Private Shared ReadOnly s_astrSortColumns() As String = {"UserID", "UserName", "UserPassword", "UserIsActive", "PrivilegeID"}

	''' <summary>Build an ORDER BY list from a sort clause such as "ColumnName1, ColumnName2 DESC".</summary>
	Private Shared Function BuildOrderBy7(ByVal strOrderBy As String) As String
		Dim strTerms As New Generic.List(Of String)
		For Each strPart As String In If(strOrderBy, "").Split(","c)
			' Each comma-separated term must be a column alone or a column followed by one
			' direction. An empty term throws instead of being skipped. This covers a trailing
			' comma and a Nothing or empty clause, so these methods never leave the ORDER BY out.
			Dim astrWords() As String = strPart.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
				Throw New ApplicationException("Invalid sort clause: " + strOrderBy)
			End If
			Dim strColumn As String = astrWords(0)
			' One pair of brackets is stripped, so "[UserName]" is accepted. "[]" is too short to
			' strip and then fails the column match.
			If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
				strColumn = strColumn.Substring(1, strColumn.Length - 2)
			End If
			' The match against s_astrSortColumns ignores case. The text emitted is the list's own
			' spelling in brackets, so only the five listed columns ever reach the SQL. Example:
			' "username desc, [userid]" becomes "[UserName] DESC, [UserID]".
			Dim strMatch As String = Array.Find(s_astrSortColumns, Function(c As String) String.Equals(c, strColumn, StringComparison.OrdinalIgnoreCase))
			If strMatch Is Nothing Then
				Throw New ApplicationException("Invalid sort column: " + astrWords(0))
			End If
			Dim strTerm As String = "[" + strMatch + "]"
			If astrWords.Length = 2 Then
				' The direction is upper-cased, so "desc" is emitted as "DESC". A term with no
				' direction sorts ascending.
				Dim strDirection As String = astrWords(1).ToUpperInvariant()
				If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
					Throw New ApplicationException("Invalid sort direction: " + astrWords(1))
				End If
				strTerm += " " + strDirection
			End If
			strTerms.Add(strTerm)
		Next
		' Terms keep the caller's order, which sets the sort priority.
		Return Join(strTerms.ToArray(), ", ")
	End Function

	''' <summary>Fill the specified DataSet with all rows from "xUsers".</summary>
	''' <param name="dsDataSet">A DataSet to fill.  If not <c>Nothing</c>, it must contain a DataTable named "xUsers".</param>
	''' <param name="scConnection">A valid SqlConnection to the SQL database.</param>
	''' <param name="aspParams">Values to search for, given as pairs of Column Name (starting with "@") and Parameter Value.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
					ByVal scConnection As SqlConnection,
					ByVal ParamArray aspParams() As SqlParameter)
		Try
			'=====================================================================
			' Create the SQL query string in form: 
			'SELECT * FROM [xUsers] WHERE [ColumnName] = @Parameter<, ...>
			' Setup WHERE clause based on parameters
			'=====================================================================
			Dim strSql As String
			Dim strWheres As New Generic.List(Of String)
			strSql = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
				End If
				' Each parameter name is used twice. With the "@" trimmed it becomes the column
				' name, and unchanged it is the placeholder, so "@UserName" gives "[UserName] =
				' @UserName". Trim removes every leading and trailing "@", so "@@UserName" gives
				' the same column.
				strWheres.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
			Next
			' Conditions are joined with AND, so a row must match every parameter. With no
			' parameters all rows are returned.
			If strWheres.Count > 0 Then strSql += " WHERE " + Join(strWheres.ToArray(), " AND ")

			' This command has no transaction, so these overloads only work on a connection with
			' no pending transaction. Otherwise use the SqlTransaction overloads.
			Using sqlCmd As New SqlCommand(strSql, scConnection)
				' Timeout in seconds for running the query. It does not cover opening the
				' connection.
				sqlCmd.CommandTimeout = 30
				' Add the parameters.
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlAdapt As New SqlDataAdapter(sqlCmd)
					' Fill opens the connection if it is closed and closes it again afterwards, so
					' these overloads accept an open or a closed connection. Rows are added to the
					' "xUsers" table, which the adapter creates if the DataSet lacks it. Existing
					' rows are kept, and if the table has no primary key a second fill adds
					' duplicate rows.
					sqlAdapt.Fill(dsDataSet, "xUsers")
				End Using
			End Using

		Catch thX As System.Threading.ThreadAbortException
			' The abort is rethrown unwrapped so callers see it rather than an
			' ApplicationException. The runtime would re-raise it at the end of the catch block
			' anyway.
			Throw
		Catch ex As Exception
			' Every other failure is wrapped again, including the ApplicationException thrown for
			' a bad parameter name. The original exception stays in InnerException.
			Throw New ApplicationException _
				("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>Fill the specified DataSet with all rows from "xUsers", sorted by given clause.</summary>
	''' <param name="dsDataSet">A DataSet to fill.  If not <c>Nothing</c>, it must contain a DataTable named "xUsers".</param>
	''' <param name="strOrderBy">The columns used for sorting. for example "ColumnName1, ColumnName2".</param>
	''' <param name="scConnection">A valid SqlConnection to the SQL database.</param>
	''' <param name="aspParams">Values to search for, given as pairs of Column Name (starting with "@") and Parameter Value.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet,
					ByVal strOrderBy As String,
					ByVal scConnection As SqlConnection,
					ByVal ParamArray aspParams() As SqlParameter)
		Try
			'=====================================================================
			' Create the SQL query string in form: 
			'SELECT * FROM [xUsers] WHERE [ColumnName] = @Parameter<, ...> ORDER BY ColumnName
			' Setup WHERE clause based on parameters
			'=====================================================================
			Dim strSql As String
			Dim strWheres As New Generic.List(Of String)
			strSql = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
				End If
				strWheres.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
			Next
			If strWheres.Count > 0 Then strSql += " WHERE " + Join(strWheres.ToArray(), " AND ")
			' ORDER BY must follow the WHERE clause. BuildOrderBy throws on an invalid clause
			' before any query is sent, and the catch below wraps that error.
			strSql += " ORDER BY " + BuildOrderBy7(strOrderBy)

			Using sqlCmd As New SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 30
				' Add the parameters.
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlAdapt As New SqlDataAdapter(sqlCmd)
					sqlAdapt.Fill(dsDataSet, "xUsers")
				End Using
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>Fill the specified DataSet with rows from "xUsers" matching search terms.  If a parameter is passed that is not a string, then the search is changed to "=" instead of "LIKE"</summary>
	''' <param name="dsDataSet">A DataSet to fill.  If not <c>Nothing</c>, it must contain a DataTable named "xUsers".</param>
	''' <param name="scConnection">A valid SqlConnection to the SQL database.</param>
	''' <param name="aspParams">Values to search for, given as pairs of Column Name (starting with "@") and Parameter Value.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
					ByVal scConnection As SqlConnection,
					ByVal ParamArray aspParams() As SqlParameter)
		Try
			'=====================================================================
			' Create the SQL query string in form: 
			'SELECT * FROM [xUsers] WHERE [ColumnName] LIKE @Parameter<, ...> 
			' Setup WHERE clause based on parameters
			'=====================================================================
			Dim strSql As String
			Dim strWheres As New Generic.List(Of String)
			strSql = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
				End If
				' String values are compared with LIKE, so the caller supplies any wildcards.
				' "Smi%" matches names starting with "Smi", while "Smith" with no wildcard matches
				' only "Smith". Any "_" or "[" in the value is still read as a pattern character.
				' Every other value, including DBNull, is compared with "=". Under the default
				' ANSI_NULLS setting, "= NULL" matches no row.
				If TypeOf sp.Value Is String Then
					strWheres.Add("[" + sp.ParameterName.Trim("@"c) + "] LIKE " + sp.ParameterName)
				Else
					strWheres.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
				End If
			Next
			' Conditions are joined with AND, so a row must match every term. With no parameters
			' all rows are returned.
			If strWheres.Count > 0 Then strSql += " WHERE " + Join(strWheres.ToArray(), " AND ")

			Using sqlCmd As New SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 30
				' Add the parameters.
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlAdapt As New SqlDataAdapter(sqlCmd)
					sqlAdapt.Fill(dsDataSet, "xUsers")
				End Using
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Same as FillLike, with the rows ordered by BuildOrderBy(strOrderBy). A missing or invalid
	''' sort clause throws.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet,
					ByVal strOrderBy As String,
					ByVal scConnection As SqlConnection,
					ByVal ParamArray aspParams() As SqlParameter)
		Try
			'=====================================================================
			' Create the SQL query string in form: 
			'SELECT * FROM [xUsers] WHERE [ColumnName] LIKE @Parameter<, ...> In String order by given clause
			' Setup WHERE clause based on parameters
			'=====================================================================
			Dim strSql As String
			Dim strWheres As New Generic.List(Of String)
			strSql = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
				End If
				' Same LIKE/"=" rule as FillLike. String values need their own wildcards, and
				' DBNull is compared with "=".
				If TypeOf sp.Value Is String Then
					strWheres.Add("[" + sp.ParameterName.Trim("@"c) + "] LIKE " + sp.ParameterName)
				Else
					strWheres.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
				End If
			Next
			If strWheres.Count > 0 Then strSql += " WHERE " + Join(strWheres.ToArray(), " AND ")
			' The WHERE clause is built first so that ORDER BY comes last in the statement.
			strSql += " ORDER BY " + BuildOrderBy7(strOrderBy)

			Using sqlCmd As New SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 30
				' Add the parameters.
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlAdapt As New SqlDataAdapter(sqlCmd)
					sqlAdapt.Fill(dsDataSet, "xUsers")
				End Using
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

#End Region

#Region " UserID "

	''' <summary>Fill the specified DataSet with records with given UserID.</summary>
	''' <param name="dsDataSet">A DataSet to fill.  If not <c>Nothing</c>, it must contain a DataTable named "xUsers".</param>
	''' <param name="scConnection">A valid SqlConnection to the SQL database.</param>
	''' <param name="lngUserID">The UserID of the record to search for.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
					ByVal scConnection As SqlConnection,
					ByVal lngUserID As Long)
		Try
			Dim cstrSQL As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] WHERE [UserID] = @UserID"
			Using sqlCmd As New SqlCommand(cstrSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				' A Long value makes this a bigint parameter.
				sqlCmd.Parameters.AddWithValue _
					 ("@UserID", lngUserID)
				Using sqlAdapt As New SqlDataAdapter(sqlCmd)
					sqlAdapt.Fill(dsDataSet, "xUsers")
				End Using
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>Fill the specified DataSet with records with given UserID.</summary>
	''' <param name="dsDataSet">A DataSet to fill.  If not <c>Nothing</c>, it must contain a DataTable named "xUsers".</param>
	''' <param name="strOrderBy">The columns used for sorting. for example "ColumnName1, ColumnName2".</param>
	''' <param name="scConnection">A valid SqlConnection to the SQL database.</param>
	''' <param name="lngUserID">The UserID of the record to search for.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet,
					ByVal strOrderBy As String,
					ByVal scConnection As SqlConnection,
					ByVal lngUserID As Long)
		Try
			' BuildOrderBy runs inside the Try, so an invalid sort clause arrives wrapped, and
			' nothing is sent to the server.
			Dim cstrSQL As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] WHERE [UserID] = @UserID ORDER BY " + BuildOrderBy7(strOrderBy)
			Using sqlCmd As New SqlCommand(cstrSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddWithValue _
					 ("@UserID", lngUserID)
				Using sqlAdapt As New SqlDataAdapter(sqlCmd)
					sqlAdapt.Fill(dsDataSet, "xUsers")
				End Using
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

#End Region

#Region " SqlTransaction "

	''' <summary>Fill the specified DataSet with records in given SqlTransaction.</summary>
	''' <param name="dsDataSet">A DataSet to fill.  If not <c>Nothing</c>, it must contain a DataTable named "xUsers".</param>
	''' <param name="scConnection">If no transaction is being used, then just an open connection to the database.  Otherwise the connection related to the transaction.</param>
	''' <param name="stTransaction">A SqlTransaction object if a transaction is currently in progress.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet,
						   ByVal scConnection As SqlConnection,
						   ByVal stTransaction As SqlTransaction)

		Try
			'=====================================================================
			' Create the SQL query string in form: 
			'SELECT * FROM [xUsers]
			'=====================================================================
			Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"

			' When the connection has a pending local transaction, every command on it must carry
			' that transaction or execution throws. stTransaction may be Nothing when no
			' transaction is pending.
			Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCmd.CommandTimeout = 30
				Using sqlAdapt As New SqlDataAdapter(sqlCmd)
					sqlAdapt.Fill(dsDataSet, "xUsers")
				End Using
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>Fill the specified DataSet with records in given SqlTransaction.</summary>
	''' <param name="dsDataSet">A DataSet to fill.  If not <c>Nothing</c>, it must contain a DataTable named "xUsers".</param>
	''' <param name="strOrderBy">The columns used for sorting. for example "ColumnName1, ColumnName2".</param>
	''' <param name="scConnection">If no transaction is being used, then just an open connection to the database.  Otherwise the connection related to the transaction.</param>
	''' <param name="stTransaction">A SqlTransaction object if a transaction is currently in progress.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet,
							   ByVal strOrderBy As String,
							   ByVal scConnection As SqlConnection,
							   ByVal stTransaction As SqlTransaction)

		Try
			'=====================================================================
			' Create the SQL query string in form: 
			'SELECT * FROM [xUsers] ORDER BY ColumnName
			'=====================================================================
			Dim strSql As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] ORDER BY " + BuildOrderBy7(strOrderBy)

			Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCmd.CommandTimeout = 30
				Using sqlAdapt As New SqlDataAdapter(sqlCmd)
					sqlAdapt.Fill(dsDataSet, "xUsers")
				End Using
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>Fill the specified DataSet with records with given parameters in given SqlTransaction.</summary>
	''' <param name="dsDataSet">A DataSet to fill.  If not <c>Nothing</c>, it must contain a DataTable named "xUsers".</param>
	''' <param name="scConnection">If no transaction is being used, then just an open connection to the database.  Otherwise the connection related to the transaction.</param>
	''' <param name="stTransaction">A SqlTransaction object if a transaction is currently in progress.</param>
	''' <param name="aspParams">Values to search for, given as pairs of Column Name (starting with "@") and Parameter Value.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
					ByVal scConnection As SqlConnection,
					ByVal stTransaction As SqlTransaction,
					ByVal ParamArray aspParams() As SqlParameter)
		Try
			'=====================================================================
			' Create the SQL query string in form: 
			'SELECT * FROM [xUsers] WHERE [ColumnName] = @Parameter<, ...>
			' Setup WHERE clause based on parameters
			'=====================================================================
			Dim strSql As String
			Dim strWheres As New Generic.List(Of String)
			strSql = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
				End If
				strWheres.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
			Next
			If strWheres.Count > 0 Then strSql += " WHERE " + Join(strWheres.ToArray(), " AND ")

			Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCmd.CommandTimeout = 30
				' The same parameter objects supply both the WHERE text built above and the
				' values, so their names must not change between the two steps.
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlAdapt As New SqlDataAdapter(sqlCmd)
					sqlAdapt.Fill(dsDataSet, "xUsers")
				End Using
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>Fill the specified DataSet with records with given sort order and parameters in given SqlTransaction.</summary>
	''' <param name="dsDataSet">A DataSet to fill.  If not <c>Nothing</c>, it must contain a DataTable named "xUsers".</param>
	''' <param name="strOrderBy">The columns used for sorting. for example "ColumnName1, ColumnName2".</param>
	''' <param name="scConnection">If no transaction is being used, then just an open connection to the database.  Otherwise the connection related to the transaction.</param>
	''' <param name="stTransaction">A SqlTransaction object if a transaction is currently in progress.</param>
	''' <param name="aspParams">Values to search for, given as pairs of Column Name (starting with "@") and Parameter Value.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet,
					ByVal strOrderBy As String,
					ByVal scConnection As SqlConnection,
					ByVal stTransaction As SqlTransaction,
					ByVal ParamArray aspParams() As SqlParameter)
		Try
			'=====================================================================
			' Create the SQL query string in form: 
			'SELECT * FROM [xUsers] WHERE [ColumnName] = @Parameter<, ...> ORDER BY ColumnName
			' Setup WHERE clause based on parameters
			'=====================================================================
			Dim strSql As String
			Dim strWheres As New Generic.List(Of String)
			strSql = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
				End If
				strWheres.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
			Next
			If strWheres.Count > 0 Then strSql += " WHERE " + Join(strWheres.ToArray(), " AND ")
			strSql += " ORDER BY " + BuildOrderBy7(strOrderBy)

			Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlAdapt As New SqlDataAdapter(sqlCmd)
					sqlAdapt.Fill(dsDataSet, "xUsers")
				End Using
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>Fill the specified DataSet with records with given parameters in given SqlTransaction.</summary>
	''' <param name="dsDataSet">A DataSet to fill.  If not <c>Nothing</c>, it must contain a DataTable named "xUsers".</param>
	''' <param name="scConnection">If no transaction is being used, then just an open connection to the database.  Otherwise the connection related to the transaction.</param>
	''' <param name="stTransaction">A SqlTransaction object if a transaction is currently in progress.</param>
	''' <param name="aspParams">Values to search for, given as pairs of Column Name (starting with "@") and Parameter Value.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
					ByVal scConnection As SqlConnection,
					ByVal stTransaction As SqlTransaction,
					ByVal ParamArray aspParams() As SqlParameter)
		Try
			'=====================================================================
			' Create the SQL query string in form: 
			'SELECT * FROM [xUsers] WHERE [ColumnName] LIKE @Parameter<, ...> 
			' Setup WHERE clause based on parameters
			'=====================================================================
			Dim strSql As String
			Dim strWheres As New Generic.List(Of String)
			strSql = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
				End If
				If TypeOf sp.Value Is String Then
					strWheres.Add("[" + sp.ParameterName.Trim("@"c) + "] LIKE " + sp.ParameterName)
				Else
					strWheres.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
				End If
			Next
			If strWheres.Count > 0 Then strSql += " WHERE " + Join(strWheres.ToArray(), " AND ")

			Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlAdapt As New SqlDataAdapter(sqlCmd)
					sqlAdapt.Fill(dsDataSet, "xUsers")
				End Using
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Same as the transaction overload of FillLike, with the rows ordered by
	''' BuildOrderBy(strOrderBy). A missing or invalid sort clause throws.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet,
					ByVal strOrderBy As String,
					ByVal scConnection As SqlConnection,
					ByVal stTransaction As SqlTransaction,
					ByVal ParamArray aspParams() As SqlParameter)
		Try
			'=====================================================================
			' Create the SQL query string in form: 
			'SELECT * FROM [xUsers] WHERE [ColumnName] LIKE @Parameter<, ...> In String order by given clause
			' Setup WHERE clause based on parameters
			'=====================================================================
			Dim strSql As String
			Dim strWheres As New Generic.List(Of String)
			strSql = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
				End If
				If TypeOf sp.Value Is String Then
					strWheres.Add("[" + sp.ParameterName.Trim("@"c) + "] LIKE " + sp.ParameterName)
				Else
					strWheres.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
				End If
			Next
			If strWheres.Count > 0 Then strSql += " WHERE " + Join(strWheres.ToArray(), " AND ")
			' The WHERE clause is built first so that ORDER BY comes last in the statement.
			strSql += " ORDER BY " + BuildOrderBy7(strOrderBy)

			Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlAdapt As New SqlDataAdapter(sqlCmd)
					sqlAdapt.Fill(dsDataSet, "xUsers")
				End Using
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>Fill the specified DataSet with records with given UserID in given SqlTransaction.</summary>
	''' <param name="dsDataSet">A DataSet to fill.  If not <c>Nothing</c>, it must contain a DataTable named "xUsers".</param>
	''' <param name="scConnection">If no transaction is being used, then just an open connection to the database.  Otherwise the connection related to the transaction.</param>
	''' <param name="stTransaction">A SqlTransaction object if a transaction is currently in progress.</param>
	''' <param name="lngUserID">The UserID of the record to search for.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet,
						   ByVal scConnection As SqlConnection,
						   ByVal stTransaction As SqlTransaction,
						   ByVal lngUserID As Long)

		Try
			'=====================================================================
			' Create the SQL query string in form: 
			'SELECT * FROM [xUsers] WHERE [UserID] = @UserID
			'=====================================================================
			Dim cstrSQL As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] WHERE [UserID] = @UserID"

			' The command carries the transaction, which it needs when the connection has one
			' pending. It returns at most the rows with this UserID.
			Using sqlCmd As New SqlCommand(cstrSQL, scConnection, stTransaction)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddWithValue _
					 ("@UserID", lngUserID)
				Using sqlAdapt As New SqlDataAdapter(sqlCmd)
					sqlAdapt.Fill(dsDataSet, "xUsers")
				End Using
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>Delete the row with given UserID from "xUsers".</summary>
	''' <param name="lngUserID">The UserID of the row to delete.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub Delete(ByVal lngUserID As Long)

		Try
			Dim cstrSql As String = "DELETE FROM [xUsers] WHERE [UserID] = @UserID"
			' This method opens its own connection, so the delete cannot take part in a
			' SqlTransaction the caller holds on another connection.
			Using sqlConn As New SqlConnection(g_strConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(cstrSql, sqlConn)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddWithValue _
							("@UserID", lngUserID)
					' The affected row count is discarded, so deleting an ID that has no row does
					' not raise an error.
					sqlCmd.ExecuteNonQuery()
				End Using
				' End Using also closes the connection. This line runs only when the delete
				' succeeds.
				sqlConn.Close()
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Delete: Error deleting data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>Delete records in xUsers matching the given paramters.</summary>
	''' <param name="aspParams">Values to search for, given as pairs of Column Name (starting with "@") and Parameter Value.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

		Try
			'=====================================================================
			' Create the SQL query string in form: 
			'DELETE FROM [xUsers] WHERE [ColumnName] = @Value<, ...> 
			' Setup WHERE clause based on parameters
			'=====================================================================
			Dim strSql As String
			Dim strWheres As New Generic.List(Of String)
			' With no parameters no WHERE clause is added, so this command deletes every row in
			' xUsers.
			strSql = "DELETE FROM [xUsers]"
			Using sqlConn As New SqlConnection(g_strConnectionString)
				' The connection is opened before the parameter names are checked. A bad name
				' still throws, and End Using closes the connection.
				sqlConn.Open()
				For Each sp As SqlParameter In aspParams
					If Not sp.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
					End If
					' Column names come from the parameter names, as in the Fill overloads. Only
					' "=" is used, so string values here must match exactly and are never treated
					' as LIKE patterns.
					strWheres.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
				Next
				If strWheres.Count > 0 Then strSql += " WHERE " + Join(strWheres.ToArray(), " AND ")
				Using sqlCmd As New SqlCommand(strSql, sqlConn)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddRange(aspParams)
					sqlCmd.ExecuteNonQuery()
				End Using
				sqlConn.Close()
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Delete: Error deleting data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>Delete the row with given UserID from "xUsers".</summary>
	''' <param name="scConnection">The sql connection to use for the delete.  Should be Open Already.</param>
	''' <param name="lngUserID">The UserID of the row to delete.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection,
							   ByVal lngUserID As Long)

		Try
			Dim cstrSql As String = "DELETE FROM [xUsers] WHERE [UserID] = @UserID"

			' ExecuteNonQuery needs an already open connection. Unlike the Fill overloads, nothing
			' here opens it.
			Using sqlCmd As New SqlCommand(cstrSql, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddWithValue _
						("@UserID", lngUserID)
				sqlCmd.ExecuteNonQuery()
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Delete: Error deleting data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>Delete records in xUsers matching the given paramters.</summary>
	''' <param name="scConnection">The sql connection to use for the delete.  Should be Open Already.</param>
	''' <param name="aspParams">Values to search for, given as pairs of Column Name (starting with "@") and Parameter Value.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
					ByVal ParamArray aspParams() As SqlParameter)

		Try
			'=====================================================================
			' Create the SQL query string in form: 
			'DELETE FROM [xUsers] WHERE [ColumnName] = @Value<, ...> 
			' Setup WHERE clause based on parameters
			'=====================================================================
			Dim strSql As String
			Dim strWheres As New Generic.List(Of String)
			' With no parameters no WHERE clause is added, so this command deletes every row in
			' xUsers.
			strSql = "DELETE FROM [xUsers]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
				End If
				strWheres.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
			Next
			If strWheres.Count > 0 Then strSql += " WHERE " + Join(strWheres.ToArray(), " AND ")
			' The connection must already be open. If it has a pending transaction, use the
			' SqlTransaction overload instead.
			Using sqlCmd As New SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				sqlCmd.ExecuteNonQuery()
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Delete: Error deleting data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

#End Region
#Region " SqlTransaction "

	''' <summary>Delete the row with given UserID from "xUsers".</summary>
	''' <param name="scConnection">The sql connection to use for the delete.  Should be Open Already.</param>
	''' <param name="stTransaction">A SqlTransaction object if a transaction is currently in progress.</param>
	''' <param name="lngUserID">The UserID of the row to delete.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection,
							ByVal stTransaction As SqlTransaction,
							ByVal lngUserID As Long)

		Try
			Dim cstrSql As String = "DELETE FROM [xUsers] WHERE [UserID] = @UserID"

			' The delete belongs to stTransaction and is undone if the caller rolls it back.
			Using sqlCmd As New SqlCommand(cstrSql, scConnection, stTransaction)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddWithValue _
						("@UserID", lngUserID)
				sqlCmd.ExecuteNonQuery()
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Delete: Error deleting data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

	''' <summary>Delete records in xUsers matching the given paramters.</summary>
	''' <param name="scConnection">The sql connection to use for the delete.  Should be Open Already.</param>
	''' <param name="stTransaction">A SqlTransaction object if a transaction is currently in progress.</param>
	''' <param name="aspParams">Values to search for, given as pairs of Column Name (starting with "@") and Parameter Value.</param>
	''' <remarks>An exception is thrown on any error.  Calling procedures should use Try/Catch.</remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
							ByVal stTransaction As SqlTransaction,
							ByVal ParamArray aspParams() As SqlParameter)

		Try
			'=====================================================================
			' Create the SQL query string in form: 
			'DELETE FROM [xUsers] WHERE [ColumnName] = @Value<, ...> 
			' Setup WHERE clause based on parameters
			'=====================================================================
			Dim strSql As String
			Dim strWheres As New Generic.List(Of String)
			' With no parameters no WHERE clause is added, so this command deletes every row in
			' xUsers, inside the given transaction.
			strSql = "DELETE FROM [xUsers]"
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
				End If
				strWheres.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
			Next
			If strWheres.Count > 0 Then strSql += " WHERE " + Join(strWheres.ToArray(), " AND ")
			' Every matching row is deleted inside stTransaction and restored if the caller rolls
			' it back.
			Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				sqlCmd.ExecuteNonQuery()
			End Using

		Catch thX As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbxUsers.Delete: Error deleting data from table ""xUsers"": " + ex.Message, ex)
		End Try
	End Sub

#End Region

End Class
