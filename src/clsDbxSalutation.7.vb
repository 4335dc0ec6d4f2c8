' Data access for the xSalutation table: a typed DataTable class, shared routines that load rows
' into a DataSet with optional filters and a checked ORDER BY, routines that delete rows, lookups
' that filter an already loaded table in memory, and helpers that build SqlParameter objects. A
' caller usually builds parameters with the Param helpers and passes them to Fill, FillLike or
' Delete. There, each parameter name without its "@" becomes a column name in a generated WHERE
' clause joined by AND. The same parameters can instead go to the Lookup functions, which write
' their values as literals into a DataTable.Select filter. The Fill routines and most Delete
' overloads run on the caller's connection and optional transaction; two Delete overloads open
' their own. Every routine lets ThreadAbortException pass unchanged and wraps any other exception
' in an ApplicationException that keeps the original as its inner exception.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxSalutation

 

#Region "xSalutation: Public Methods"

	Friend Partial Class clsDtxSalutation
		Inherits System.Data.TypedTableBase(Of clsDrxSalutation)

		''' <summary>
		''' The typed table for xSalutation rows. This constructor names the table "xSalutation" and
		''' runs InitClass between BeginInit and EndInit, so the setup is applied as one
		''' initialization step.
		''' </summary>
		Public Sub New()

			MyBase.New()
			Me.TableName = "xSalutation"
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()

		End Sub

		''' <summary>
		''' Copies settings from an existing table, which must belong to a DataSet because that
		''' DataSet's settings are read for comparison. Columns and rows are not copied by this
		''' constructor.
		''' </summary>
		Friend Sub New(ByVal table As System.Data.DataTable)

			MyBase.New()
			Me.TableName = table.TableName
			' CaseSensitive, Locale and Namespace are copied only when the source table overrides
			' its DataSet's value. A value that matches the DataSet is left unset, so this table
			' keeps following whatever DataSet it joins.
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If

			' Locales are compared by their ToString names rather than as objects.
			If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
				Me.Locale = table.Locale
			End If

			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If

			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity

		End Sub

		''' <summary>
		''' Used when the table is deserialized: the base constructor restores the table from the
		''' serialized data, then InitVars runs against that restored schema.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)
			Me.InitVars()

		End Sub

		''' <summary>
		''' Returns the column object held in a field that this file never assigns. It is only
		''' meaningful once that field has been set by the table's initialization.
		''' </summary>
		Public ReadOnly Property SalutationIDColumn As System.Data.DataColumn
			Get
				Return Me.m_dcSalutationID
			End Get
		End Property

		Public ReadOnly Property SalutationNameColumn As System.Data.DataColumn
			Get
				Return Me.m_dcSalutationName
			End Get
		End Property

		''' <summary>
		''' Counts every entry in Rows, including rows that are marked Deleted but have not yet been
		''' removed by AcceptChanges.
		''' </summary>
		Public ReadOnly Property Count As Integer
			Get

				Return Me.Rows.Count

			End Get
		End Property

		''' <summary>
		''' Indexes Rows directly, so an index outside 0 to Count - 1 throws. A row that is not a
		''' clsDrxSalutation would fail the DirectCast with an InvalidCastException.
		''' </summary>
		Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrxSalutation
			Get
				Return DirectCast(Me.Rows(index), clsDrxSalutation)
			End Get
		End Property

	End Class


	''' <summary>
	''' Loads every xSalutation row into dsDataSet. The transaction may be Nothing; when given, it
	''' must belong to scConnection, or the command fails.
	''' </summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction)
		Try

			' *** Build SQL SELECT statement.
			Const cstrSQL As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

			Using cmdToExecute As SqlCommand = New SqlCommand(cstrSQL, scConnection, stTransaction)

				' *** Set timeout to 30 seconds.
				cmdToExecute.CommandTimeout = 30

				' *** Execute query.
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					' The adapter appends into the DataSet table named "xSalutation" and creates
					' it if it is missing. If scConnection is closed, Fill opens it and closes it
					' again afterwards; an open connection is left open.
					daAdapter.Fill(dsDataSet, "xSalutation")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
         ' Passed on unwrapped, so a thread abort is not disguised as a data error.
         Throw

		Catch ex As Exception

			' ex.Message is copied into the new message text and ex is kept as the inner
			' exception, so the original SQL error is still reachable.
			Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' The sort text is concatenated into the SQL, so it is checked first. Only comma-separated
	''' column names, each optionally followed by ASC or DESC, may pass, so "SalutationName DESC" is
	''' allowed but a quote, semicolon or further words are rejected.
	''' </summary>
	Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction)
		' Validation runs before any SQL is built, so a rejected sort text never reaches the
		' server.
		Try

			' *** Reject sort clauses that could carry SQL.
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

			' *** Build SQL SELECT statement.
			Const cstrSQL As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

			' Nothing or an empty string passes the check and leaves out ORDER BY, so the rows
			' come back unsorted.
			Using cmdToExecute As SqlCommand = New SqlCommand(cstrSQL & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy), scConnection, stTransaction)

				' *** Set timeout to 30 seconds.
				cmdToExecute.CommandTimeout = 30

				' *** Execute query.
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					' The rows arrive in the DataSet in the order the server returned them, which
					' is the requested sort.
					daAdapter.Fill(dsDataSet, "xSalutation")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
         Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)

		End Try

	End Sub


	Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
		Try

			' *** Build SQL SELECT statement including parameters.
			Dim lstParams As New List(Of String)
			Dim strSQL As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

			' *** Parse specified parameters.
			For Each param As System.Data.SqlClient.SqlParameter In aspParams
				' Parameter names are required to start with "@" because they appear in the SQL
				' both as placeholders and, once stripped, as column names.
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
				' Trim removes "@" from both ends of the name. The column name is placed inside
				' brackets without any escaping, so it must be a real column of xSalutation, or
				' the server rejects the query.
				lstParams.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
			Next

			' *** Append parameters, if supplied.
			If lstParams.Count > 0 Then
				' Conditions are joined with AND, so a row must satisfy every parameter. For
				' example, two parameters give "WHERE [A] = @A AND [B] = @B".
				strSQL &= " WHERE " & System.String.Join(" AND ", lstParams.ToArray)
			End If

			' The parameter objects themselves are attached to this command. Their values are sent
			' separately, never written into the SQL text.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				' *** Set timeout to 30 seconds.
				cmdToExecute.CommandTimeout = 30

				' *** Add parameters (Esnures correct datatypes, etc.).
				cmdToExecute.Parameters.AddRange(aspParams)

				' *** Execute query.
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					daAdapter.Fill(dsDataSet, "xSalutation")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
         Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Combines the equality filter of Fill with the sort of FillSort. The WHERE clause is built
	''' first because ORDER BY must come after it in the statement.
	''' </summary>
	Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
		Try

			' *** Build SQL SELECT statement including parameters.
			Dim lstParams As New List(Of String)
			Dim strSQL As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

			' *** Parse specified parameters.
			For Each param As System.Data.SqlClient.SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
				lstParams.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
			Next

			' *** Append parameters, if supplied.
			If lstParams.Count > 0 Then
				strSQL &= " WHERE " & System.String.Join(" AND ", lstParams.ToArray)
			End If

			' *** Reject sort clauses that could carry SQL.
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

			' A sort text that is Nothing, empty or only whitespace passes the check and adds
			' nothing, so the rows are unsorted.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				' *** Set timeout to 30 seconds.
				cmdToExecute.CommandTimeout = 30

				' *** Add parameters (Esnures correct datatypes, etc.).
				cmdToExecute.Parameters.AddRange(aspParams)

				' *** Execute query.
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					daAdapter.Fill(dsDataSet, "xSalutation")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
         Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Works like the parameter overload of Fill, but any parameter whose value is a String is
	''' compared with LIKE instead of "=". It pairs with LikeParamSalutationName, whose value is
	''' already wrapped in "%" wildcards.
	''' </summary>
	Friend Shared Sub FillLike(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
		Try

			' *** Build SQL SELECT statement including parameters.
			Dim lstParams As New List(Of String)
			Dim strSQL As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

			' *** Parse specified parameters.
			For Each param As System.Data.SqlClient.SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
				' The choice depends only on the runtime type of Value. A DBNull, number or other
				' non-string value keeps "=", while a string built by ParamSalutationName also
				' gets LIKE, where any "%" or "_" it contains acts as a wildcard.
				If (TypeOf param.Value Is String) Then
					lstParams.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
				Else
					lstParams.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
				End If
			Next

			' *** Append parameters, if supplied.
			If lstParams.Count > 0 Then
				strSQL &= " WHERE " & System.String.Join(" AND ", lstParams.ToArray)
			End If

			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				' *** Set timeout to 30 seconds.
				cmdToExecute.CommandTimeout = 30

				' *** Add parameters (Esnures correct datatypes, etc.).
				cmdToExecute.Parameters.AddRange(aspParams)

				' *** Execute query.
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					daAdapter.Fill(dsDataSet, "xSalutation")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
         Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Combines the LIKE filtering of FillLike with a validated ORDER BY. The steps run in the same
	''' order as in the parameter overload of FillSort: WHERE, then the check, then ORDER BY.
	''' </summary>
	Friend Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
		Try

			' *** Build SQL SELECT statement including parameters.
			Dim lstParams As New List(Of String)
			Dim strSQL As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation]"

			' *** Parse specified parameters.
			For Each param As System.Data.SqlClient.SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
				If (TypeOf param.Value Is String) Then
					lstParams.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
				Else
					lstParams.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
				End If
			Next

			' *** Append parameters, if supplied.
			If lstParams.Count > 0 Then
				strSQL &= " WHERE " & System.String.Join(" AND ", lstParams.ToArray)
			End If

			' *** Reject sort clauses that could carry SQL.
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				' *** Set timeout to 30 seconds.
				cmdToExecute.CommandTimeout = 30

				' *** Add parameters (Esnures correct datatypes, etc.).
				cmdToExecute.Parameters.AddRange(aspParams)

				' *** Execute query.
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					daAdapter.Fill(dsDataSet, "xSalutation")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
         Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Loads the single row whose SalutationID equals lngSalutationID, or nothing if no row has
	''' that ID. Because AddWithValue is given a Long, the parameter is inferred as a BigInt.
	''' </summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal lngSalutationID As Long)
		Try

			' *** Build SQL SELECT statement.
			Const cstrSQL As String = "SELECT [SalutationID], [SalutationName] FROM [xSalutation] WHERE [SalutationID] = @SalutationID"
			' *** Using: http://msdn2.microsoft.com/en-us/library/yh598w02.aspx

			Using cmdToExecute As SqlCommand = New SqlCommand(cstrSQL, scConnection, stTransaction)

				' *** Set timeout to 30 seconds.
				cmdToExecute.CommandTimeout = 30

				' *** Add parameters.
				cmdToExecute.Parameters.AddWithValue("@SalutationID", lngSalutationID)

				' *** Execute query.
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					daAdapter.Fill(dsDataSet, "xSalutation")

				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
         Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxSalutation.Fill: Error retrieving data from table ""xSalutation"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Deletes one row by ID on a connection it opens itself from the shared g_strConnectionString.
	''' The call is not part of any caller's transaction. An ID with no matching row deletes nothing
	''' and raises no error, because the affected-row count is discarded.
	''' </summary>
	Friend Shared Sub Delete(lngSalutationID As Long)
		Try

			' *** Build SQL DELETE statement.
			Const cstrSQL As String = "DELETE FROM [xSalutation] " & "WHERE [SalutationID] = @SalutationID"
			' *** Using: http://msdn2.microsoft.com/en-us/library/yh598w02.aspx

			Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)

				' The connection is opened explicitly because ExecuteNonQuery, unlike
				' SqlDataAdapter.Fill, requires an open connection.
				scConnection.Open()

				Using cmdToExecute As SqlCommand = New SqlCommand(cstrSQL, scConnection)

					' *** Set timeout to 30 seconds.
					cmdToExecute.CommandTimeout = 30

					' *** Add parameters.
					cmdToExecute.Parameters.AddWithValue("@SalutationID", lngSalutationID)

					' *** Execute query.
					cmdToExecute.ExecuteNonQuery()

				End Using

				' The Using block would also close the connection through Dispose, including when
				' an exception is thrown.
				scConnection.Close()

			End Using
		Catch ex As System.Threading.ThreadAbortException
         Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxSalutation.Delete: Error deleting data from table ""xSalutation"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Deletes rows matching every given parameter on its own connection. With no parameters, no
	''' WHERE clause is added and every row in xSalutation is deleted.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
		Try

			' *** Build SQL DELETE statement including parameters.
			Dim lstParams As New List(Of String)
			Dim strSQL As String = "DELETE FROM [xSalutation]"

			Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)

				scConnection.Open()

				' *** Parse specified parameters.
				For Each param As System.Data.SqlClient.SqlParameter In aspParams
					If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
					lstParams.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
				Next

				' *** Append parameters, if supplied.
				If lstParams.Count > 0 Then
					' The conditions are built the same way as in the parameter overload of Fill:
					' one "[Column] = @Column" per parameter, joined with AND.
					strSQL &= " WHERE " & System.String.Join(" AND ", lstParams.ToArray)
				End If

				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

					' *** Set timeout to 30 seconds.
					cmdToExecute.CommandTimeout = 30

					' *** Add parameters (Esnures correct datatypes, etc.).
					cmdToExecute.Parameters.AddRange(aspParams)

					' *** Execute query.
					cmdToExecute.ExecuteNonQuery()

				End Using

				scConnection.Close()

			End Using
		Catch ex As System.Threading.ThreadAbortException
         Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxSalutation.Delete: Error deleting data from table ""xSalutation"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Runs on the caller's connection, which must already be open. If that connection has a
	''' pending local transaction, SqlCommand throws unless it is given that transaction, so use the
	''' overload that takes the transaction in that case.
	''' </summary>
	Friend Shared Sub Delete(scConnection As SqlConnection, lngSalutationID As Long)
		Try

			' *** Build SQL DELETE statement.
			Const cstrSQL As String = "DELETE FROM [xSalutation] " & "WHERE [SalutationID] = @SalutationID"
			' *** Using: http://msdn2.microsoft.com/en-us/library/yh598w02.aspx

			Using cmdToExecute As SqlCommand = New SqlCommand(cstrSQL, scConnection)

				' *** Set timeout to 30 seconds.
				cmdToExecute.CommandTimeout = 30

				' *** Add parameters.
				cmdToExecute.Parameters.AddWithValue("@SalutationID", lngSalutationID)

				' *** Execute query.
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
         Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxSalutation.Delete: Error deleting data from table ""xSalutation"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' The parameter delete on a caller's open connection without a transaction. As in the other
	''' parameter overloads, an empty parameter list removes every row.
	''' </summary>
	Friend Shared Sub Delete(scConnection As SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
		Try

			' *** Build SQL DELETE statement including parameters.
			Dim lstParams As New List(Of String)
			Dim strSQL As String = "DELETE FROM [xSalutation]"

			' *** Parse specified parameters.
			For Each param As System.Data.SqlClient.SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
				lstParams.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
			Next

			' *** Append parameters, if supplied.
			If lstParams.Count > 0 Then
				strSQL &= " WHERE " & System.String.Join(" AND ", lstParams.ToArray)
			End If

			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

				' *** Set timeout to 30 seconds.
				cmdToExecute.CommandTimeout = 30

				' *** Add parameters (Esnures correct datatypes, etc.).
				cmdToExecute.Parameters.AddRange(aspParams)

				' *** Execute query.
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
         Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxSalutation.Delete: Error deleting data from table ""xSalutation"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Deletes by ID inside the caller's transaction, so the delete commits or rolls back with it.
	''' The transaction must belong to scConnection.
	''' </summary>
	Friend Shared Sub Delete(scConnection As SqlConnection, stTransaction As SqlTransaction, lngSalutationID As Long)
		Try

			' *** Build SQL DELETE statement.
			Const cstrSQL As String = "DELETE FROM [xSalutation] " & "WHERE [SalutationID] = @SalutationID"
			' *** Using: http://msdn2.microsoft.com/en-us/library/yh598w02.aspx

			Using cmdToExecute As SqlCommand = New SqlCommand(cstrSQL, scConnection, stTransaction)

				' *** Set timeout to 30 seconds.
				cmdToExecute.CommandTimeout = 30

				' *** Add parameters.
				cmdToExecute.Parameters.AddWithValue("@SalutationID", lngSalutationID)

				' *** Execute query.
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
         Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxSalutation.Delete: Error deleting data from table ""xSalutation"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' The parameter delete inside the caller's transaction. The WHERE clause is built from the
	''' parameter names exactly as in the other parameter overloads.
	''' </summary>
	Friend Shared Sub Delete(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
		Try

			' *** Build SQL DELETE statement including parameters.
			Dim lstParams As New List(Of String)
			Dim strSQL As String = "DELETE FROM [xSalutation]"

			' *** Parse specified parameters.
			For Each param As System.Data.SqlClient.SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
				lstParams.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
			Next

			' *** Append parameters, if supplied.
			If lstParams.Count > 0 Then
				strSQL &= " WHERE " & System.String.Join(" AND ", lstParams.ToArray)
			End If

			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				' *** Set timeout to 30 seconds.
				cmdToExecute.CommandTimeout = 30

				' *** Add parameters (Esnures correct datatypes, etc.).
				cmdToExecute.Parameters.AddRange(aspParams)

				' *** Execute query.
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
         Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxSalutation.Delete: Error deleting data from table ""xSalutation"": " & ex.Message, ex)

		End Try

	End Sub


#End Region

#Region "xSalutation: Friend Methods"

	''' <summary>
	''' Finds a row in an already loaded table without querying the server. Each parameter becomes a
	''' DataTable.Select filter term using the name without its "@" and the value written as a
	''' literal. The function returns the first matching row, or Nothing when no row matches.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtxSalutation, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDrxSalutation
		Dim lstParams As New List(Of String)
		Try

			' *** Parse specified parameters.
			For Each param As System.Data.SqlClient.SqlParameter In aspParams

				' *** Check param name includes leading @ symbol.
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)

				' Strings are quoted and embedded single quotes doubled, so a value such as O'Neil
				' becomes 'O''Neil' inside the filter.
				If TypeOf param.Value Is String Then
					lstParams.Add(param.ParameterName.Substring(1) & " = '" & CStr(param.Value).Replace("'", "''") & "'")
				ElseIf TypeOf param.Value Is Boolean Then
					' CStr of a Boolean yields True or False, which the filter expression syntax
					' accepts as boolean literals.
					lstParams.Add(param.ParameterName.Substring(1) & " = " & CStr(CBool(param.Value)))
				ElseIf TypeOf param.Value Is Date Then
					' Dates are tested before IsNumeric and written between "#" marks in
					' invariant-culture form, so the filter text does not change with the current
					' thread culture.
					lstParams.Add(System.String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, param.ParameterName.Substring(1) & " = #{0}#", param.Value))
				ElseIf IsNumeric(param.Value) Then
					' The invariant number format keeps a period as the decimal separator. For
					' example, a value of 2.5 gives "SalutationID = 2.5" even under a culture that
					' writes "2,5".
					lstParams.Add(System.String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, param.ParameterName.Substring(1) & " = {0}", param.Value))
				ElseIf TypeOf param.Value Is System.Guid Then
					lstParams.Add(param.ParameterName.Substring(1) & " = '" & param.Value.ToString() & "'")
				Else
					' Any other value type, DBNull included, is rejected here. The exception is
					' then wrapped by the handler below.
					Throw New ApplicationException("Cannot select by data type '" & param.Value.GetType.ToString & "' on field [" & param.ParameterName.Substring(1) & "]")
				End If

			Next

         ' With no parameters the filter is an empty string, and Select then returns all current
         ' rows. Select skips rows marked Deleted, and the column names are used without brackets.
         Dim drFoundRows As clsDrxSalutation() = DirectCast(dtTable.Select(System.String.Join(" AND ", lstParams.ToArray)), clsDrxSalutation())

         If (drFoundRows Is Nothing OrElse drFoundRows.Length = 0) Then

            Return Nothing

         End If

         ' Only the first match is returned; any further matches are ignored.
         Return drFoundRows(0)

		Catch ex As System.Threading.ThreadAbortException
         Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxSalutation.LookupDataRowFromTable: Error filtering data in table ""xSalutation"": " & ex.Message, ex)

		End Try

	End Function


	''' <summary>
	''' Filters an already loaded table with the same literal-building rules as
	''' LookupDataRowFromTable, but returns every match. The matches are copies placed in a new
	''' table of the same type.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtxSalutation, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDtxSalutation
		Dim lstParams As New List(Of String)
		Try

			' The result table is built with the public constructor, so it has its own column
			' setup and is independent of dtTable.
			Dim dtReturnTable As New clsDtxSalutation

			' *** Parse specified parameters.
			For Each param As System.Data.SqlClient.SqlParameter In aspParams

				' *** Check param name includes leading @ symbol.
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)

				If TypeOf param.Value Is String Then
					lstParams.Add(param.ParameterName.Substring(1) & " = '" & CStr(param.Value).Replace("'", "''") & "'")
				ElseIf TypeOf param.Value Is Boolean Then
					lstParams.Add(param.ParameterName.Substring(1) & " = " & CStr(CBool(param.Value)))
				ElseIf TypeOf param.Value Is Date Then
					lstParams.Add(System.String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, param.ParameterName.Substring(1) & " = #{0}#", param.Value))
				ElseIf IsNumeric(param.Value) Then
					lstParams.Add(System.String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, param.ParameterName.Substring(1) & " = {0}", param.Value))
				ElseIf TypeOf param.Value Is System.Guid Then
					lstParams.Add(param.ParameterName.Substring(1) & " = '" & param.Value.ToString() & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & param.Value.GetType.ToString & "' on field [" & param.ParameterName.Substring(1) & "]")
				End If

			Next

         Dim drFoundRows As clsDrxSalutation() = DirectCast(dtTable.Select(System.String.Join(" AND ", lstParams.ToArray)), clsDrxSalutation())

         If (drFoundRows IsNot Nothing) Then

            For Each drFoundDataRow As clsDrxSalutation In drFoundRows

               ' ImportRow copies each row's values and row state into the new table. Later
               ' changes to the returned rows therefore do not affect dtTable.
               dtReturnTable.ImportRow(drFoundDataRow)

            Next

         End If

         ' When nothing matches, the table is returned empty rather than as Nothing.
         Return dtReturnTable

		Catch ex As System.Threading.ThreadAbortException
         Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxSalutation.LookupDataTableFromTable: Error filtering data in table ""xSalutation"": " & ex.Message, ex)

		End Try

	End Function


	Friend Shared Function ParamSalutationID(ByVal lngSalutationID As Long) As System.Data.SqlClient.SqlParameter

		Dim spnParameter As New System.Data.SqlClient.SqlParameter

		spnParameter.ParameterName = "@SalutationID"
		spnParameter.SqlDbType = SqlDbType.BigInt
		spnParameter.Value = lngSalutationID

		Return spnParameter

	End Function

	''' <summary>
	''' Builds an exact-value parameter for SalutationName. In FillLike it is still compared with
	''' LIKE, because its value is a String.
	''' </summary>
	Friend Shared Function ParamSalutationName(strSalutationName As String) As System.Data.SqlClient.SqlParameter

		Dim spnParameter As New System.Data.SqlClient.SqlParameter

		spnParameter.ParameterName = "@SalutationName"
		spnParameter.SqlDbType = SqlDbType.VarChar
		spnParameter.Value = strSalutationName

		Return spnParameter

	End Function

   ''' <summary>
   ''' Builds a contains-style pattern for FillLike. The input must not be Nothing, since Replace is
   ''' called on it and there is no handler here. For example, "a_b" becomes "%a[_]b%", which
   ''' matches only a literal underscore between "a" and "b".
   ''' </summary>
   Friend Shared Function LikeParamSalutationName(strSalutationName As String) As System.Data.SqlClient.SqlParameter

      Dim spnParameter As New System.Data.SqlClient.SqlParameter

      spnParameter.ParameterName = "@SalutationName"
      spnParameter.SqlDbType = SqlDbType.VarChar
      ' Underscores and opening brackets in the input are bracketed too, so they match literally.
      spnParameter.Value = "%" & strSalutationName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"

      ' "[" is escaped before "%" and "_". Done in the other order, the brackets just inserted
      ' around "%" or "_" would be escaped again and the pattern would no longer match.
      Return spnParameter

   End Function

#End Region


End Class
