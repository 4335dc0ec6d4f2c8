Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxConfigurations

#Region "Row Requests"
	''' <summary>
	''' Retrieve a column subset from table 'xConfigurations' matching search criteria
	''' </summary>
	''' <param name="scConnection">A Sql Connection</param>
	''' <param name="stTransaction">A Sql Transaction</param>
	''' <param name="aspParams">Array of SQL Parameters which drive the WHERE clause</param>
	''' <returns>clsDrxConfigurations</returns>
	''' <remarks>Uses LIKE Matching for String parameters</remarks>
	Friend Shared Function GetDataRowLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDrxConfigurations
		' Stays Nothing when no row matches, so callers must test for Nothing before reading
		' fields.
		Dim drxReturn As clsDrxConfigurations = Nothing

		Try
			' Build Select Statement
			Dim lstWhereClause As New List(Of String)
			' The column list must line up with the columns of clsDtxConfigurations, because Fill
			' maps result columns to table columns by name.
			Dim strSQL As String = _
			"SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

			' Conditionals
			For Each Param As SqlParameter In aspParams
				' This check runs inside the Try, so it reaches the caller wrapped by the generic
				' catch below, with this exception as InnerException.
				If (Not Param.ParameterName.StartsWith("@")) Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName))
				If (TypeOf (Param.Value) Is String) Then
					' The column name is the parameter name with every leading and trailing '@'
					' trimmed, so each parameter must be named after a real column. For example,
					' "@ConfigurationKey" with value "Print%" gives "[ConfigurationKey] LIKE
					' @ConfigurationKey" and matches every key starting with Print. Any wildcards
					' in the value are the caller's to supply.
					lstWhereClause.Add("[" + Param.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " & Param.ParameterName)
				Else
					' Values that are not strings, including DBNull and Nothing, fall back to
					' equality.
					lstWhereClause.Add("[" + Param.ParameterName.Trim(New Char() {"@"c}) + "] = " & Param.ParameterName)
				End If

			Next
			' With no parameters there is no WHERE clause and the whole table is read. The same
			' parameters are then added to the command, and a SqlParameter can belong to only one
			' parameter collection, so these objects cannot be passed to a second call.
			If (lstWhereClause.Count > 0) Then strSQL += " WHERE " + Join(lstWhereClause.ToArray, " AND ")

			' Retrieve Applicable Record
			Using cmdToExecute As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' Thirty seconds; a slower query raises a SqlException, which the generic catch
				' wraps.
				cmdToExecute.CommandTimeout = 30

				' Execute Select
				cmdToExecute.Parameters.AddRange(aspParams)

				' Return Datatable
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					Using dtReturn As clsDtxConfigurations = New clsDtxConfigurations
						' Fill opens the connection if it is closed and closes it again
						' afterwards. If stTransaction is not Nothing, it must belong to
						' scConnection or the command fails.
						daAdapter.Fill(dtReturn)
						' There is no ORDER BY, so when several rows match, which one comes first
						' is up to the server.
						If (dtReturn.Rows.Count > 0) Then
							' The cast holds because the typed table creates its rows as
							' clsDrxConfigurations. The row is still part of dtReturn after the
							' Using disposes the table.
							drxReturn = DirectCast(dtReturn.Rows(0), clsDrxConfigurations)
						End If
					End Using
				End Using

			End Using
		Catch ex As Threading.ThreadAbortException
			' Rethrown as is, so an aborting thread is not reported as a data error inside an
			' ApplicationException.
			Throw

		Catch ex As Exception
			' Every other failure reaches the caller as an ApplicationException with the original
			' as InnerException. This covers a bad parameter name, a timeout and a failed
			' connection.
			Throw New ApplicationException("clsDbxConfigurations.GetDataRow: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try

		' Return row
		Return drxReturn

	End Function

	''' <summary>
	''' Retrieve a column subset from table 'xConfigurations' matching search criteria
	''' </summary>
	''' <param name="scConnection">A Sql Connection</param>
	''' <param name="stTransaction">A Sql Transaction</param>
	''' <param name="strConfigurationKey">String</param>
	''' <param name="strConfigurationPC">String</param>
	''' <returns>clsDrxConfigurations</returns>
	Friend Shared Function GetDataRow(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal strConfigurationKey As String, ByVal strConfigurationPC As String) As clsDrxConfigurations
		' Nothing when no row has both this key and this PC.
		Dim drxReturn As clsDrxConfigurations = Nothing

		Try
			' Build Select Statement
			Dim strSQL As String = _
			"SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] " & _
				"FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"

			' Retrieve Applicable Record
			Using cmdToExecute As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				' Execute Select
				cmdToExecute.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
				' AddWithValue sends strings as NVarChar. A Nothing argument leaves the parameter
				' without a value, so SQL Server reports it as not supplied and the catch wraps
				' that error.
				cmdToExecute.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)

				' Return Datatable
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					Using dtReturn As clsDtxConfigurations = New clsDtxConfigurations
						daAdapter.Fill(dtReturn)
						If (dtReturn.Rows.Count > 0) Then
							' Both columns are matched exactly; if more than one row shares the
							' pair, only the first one returned is kept.
							drxReturn = DirectCast(dtReturn.Rows(0), clsDrxConfigurations)
						End If
					End Using
				End Using

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.GetDataRow: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try

		' Return row
		Return drxReturn

	End Function

#End Region

#Region "Data Table Requests"

	''' <summary>
	''' Retrieve All Records From Table 'xConfigurations'
	''' </summary>
	''' <param name="scConnection">A Sql Connection</param>
	''' <param name="stTransaction">A Sql Transaction</param>
	''' <returns>clsDtxConfigurations</returns>
	Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDtxConfigurations
		' Returns a new table the caller owns; if xConfigurations has no rows it is empty, never
		' Nothing.
		Dim dtReturn As clsDtxConfigurations

		Try
			' Build Select Statement
			Dim strSQL As String = _
			"SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] " & _
				"FROM [xConfigurations]"

			' Retrieve Applicable Record
			Using cmdToExecute As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				' Execute Select
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dtReturn = New clsDtxConfigurations
					daAdapter.Fill(dtReturn)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try

		' Return table
		Return dtReturn

	End Function

	''' <summary>
	''' Retrieve all records from table 'xConfigurations' sorted by the field(s) specified
	''' </summary>
	''' <param name="scConnection">A Sql Connection</param>
	''' <param name="stTransaction">A Sql Transaction</param>
	''' <param name="strOrderBy">A String specifying the fields to sort by</param>
	''' <returns>clsDtxConfigurations</returns>
	Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDtxConfigurations
		' After CheckOrderBy, the sort text goes into the SQL as is, so it must name real columns,
		' for example "[ConfigurationPC], ConfigurationKey DESC".
		Dim dtReturn As clsDtxConfigurations

		Try
			' Build Select Statement
			Dim strSQL As String = _
			"SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] " & _
				"FROM [xConfigurations]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy(strOrderBy))

			' Retrieve Applicable Record
			Using cmdToExecute As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				' Execute Select
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dtReturn = New clsDtxConfigurations
					daAdapter.Fill(dtReturn)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try

		' Return table
		Return dtReturn

	End Function

	''' <summary>
	''' Retrieve records from table 'xConfigurations' matching search criteria
	''' </summary>
	''' <param name="scConnection">A Sql Connection</param>
	''' <param name="stTransaction">A Sql Transaction</param>
	''' <param name="aspParams">Array of SqlParameters which drive the WHERE clause</param>
	''' <returns>clsDtxConfigurations</returns>
	''' <remarks>Uses Exact Matching</remarks>
	Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtxConfigurations
		' Exact matching: every parameter becomes "[Column] = @Column", joined with AND, so % and
		' _ in string values are literal characters.
		Dim dtReturn As clsDtxConfigurations

		Try
			' Build Select Statement
			Dim lstWhereClause As New List(Of String)
			Dim strSQL As String = _
			"SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

			' Conditionals
			For Each Param As SqlParameter In aspParams
				If (Not Param.ParameterName.StartsWith("@")) Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName))
				lstWhereClause.Add("[" + Param.ParameterName.Trim(New Char() {"@"c}) + "] = " & Param.ParameterName)
			Next
			' No parameters means no WHERE clause and every row is returned.
			If (lstWhereClause.Count > 0) Then strSQL += " WHERE " + Join(lstWhereClause.ToArray, " AND ")

			' Retrieve Applicable Record
			Using cmdToExecute As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				' Execute Select
				cmdToExecute.Parameters.AddRange(aspParams)

				' Return Datatable
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dtReturn = New clsDtxConfigurations
					daAdapter.Fill(dtReturn)
				End Using

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try

		' Return table
		Return dtReturn

	End Function

	''' <summary>
	''' Retrieve column subset from table 'xConfigurations' matching search criteria sorted by the field(s) specified
	''' </summary>
	''' <param name="strOrderBy">String specifying sort fields</param>
	''' <param name="scConnection">A Sql Connection</param>
	''' <param name="stTransaction">A Sql Transaction</param>
	''' <param name="aspParams">Array of SQL Parameters which drive the WHERE clause</param>
	''' <returns>clsDtxConfigurations</returns>
	''' <remarks>Uses Exact Matching</remarks>
	Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtxConfigurations
		' Exact matching as in the parameter overload of GetDataTable, followed by the checked
		' sort.
		Dim dtReturn As clsDtxConfigurations

		Try
			' Build Select Statement
			Dim lstWhereClause As New List(Of String)
			Dim strSQL As String = _
			"SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

			' Conditionals
			For Each Param As SqlParameter In aspParams
				If (Not Param.ParameterName.StartsWith("@")) Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName))
				lstWhereClause.Add("[" + Param.ParameterName.Trim(New Char() {"@"c}) + "] = " & Param.ParameterName)
			Next
			If (lstWhereClause.Count > 0) Then strSQL += " WHERE " + Join(lstWhereClause.ToArray, " AND ")
			' ORDER BY has to follow the WHERE clause, so it is appended last.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " & CheckOrderBy(strOrderBy)

			' Retrieve Applicable Record
			Using cmdToExecute As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				' Execute Select
				cmdToExecute.Parameters.AddRange(aspParams)

				' Return Datatable
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dtReturn = New clsDtxConfigurations
					daAdapter.Fill(dtReturn)
				End Using

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try

		' Return table
		Return dtReturn

	End Function


	''' <summary>
	''' Retrieve column subset from table 'xConfigurations' matching search criteria
	''' </summary>
	''' <param name="scConnection">A Sql Connection</param>
	''' <param name="stTransaction">A Sql Transaction</param>
	''' <param name="aspParams">Array of SQL Parameters which drive the WHERE clause</param>
	''' <returns>clsDtxConfigurations</returns>
	''' <remarks>Uses LIKE Matching for String parameters</remarks>
	Friend Shared Function GetDataTableLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtxConfigurations
		' The filter rules are the same as in GetDataRowLike: string values are LIKE patterns and
		' other values use equality. Here every matching row is returned instead of the first.
		Dim dtReturn As clsDtxConfigurations

		Try
			' Build Select Statement
			Dim lstWhereClause As New List(Of String)
			Dim strSQL As String = _
			"SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

			' Conditionals
			For Each Param As SqlParameter In aspParams
				If (Not Param.ParameterName.StartsWith("@")) Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName))
				If (TypeOf (Param.Value) Is String) Then
					lstWhereClause.Add("[" + Param.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " & Param.ParameterName)
				Else
					lstWhereClause.Add("[" + Param.ParameterName.Trim(New Char() {"@"c}) + "] = " & Param.ParameterName)
				End If

			Next
			If (lstWhereClause.Count > 0) Then strSQL += " WHERE " + Join(lstWhereClause.ToArray, " AND ")

			' Retrieve Applicable Record
			Using cmdToExecute As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				' Execute Select
				cmdToExecute.Parameters.AddRange(aspParams)

				' Return Datatable
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dtReturn = New clsDtxConfigurations
					daAdapter.Fill(dtReturn)
				End Using

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try

		' Return table
		Return dtReturn

	End Function

	''' <summary>
	''' Retrieve column subset from table 'xConfigurations' matching search criteria sorted by the field(s) specified
	''' </summary>
	''' <param name="strOrderBy">String specifying sort fields</param>
	''' <param name="scConnection">A Sql Connection</param>
	''' <param name="stTransaction">A Sql Transaction</param>
	''' <param name="aspParams">Array of SQL Parameters which drive the WHERE clause</param>
	''' <returns>clsDtxConfigurations</returns>
	''' <remarks>Uses LIKE Matching for String parameters</remarks>
	Friend Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtxConfigurations
		' Same LIKE filter as GetDataTableLike; the only difference is the sort appended after the
		' WHERE clause.
		Dim dtReturn As clsDtxConfigurations

		Try
			' Build Select Statement
			Dim lstWhereClause As New List(Of String)
			Dim strSQL As String = _
			"SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

			' Conditionals
			For Each Param As SqlParameter In aspParams
				If (Not Param.ParameterName.StartsWith("@")) Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName))
				If (TypeOf (Param.Value) Is String) Then
					lstWhereClause.Add("[" + Param.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " & Param.ParameterName)
				Else
					lstWhereClause.Add("[" + Param.ParameterName.Trim(New Char() {"@"c}) + "] = " & Param.ParameterName)
				End If

			Next
			If (lstWhereClause.Count > 0) Then strSQL += " WHERE " + Join(lstWhereClause.ToArray, " AND ")
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " & CheckOrderBy(strOrderBy)

			' Retrieve Applicable Record
			Using cmdToExecute As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				' Execute Select
				cmdToExecute.Parameters.AddRange(aspParams)

				' Return Datatable
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dtReturn = New clsDtxConfigurations
					daAdapter.Fill(dtReturn)
				End Using

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try

		' Return table
		Return dtReturn

	End Function

	''' <summary>
	''' Retrieve column subset from table 'xConfigurations' matching search criteria
	''' </summary>
	''' <param name="scConnection">A Sql Connection</param>
	''' <param name="stTransaction">A Sql Transaction</param>
	''' <param name="strConfigurationKey">String</param>
	''' <param name="strConfigurationPC">String</param>
	''' <returns>clsDtxConfigurations</returns>
	Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal strConfigurationKey As String, ByVal strConfigurationPC As String) As clsDtxConfigurations
		' Same query as GetDataRow, but every matching row is returned, and no match gives an
		' empty table rather than Nothing.
		Dim dtReturn As clsDtxConfigurations

		Try
			' Build Select Statement
			Dim strSQL As String = _
			"SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] " & _
				"FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"

			' Retrieve Applicable Record
			Using cmdToExecute As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				' Execute Select
				cmdToExecute.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
				' A Nothing key or PC makes the query fail as described for GetDataRow.
				cmdToExecute.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)

				' Return Datatable
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dtReturn = New clsDtxConfigurations
					daAdapter.Fill(dtReturn)
				End Using

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try

		' Return table
		Return dtReturn

	End Function

	''' <summary>
	''' Retrieve column subset from table 'xConfigurations' sorted by the field(s) specified
	''' </summary>
	''' <param name="strOrderBy">String specifying sort fields</param>
	''' <param name="scConnection">A Sql Connection</param>
	''' <param name="stTransaction">A Sql Transaction</param>
	''' <param name="strConfigurationKey">String</param>
	''' <param name="strConfigurationPC">String</param>
	''' <returns>clsDtxConfigurations</returns>
	Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal strConfigurationKey As String, ByVal strConfigurationPC As String) As clsDtxConfigurations
		' Both filter values are sent as parameters; only the sort text is placed into the SQL,
		' and only after CheckOrderBy.
		Dim dtReturn As clsDtxConfigurations

		Try
			' Build Select Statement
			Dim strSQL As String = _
			"SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] " & _
				"FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy(strOrderBy))

			' Retrieve Applicable Record
			Using cmdToExecute As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				' Execute Select
				cmdToExecute.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
				cmdToExecute.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)

				' Return Datatable
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dtReturn = New clsDtxConfigurations
					daAdapter.Fill(dtReturn)
				End Using

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.GetDataTable: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try

		' Return table
		Return dtReturn

	End Function

#End Region

#Region "Data Set Requests"

	''' <summary>
	''' Retrieve All Records From Table 'xConfigurations'
	''' </summary>
	''' <param name="scConnection">A Sql Connection</param>
	''' <param name="stTransaction">A Sql Transaction</param>
	''' <returns>clsDsxConfigurations</returns>
	Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsxConfigurations
		' Returns a new dataset the caller owns; if xConfigurations has no rows its table is
		' empty.
		Dim dsReturn As clsDsxConfigurations

		Try
			' Build Select Statement
			Dim strSQL As String = _
			"SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] " & _
				"FROM [xConfigurations]"

			' Retrieve Applicable Record
			Using cmdToExecute As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				' Execute Select
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dsReturn = New clsDsxConfigurations
					' The name must match a table in clsDsxConfigurations. If no table has that
					' name, Fill adds a separate untyped table instead of filling the typed one.
					daAdapter.Fill(dsReturn, "xConfigurations")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try

		' Return dataset
		Return dsReturn

	End Function

	''' <summary>
	''' Retrieve All Records From Table 'xConfigurations' sorted by the field(s) specified
	''' </summary>
	''' <param name="strOrderBy">String specifying the fields to sort by</param>
	''' <param name="scConnection">A Sql Connection</param>
	''' <param name="stTransaction">A Sql Transaction</param>
	''' <returns>clsDsxConfigurations</returns>
	Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsxConfigurations
		Dim dsReturn As clsDsxConfigurations

		Try
			' Build Select Statement
			Dim strSQL As String = _
			"SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] " & _
				"FROM [xConfigurations]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy(strOrderBy))

			' Retrieve Applicable Record
			Using cmdToExecute As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				' Execute Select
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dsReturn = New clsDsxConfigurations
					daAdapter.Fill(dsReturn, "xConfigurations")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try

		' Return dataset
		Return dsReturn

	End Function

	''' <summary>
	''' Retrieve column subset from table 'xConfigurations' matching search criteria
	''' </summary>
	''' <param name="scConnection">A Sql Connection</param>
	''' <param name="stTransaction">A Sql Transaction</param>
	''' <param name="aspParams">Array of SqlParameters which drive the WHERE clause</param>
	''' <returns>clsDsxConfigurations</returns>
	''' <remarks>Uses Exact Matching</remarks>
	Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsxConfigurations
		' Exact matching as in the parameter overload of GetDataTable; no parameters returns every
		' row.
		Dim dsReturn As clsDsxConfigurations

		Try
			' Build Select Statement
			Dim lstWhereClause As New List(Of String)
			Dim strSQL As String = _
			"SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

			' Conditionals
			For Each Param As SqlParameter In aspParams
				If (Not Param.ParameterName.StartsWith("@")) Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName))
				lstWhereClause.Add("[" + Param.ParameterName.Trim(New Char() {"@"c}) + "] = " & Param.ParameterName)
			Next
			If (lstWhereClause.Count > 0) Then strSQL += " WHERE " + Join(lstWhereClause.ToArray, " AND ")

			' Retrieve Applicable Record
			Using cmdToExecute As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				' Execute Select
				cmdToExecute.Parameters.AddRange(aspParams)

				' Return Dataset
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dsReturn = New clsDsxConfigurations
					daAdapter.Fill(dsReturn, "xConfigurations")
				End Using

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try

		' Return dataset
		Return dsReturn

	End Function

	''' <summary>
	''' Retrieve column subset from table 'xConfigurations' matching search criteria sorted by the field(s) specified
	''' </summary>
	''' <param name="strOrderBy">Sring specifying sort fields</param>
	''' <param name="scConnection">A Sql Connection</param>
	''' <param name="stTransaction">A Sql Transaction</param>
	''' <param name="aspParams">Array of SqlParameters which drive the WHERE clause</param>
	''' <returns>clsDsxConfigurations</returns>
	''' <remarks>Uses Exact Matching</remarks>
	Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsxConfigurations
		' Exact matching followed by the checked sort; the WHERE clause, if any, comes before
		' ORDER BY.
		Dim dsReturn As clsDsxConfigurations

		Try
			' Build Select Statement
			Dim lstWhereClause As New List(Of String)
			Dim strSQL As String = _
			"SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

			' Conditionals
			For Each Param As SqlParameter In aspParams
				If (Not Param.ParameterName.StartsWith("@")) Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName))
				lstWhereClause.Add("[" + Param.ParameterName.Trim(New Char() {"@"c}) + "] = " & Param.ParameterName)
			Next
			If (lstWhereClause.Count > 0) Then strSQL += " WHERE " + Join(lstWhereClause.ToArray, " AND ")
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " & CheckOrderBy(strOrderBy)

			' Retrieve Applicable Record
			Using cmdToExecute As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				' Execute Select
				cmdToExecute.Parameters.AddRange(aspParams)

				' Return Dataset
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dsReturn = New clsDsxConfigurations
					daAdapter.Fill(dsReturn, "xConfigurations")
				End Using

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try

		' Return dataset
		Return dsReturn

	End Function

	''' <summary>
	''' Retrieve column subset from table 'xConfigurations' matching search criteria
	''' </summary>
	''' <param name="scConnection">A Sql Connection</param>
	''' <param name="stTransaction">A Sql Transaction</param>
	''' <param name="aspParams">Array of SqlParameters which drive the WHERE clause</param>
	''' <returns>clsDsxConfigurations</returns>
	''' <remarks>Uses LIKE Matching for String parameters</remarks>
	Friend Shared Function GetDataSetLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsxConfigurations
		' String values are LIKE patterns and other values use equality, as in GetDataTableLike.
		Dim dsReturn As clsDsxConfigurations

		Try
			' Build Select Statement
			Dim lstWhereClause As New List(Of String)
			Dim strSQL As String = _
			"SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

			' Conditionals
			For Each Param As SqlParameter In aspParams
				If (Not Param.ParameterName.StartsWith("@")) Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName))
				If (TypeOf (Param.Value) Is String) Then
					lstWhereClause.Add("[" + Param.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " & Param.ParameterName)
				Else
					lstWhereClause.Add("[" + Param.ParameterName.Trim(New Char() {"@"c}) + "] = " & Param.ParameterName)
				End If

			Next
			If (lstWhereClause.Count > 0) Then strSQL += " WHERE " + Join(lstWhereClause.ToArray, " AND ")

			' Retrieve Applicable Record
			Using cmdToExecute As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				' Execute Select
				cmdToExecute.Parameters.AddRange(aspParams)

				' Return Dataset
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dsReturn = New clsDsxConfigurations
					daAdapter.Fill(dsReturn, "xConfigurations")
				End Using

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try

		' Return dataset
		Return dsReturn

	End Function

	''' <summary>
	''' Retrieve column subset from table 'xConfigurations' matching search criteria sorted by the field(s) specified
	''' </summary>
	''' <param name="strOrderBy">Sring specifying sort fields</param>
	''' <param name="scConnection">A Sql Connection</param>
	''' <param name="stTransaction">A Sql Transaction</param>
	''' <param name="aspParams">Array of SqlParameters which drive the WHERE clause</param>
	''' <returns>clsDsxConfigurations</returns>
	''' <remarks>Uses LIKE Matching for String parameters</remarks>
	Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsxConfigurations
		' LIKE filtering as in GetDataSetLike, then sorted by the checked sort text.
		Dim dsReturn As clsDsxConfigurations

		Try
			' Build Select Statement
			Dim lstWhereClause As New List(Of String)
			Dim strSQL As String = _
			"SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

			' Conditionals
			For Each Param As SqlParameter In aspParams
				If (Not Param.ParameterName.StartsWith("@")) Then Throw (New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName))
				If (TypeOf (Param.Value) Is String) Then
					lstWhereClause.Add("[" + Param.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " & Param.ParameterName)
				Else
					lstWhereClause.Add("[" + Param.ParameterName.Trim(New Char() {"@"c}) + "] = " & Param.ParameterName)
				End If

			Next
			If (lstWhereClause.Count > 0) Then strSQL += " WHERE " + Join(lstWhereClause.ToArray, " AND ")
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " & CheckOrderBy(strOrderBy)

			' Retrieve Applicable Record
			Using cmdToExecute As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30

				' Execute Select
				cmdToExecute.Parameters.AddRange(aspParams)

				' Return Dataset
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dsReturn = New clsDsxConfigurations
					daAdapter.Fill(dsReturn, "xConfigurations")
				End Using

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.GetDataSet: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try

		' Return dataset
		Return dsReturn

	End Function


#End Region

	''' <summary>
	''' Ensure a sort specification holds only field names, brackets, commas, periods and spaces
	''' </summary>
	''' <param name="strOrderBy">String specifying sort fields</param>
	''' <returns>The sort specification unchanged</returns>
	Private Shared Function CheckOrderBy(strOrderBy As String) As String
		' Allows only a comma-separated list of column names, each optionally followed by ASC or
		' DESC. So "ConfigurationKey DESC, [ConfigurationPC]" passes, while quotes, semicolons,
		' dashes, parentheses and further words throw. An empty string matches and Nothing skips
		' the test; both are returned unchanged, and the callers then leave out ORDER BY. Every
		' caller invokes this inside its Try, so the exception reaches callers wrapped in another
		' ApplicationException.
		If (strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase)) Then Throw (New ApplicationException("Invalid sort specification: " & strOrderBy))
		Return strOrderBy
	End Function

End Class
