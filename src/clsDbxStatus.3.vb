' Reads rows of the [xStatus] table (columns StatusID and StatusName) into typed containers: a
' clsDsxStatus dataset, a clsDtxStatus table or a single clsDrxStatus row. Each method builds a
' SELECT and may add a WHERE clause. The WHERE clause comes either from the names of
' caller-supplied SqlParameter objects or from a StatusID key. A method may also append an ORDER
' BY screened by CheckOrderBy, then fills the result through a SqlDataAdapter. Dataset methods
' open and close their own connection from g_strConnectionString, while row and table methods run
' on a connection the caller passes in. Failures other than thread aborts are rethrown as
' ApplicationException with the original exception kept as the inner exception.
Option Compare Binary
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxStatus

#Region "Data Operations - Get Functions"


#Region "Dataset Operations - Like"
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsxStatus

		' Assigned only inside the Try; every failure path throws, so the Return below is reached
		' only after a successful Fill.
		Dim dsData As clsDsxStatus

		Try
			Dim strCommand As String
			Dim salParams As New List(Of String)

			strCommand = "SELECT " & _
			 "[StatusID], [StatusName] FROM [xStatus]"
			For Each spThisParam As SqlParameter In aspParams
				' The column name is taken from the parameter name, so each parameter must be
				' named "@" plus an existing xStatus column. This throw happens before any
				' connection is opened, and the general Catch below rewraps it.
				If Not spThisParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
				End If
				' The operator is picked by the runtime type of Value, not by the column. A Long,
				' Integer or DBNull value gets "=", so @StatusID = 3 gives "[StatusID] =
				' @StatusID".
				If TypeOf spThisParam.Value Is String Then
					' Trim strips '@' from both ends, so "@StatusName" becomes "[StatusName]". The
					' right-hand side still names the parameter, so the value is bound rather than
					' pasted into the SQL text.
					salParams.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThisParam.ParameterName)
				Else
					salParams.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
				End If
			Next
			' With @StatusID = 5 and @StatusName = "A%", the command becomes "SELECT ... FROM
			' [xStatus] WHERE [StatusID] = @StatusID AND [StatusName] LIKE @StatusName".
			If salParams.Count > 0 Then strCommand &= " WHERE " & Join(salParams.ToArray, " AND ")

			' Dataset methods own their connection: it is opened here and closed when the Using
			' block ends, including on an exception.
			Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scnConnection.Open()
				Using scmCommand As New SqlClient.SqlCommand(strCommand, scnConnection)
					' CommandTimeout is in seconds. A query running longer raises a SqlException,
					' which the general Catch wraps like any other failure.
					scmCommand.CommandTimeout = 30
					' The caller's SqlParameter objects themselves are attached to this command. A
					' SqlParameter can belong to only one SqlParameterCollection at a time, so
					' callers should build fresh parameters for each call.
					scmCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
						dsData = New clsDsxStatus
						' Naming the table "xStatus" maps the result set onto the dataset's table
						' of that name.
						sdaAdapter.Fill(dsData, "xStatus")
					End Using 'sdaAdapter
				End Using 'scmCommand
				scnConnection.Close()
			End Using 'scnConnection

		Catch exThreadAbort As Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged. This clause must stay ahead of the
			' general Catch, which would otherwise wrap the abort.
			Throw
		Catch ex As Exception
			' The wrapper puts the original message into its own text and keeps the original
			' exception as InnerException, so SQL error details survive.
			Throw New ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try

		Return dsData

	End Function

	''' <summary>
	''' Same filtering as GetDataSetLike, plus an optional sort. The sort text comes first because a
	''' ParamArray must be the last parameter.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsxStatus

		Dim dsData As clsDsxStatus

		Try
			Dim strCommand As String
			Dim salParams As New List(Of String)

			strCommand = "SELECT " & _
			 "[StatusID], [StatusName] FROM [xStatus]"
			For Each spThisParam As SqlParameter In aspParams
				If Not spThisParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
				End If
				If TypeOf spThisParam.Value Is String Then
					salParams.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThisParam.ParameterName)
				Else
					salParams.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
				End If
			Next
			If salParams.Count > 0 Then strCommand &= " WHERE " & Join(salParams.ToArray, " AND ")

			' ORDER BY is appended after the WHERE clause, as SQL requires. "[StatusName] DESC"
			' gives "... WHERE ... ORDER BY [StatusName] DESC". Text that fails CheckOrderBy
			' throws before any connection is opened, and that error is wrapped by the Catch
			' below.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strCommand &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scnConnection.Open()
				Using scmCommand As New SqlClient.SqlCommand(strCommand, scnConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
						dsData = New clsDsxStatus
						sdaAdapter.Fill(dsData, "xStatus")
					End Using 'sdaAdapter
				End Using 'scmCommand
				scnConnection.Close()
			End Using 'scnConnection

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try

		Return dsData

	End Function

#End Region

#Region "Dataset Operations - Single Key"
	''' <summary>
	''' Fetches the rows whose StatusID equals the key into a new dataset. An unknown key yields a
	''' dataset with an empty xStatus table, not Nothing.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal lngStatusID As Long) As clsDsxStatus

		Dim dsData As clsDsxStatus

		Try
			Dim strCommand As String

			strCommand = "SELECT " & _
			 "[StatusID], [StatusName] FROM [xStatus] WHERE [StatusID] = @StatusID"
			Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scnConnection.Open()
				Using scmCommand As New SqlClient.SqlCommand(strCommand, scnConnection)
					scmCommand.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Long argument and binds the key as
					' a parameter value.
					scmCommand.Parameters.AddWithValue("@StatusID", lngStatusID)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
						dsData = New clsDsxStatus
						sdaAdapter.Fill(dsData, "xStatus")
					End Using 'sdaAdapter
				End Using 'scmCommand
				scnConnection.Close()
			End Using 'scnConnection

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try

		Return dsData

	End Function

	''' <summary>
	''' Key lookup with an optional sort; a Nothing or blank strOrderBy leaves the command identical
	''' to GetDataSet(Long).
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngStatusID As Long) As clsDsxStatus

		Dim dsData As clsDsxStatus

		Try
			Dim strCommand As String

			' With "[StatusName]" the command ends "WHERE [StatusID] = @StatusID ORDER BY
			' [StatusName]"; with "" it ends at the WHERE clause.
			strCommand = "SELECT " & _
			 "[StatusID], [StatusName] FROM [xStatus] WHERE [StatusID] = @StatusID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy(strOrderBy))

			Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scnConnection.Open()
				Using scmCommand As New SqlClient.SqlCommand(strCommand, scnConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddWithValue("@StatusID", lngStatusID)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
						dsData = New clsDsxStatus
						sdaAdapter.Fill(dsData, "xStatus")
					End Using 'sdaAdapter
				End Using 'scmCommand
				scnConnection.Close()
			End Using 'scnConnection

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.GetDataSet: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try

		Return dsData

	End Function
#End Region

#Region "Dataset Operations - Multiple Keys"
	''' <summary>
	''' Runs the same query and returns the same dataset shape as GetDataSet(Long); the two differ
	''' only in the prefix of the error message.
	''' </summary>
	Friend Shared Function GetRecord(ByVal lngStatusID As Long) As clsDsxStatus

		Dim dsData As clsDsxStatus

		Try
			Dim strCommand As String

			strCommand = "SELECT " & _
			 "[StatusID], [StatusName] FROM [xStatus] WHERE [StatusID] = @StatusID"
			Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scnConnection.Open()
				Using scmCommand As New SqlClient.SqlCommand(strCommand, scnConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddWithValue("@StatusID", lngStatusID)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
						dsData = New clsDsxStatus
						sdaAdapter.Fill(dsData, "xStatus")
					End Using 'sdaAdapter
				End Using 'scmCommand
				scnConnection.Close()
			End Using 'scnConnection

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.GetRecord: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try

		Return dsData

	End Function
	''' <summary>
	''' Exact-match filter. Unlike the Like methods, every parameter uses "=", strings included, so
	''' a value of "Op%" matches only the literal text "Op%".
	''' </summary>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsxStatus

		Dim dsData As clsDsxStatus

		Try
			Dim strCommand As String
			Dim salParams As New List(Of String)

			strCommand = "SELECT " & _
			 "[StatusID], [StatusName] FROM [xStatus]"
			For Each spThisParam As SqlParameter In aspParams
				If Not spThisParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
				End If
				salParams.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
			Next
			If salParams.Count > 0 Then strCommand &= " WHERE " & Join(salParams.ToArray, " AND ")

			Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scnConnection.Open()
				Using scmCommand As New SqlClient.SqlCommand(strCommand, scnConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
						dsData = New clsDsxStatus
						sdaAdapter.Fill(dsData, "xStatus")
					End Using 'sdaAdapter
				End Using 'scmCommand
				scnConnection.Close()
			End Using 'scnConnection

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.GetRecord: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try

		Return dsData

	End Function

	''' <summary>
	''' Same LIKE-or-equals rules as GetDataSetLike; only the error-message prefix differs.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsxStatus

		Dim dsData As clsDsxStatus

		Try
			Dim strCommand As String
			Dim salParams As New List(Of String)

			strCommand = "SELECT " & _
			 "[StatusID], [StatusName] FROM [xStatus]"
			For Each spThisParam As SqlParameter In aspParams
				If Not spThisParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
				End If
				If TypeOf spThisParam.Value Is String Then
					salParams.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThisParam.ParameterName)
				Else
					salParams.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
				End If
			Next
			If salParams.Count > 0 Then strCommand &= " WHERE " & Join(salParams.ToArray, " AND ")

			Using scnConnection As New SqlClient.SqlConnection(g_strConnectionString)
				scnConnection.Open()
				Using scmCommand As New SqlClient.SqlCommand(strCommand, scnConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
						dsData = New clsDsxStatus
						sdaAdapter.Fill(dsData, "xStatus")
					End Using 'sdaAdapter
				End Using 'scmCommand
				scnConnection.Close()
			End Using 'scnConnection

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.GetRecord: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try

		Return dsData

	End Function
#End Region

#Region "DataRow"
	''' <summary>
	''' Works on the caller's connection, which this method neither opens nor closes. Fill opens a
	''' closed connection for the call and closes it again, and leaves an already open one open.
	''' Returns the first row of the unfiltered table, or Nothing when the table is empty. Without
	''' ORDER BY the server decides which row comes first.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDbxStatus.clsDrxStatus

		' Stays Nothing when no row is read, so callers must test the result before using it.
		Dim drxStatus As clsDrxStatus = Nothing
		Dim strCommand As String

		Try
			strCommand = "SELECT " & _
			 "[StatusID], [StatusName] FROM [xStatus]"
			Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection)
				scmCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Using dtxStatus As New clsDtxStatus
						sdaAdapter.Fill(dtxStatus)
						' The CType relies on the typed clsDtxStatus table creating its rows as
						' clsDrxStatus. Only row 0 is kept; any further rows are dropped.
						If dtxStatus.Rows.Count > 0 Then drxStatus = CType(dtxStatus.Rows(0), clsDrxStatus)
					End Using
				End Using 'sdaAdapter
			End Using 'scmCommand

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.GetDataRow: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try

		Return drxStatus

	End Function

	''' <summary>
	''' Exact-match filter on the caller's connection, returning the first matching row or Nothing.
	''' With no parameters it behaves like the one-argument overload.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbxStatus.clsDrxStatus

		Dim drxStatus As clsDrxStatus = Nothing
		Dim strCommand As String
		Dim salParams As New List(Of String)

		Try
			strCommand = "SELECT " & _
			 "[StatusID], [StatusName] FROM [xStatus]"
			For Each spThisParam As SqlParameter In aspParams
				If Not spThisParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
				End If
				salParams.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
			Next
			If salParams.Count > 0 Then strCommand &= " WHERE " & Join(salParams.ToArray, " AND ")

			Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Using dtxStatus As New clsDtxStatus
						sdaAdapter.Fill(dtxStatus)
						If dtxStatus.Rows.Count > 0 Then drxStatus = CType(dtxStatus.Rows(0), clsDrxStatus)
					End Using
				End Using 'sdaAdapter
			End Using 'scmCommand

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.GetDataRow: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try

		Return drxStatus

	End Function

	''' <summary>
	''' LIKE-or-equals variant of the row lookup. A wildcard such as "A%" may match several rows,
	''' but only the first one read is returned.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbxStatus.clsDrxStatus

		Dim drxStatus As clsDrxStatus = Nothing
		Dim strCommand As String
		Dim salParams As New List(Of String)

		Try
			strCommand = "SELECT " & _
			 "[StatusID], [StatusName] FROM [xStatus]"
			For Each spThisParam As SqlParameter In aspParams
				If Not spThisParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
				End If
				If TypeOf spThisParam.Value Is String Then
					salParams.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThisParam.ParameterName)
				Else
					salParams.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
				End If
			Next
			If salParams.Count > 0 Then strCommand &= " WHERE " & Join(salParams.ToArray, " AND ")

			Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Using dtxStatus As New clsDtxStatus
						sdaAdapter.Fill(dtxStatus)
						If dtxStatus.Rows.Count > 0 Then drxStatus = CType(dtxStatus.Rows(0), clsDrxStatus)
					End Using
				End Using 'sdaAdapter
			End Using 'scmCommand

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.GetDataRow: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try

		Return drxStatus

	End Function

	''' <summary>
	''' Key lookup on the caller's connection; returns the row whose StatusID equals the key, or
	''' Nothing if none exists.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal lngStatusID As Long) As clsDbxStatus.clsDrxStatus

		Dim drxStatus As clsDrxStatus = Nothing
		Dim strCommand As String

		Try
			strCommand = "SELECT " & _
			 "[StatusID], [StatusName] FROM [xStatus] WHERE [StatusID] = @StatusID"
			Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@StatusID", lngStatusID)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Using dtxStatus As New clsDtxStatus
						sdaAdapter.Fill(dtxStatus)
						If dtxStatus.Rows.Count > 0 Then drxStatus = CType(dtxStatus.Rows(0), clsDrxStatus)
					End Using
				End Using 'sdaAdapter
			End Using 'scmCommand

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.GetDataRow: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try

		Return drxStatus

	End Function
#End Region

#Region "DataTable"
	''' <summary>
	''' Returns every xStatus row in a new typed table, reading over the caller's connection.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDbxStatus.clsDtxStatus

		Dim strCommand As String

		Try
			strCommand = "SELECT " & _
			 "[StatusID], [StatusName] FROM [xStatus]"
			Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection)
				scmCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					' Not wrapped in Using because ownership passes to the caller. The Return
					' inside the Using blocks still disposes the command and the adapter.
					Dim dtxStatus As New clsDtxStatus
					sdaAdapter.Fill(dtxStatus)
					Return dtxStatus
				End Using 'sdaAdapter
			End Using 'scmCommand

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Whole table, optionally sorted. Parameter order here puts the sort text before the
	''' connection, unlike GetDataTable.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDbxStatus.clsDtxStatus

		Dim strCommand As String

		Try
			' A blank or Nothing strOrderBy skips CheckOrderBy and leaves the rows in server
			' order.
			strCommand = "SELECT " & _
			 "[StatusID], [StatusName] FROM [xStatus]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy(strOrderBy))
			Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection)
				scmCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dtxStatus As New clsDtxStatus
					sdaAdapter.Fill(dtxStatus)
					Return dtxStatus
				End Using 'sdaAdapter
			End Using 'scmCommand

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Exact-match filter on the caller's connection. With no parameters it returns the whole
	''' table, like the one-argument overload.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbxStatus.clsDtxStatus

		Dim strCommand As String
		Dim salParams As New List(Of String)

		Try
			strCommand = "SELECT " & _
			 "[StatusID], [StatusName] FROM [xStatus]"
			For Each spThisParam As SqlParameter In aspParams
				If Not spThisParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
				End If
				salParams.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
			Next
			If salParams.Count > 0 Then strCommand &= " WHERE " & Join(salParams.ToArray, " AND ")

			Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dtxStatus As New clsDtxStatus
					sdaAdapter.Fill(dtxStatus)
					Return dtxStatus
				End Using 'sdaAdapter
			End Using 'scmCommand

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Exact-match filter plus an optional sort, combining the clause-building steps of
	''' GetDataTable and GetDataTableSort.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbxStatus.clsDtxStatus

		Dim strCommand As String
		Dim salParams As New List(Of String)

		Try
			strCommand = "SELECT " & _
			 "[StatusID], [StatusName] FROM [xStatus]"
			For Each spThisParam As SqlParameter In aspParams
				If Not spThisParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
				End If
				salParams.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
			Next
			If salParams.Count > 0 Then strCommand &= " WHERE " & Join(salParams.ToArray, " AND ")
			' Must run after the WHERE clause is appended, so that the final text reads "... WHERE
			' ... ORDER BY ...".
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strCommand &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dtxStatus As New clsDtxStatus
					sdaAdapter.Fill(dtxStatus)
					Return dtxStatus
				End Using 'sdaAdapter
			End Using 'scmCommand

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Table form of the LIKE-or-equals search. String parameters become LIKE tests, and every
	''' other value becomes an equality test.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbxStatus.clsDtxStatus

		Dim strCommand As String
		Dim salParams As New List(Of String)

		Try
			strCommand = "SELECT " & _
			 "[StatusID], [StatusName] FROM [xStatus]"
			For Each spThisParam As SqlParameter In aspParams
				If Not spThisParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
				End If
				If TypeOf spThisParam.Value Is String Then
					salParams.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThisParam.ParameterName)
				Else
					salParams.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)
				End If
			Next
			If salParams.Count > 0 Then strCommand &= " WHERE " & Join(salParams.ToArray, " AND ")

			Using scmCommand As New SqlClient.SqlCommand(strCommand, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dtxStatus As New clsDtxStatus
					sdaAdapter.Fill(dtxStatus)
					Return dtxStatus
				End Using 'sdaAdapter
			End Using 'scmCommand

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxStatus.GetDataTable: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#End Region

	''' <summary>
	''' Sort columns cannot be passed as SqlParameters, so the ORDER BY text is concatenated into
	''' the SQL. This check allows only a comma-separated list of column names, each optionally
	''' followed by COLLATE and ASC or DESC. For example, "[StatusName] DESC, [StatusID]" passes,
	''' and any text containing a semicolon, quote, dash, parenthesis or further word throws. The
	''' callers leave out ORDER BY for a Nothing or blank value and do not call this check.
	''' </summary>
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

		' One sort item has four parts. The first is a column name, either a bare word or a
		' bracketed run of word characters and spaces. Further dot-separated parts may follow,
		' then an optional COLLATE name and an optional ASC or DESC. "x.[Status Name] COLLATE
		' Latin1_General_CI_AS DESC" matches one item. "[Status-Name]" does not, because a hyphen
		' is neither a word character nor a space.
		Dim strItem As String = "\s*(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+COLLATE\s+\w+)?(?:\s+(?:ASC|DESC))?\s*"
		' The ^ and $ anchors force the whole string to match, not just a prefix. IgnoreCase
		' accepts "desc" and "collate" in lower case. A trailing comma, as in "StatusID, ", fails
		' because every comma must be followed by another item. A Nothing input becomes "", which
		' fails because an item needs at least one word character.
		If Not Regex.IsMatch(If(strOrderBy, ""), "^" & strItem & "(?:," & strItem & ")*$", RegexOptions.IgnoreCase) Then
			Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
		End If
		' Returns the input unchanged, so the validated text is inserted into the SQL exactly as
		' the caller wrote it.
		Return strOrderBy

	End Function

End Class
