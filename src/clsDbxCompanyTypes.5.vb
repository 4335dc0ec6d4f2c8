Option Explicit On
Option Strict On

Imports system.data.sqlclient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxCompanyTypes

#Region "Query Methods"

	''' <summary>
	''' Retrieves a single record from the database as a <see cref="clsDsxCompanyTypes"/> 
	''' dataset using the specified query and active connection.
	''' </summary>
	''' <param name="scConnection">A <see cref="SqlConnection"/>.</param>
	''' <param name="aspParams">Query parameters.</param>
	''' <returns>A <see cref="clsDsxCompanyTypes"/>.</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection,
			ParamArray aspParams() As SqlParameter) As clsDsxCompanyTypes

		' The command carries no transaction. If the connection has an open local SqlTransaction,
		' the command fails with InvalidOperationException; use the overloads that take
		' stTransaction in that case. Fill opens a closed connection and closes it again
		' afterwards, and leaves an already open connection open.
		Try
			' Initializing the return value
			Dim dsxCompanyTypes As clsDsxCompanyTypes

			' Query, from which columns can be added/removed/etc
			Dim strQuery As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			' Build query
			strQuery = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " &
				"FROM [xCompanyTypes]"

			' All criteria are joined with AND. An empty ParamArray adds no WHERE clause, so every
			' row of the table is returned. A Nothing element fails on ParameterName and reaches
			' the caller as the wrapped ApplicationException below. The same SqlParameter
			' instances are added to the command further down, and a SqlParameter can belong to
			' only one command's collection. Passing an instance already attached to another
			' command therefore makes AddRange throw.
			For Each spParam In aspParams
				' Make sure each parameter begins with an AT symbol
				If Not spParam.ParameterName.StartsWith("@") Then
					' This is thrown inside the Try, so the generic Catch below wraps it again.
					' Callers see this message as the InnerException of an outer
					' ApplicationException.
					Throw New ApplicationException(
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' The parameter name doubles as the column name: "@CompanyTypeName" produces
					' "[CompanyTypeName] = @CompanyTypeName". A name that is not a column of
					' xCompanyTypes passes this check and fails only when the query runs. Trim
					' strips every leading and trailing '@', so "@@X" targets column [X].
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				' Add on the criteria for which records to return.  This will restrict the 
				' records in the DataSet to just the ones with the specified ids
				strQuery &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Create a new command from the Query and connection 
			Using cmString As New SqlCommand(strQuery, scConnection)

				' Set the timeout
				cmString.CommandTimeout = 30

				' Add and set the parameters for this command
				cmString.Parameters.AddRange(aspParams)

				' Create a new adapter from the string command
				Using daString As New SqlDataAdapter(cmString)
					' Create a new DataSet object to hold the entries
					dsxCompanyTypes = New clsDsxCompanyTypes()

					' Fill in the Company Types table 
					daString.Fill(DirectCast(dsxCompanyTypes, DataSet), "xCompanyTypes")
				End Using
			End Using

			Return dsxCompanyTypes

		Catch ex As System.Threading.ThreadAbortException
			' This is expected if a report is being aborted
			Throw

		Catch ex As Exception
			' ThreadAbortException is caught first so it propagates without being wrapped. Every
			' other failure, including SQL errors and the parameter-name check, is rewrapped with
			' the table name and keeps the original as InnerException.
			Throw New ApplicationException(
				"clsDbxCompanyTypes.GetRecord: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieves a single record from the database as a <see cref="clsDsxCompanyTypes"/> 
	''' dataset using the specified query and active connection.
	''' </summary>
	''' <param name="scConnection">A <see cref="SqlConnection"/>.</param>
	''' <param name="aspParams">Query Criteria Parameters.</param>
	''' <returns>A <see cref="clsDsxCompanyTypes"/>.</returns>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection,
			ParamArray aspParams() As SqlParameter) As clsDsxCompanyTypes

		' Uses the same name rules as GetRecord. The difference is that String-valued parameters
		' are compared with LIKE.
		Try
			' Initializing the return value
			Dim dsxCompanyTypes As clsDsxCompanyTypes

			' Query, from which columns can be added/removed/etc
			Dim strQuery As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			' Build query
			strQuery = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " &
				"FROM [xCompanyTypes]"

			For Each spParam In aspParams
				' Make sure each parameter begins with an AT symbol
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException(
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Only String values switch the comparison to LIKE, so matching is controlled
					' by wildcards in the value. For example "Ins%" matches names beginning with
					' "Ins", and "_" matches any single character. A string with no wildcard
					' behaves as an equality test. Numbers, booleans and DBNull keep "=".
					If TypeOf spParam.Value Is String Then
						lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
					Else
						' With "=", a DBNull value matches no row, because NULL = NULL is not true
						' in SQL Server under the default ANSI_NULLS setting. The same applies to
						' every "=" criterion built from parameters in this class.
						lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				End If
			Next

			If lstWhere.Count > 0 Then
				' Add on the criteria for which records to return.  This will restrict the 
				' records in the DataSet to just the ones with the specified ids
				strQuery &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Create a new command from the Query and connection 
			Using cmString As New SqlCommand(strQuery, scConnection)

				' Set the timeout
				cmString.CommandTimeout = 30

				' Add and set the parameters for this command
				cmString.Parameters.AddRange(aspParams)

				' Create a new adapter from the string command
				Using daString As New SqlDataAdapter(cmString)
					' Create a new DataSet object to hold the entries
					dsxCompanyTypes = New clsDsxCompanyTypes()

					' Fill in the Company Types table 
					daString.Fill(DirectCast(dsxCompanyTypes, DataSet), "xCompanyTypes")
				End Using
			End Using

			Return dsxCompanyTypes

		Catch ex As System.Threading.ThreadAbortException
			' This is expected if a report is being aborted
			Throw

		Catch ex As Exception
			Throw New ApplicationException(
				"clsDbxCompanyTypes.GetRecord: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieves a single data row from the database using the specified query and 
	''' active connection and transaction.  If more than one row is returned by the 
	''' SELECT statement, only the first one will be returned.  Returns nothing if the 
	''' query returns no rows.
	''' </summary>
	''' <param name="scConnection">A <see cref="SqlConnection"/>.</param>
	''' <param name="stTransaction">The <see cref="SqlTransaction"/></param>
	''' <returns>A <see cref="clsDbxCompanyTypes.clsDrxCompanyTypes"/> or Nothing.</returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection,
			ByVal stTransaction As SqlTransaction) As clsDbxCompanyTypes.clsDrxCompanyTypes

		' The result stays Nothing unless a row is read. An exception never returns a partial row,
		' because every failure is rethrown.
		Dim drxCompanyTypes As clsDbxCompanyTypes.clsDrxCompanyTypes = Nothing
		Dim strQuery As String

		Try
			' Build query
			strQuery = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " &
				"FROM [xCompanyTypes]"

			' Create a new command from the Query and connection
			Using cmString As New SqlCommand(strQuery, scConnection, stTransaction)

				' Set the timeout
				cmString.CommandTimeout = 30

				' Create a new adapter from the string command
				Using daString As New SqlDataAdapter(cmString)

					' Create a new DataTable object to hold the entries
					Using dtxCompanyTypes As New clsDbxCompanyTypes.clsDtxCompanyTypes

						' Fill in the Company Types table 
						daString.Fill(DirectCast(dtxCompanyTypes, DataTable))

						' Rows(0) is whichever row SQL Server sends first. This query has no ORDER
						' BY, so that row is not defined, and this overload returns an arbitrary
						' row when the table holds several. An empty table leaves the result as
						' Nothing.
						If dtxCompanyTypes.Rows.Count > 0 Then
							' DirectCast relies on clsDtxCompanyTypes creating clsDrxCompanyTypes
							' rows. Any other row type raises InvalidCastException, which is
							' wrapped by the Catch below.
							drxCompanyTypes = DirectCast(dtxCompanyTypes.Rows(0),
								clsDbxCompanyTypes.clsDrxCompanyTypes)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This is expected if a report is being aborted

			Throw

		Catch ex As Exception
			Throw New ApplicationException(
				"clsDbxCompanyTypes.GetDataRow: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

		' Return datarow to the calling function
		Return drxCompanyTypes
	End Function

	''' <summary>
	''' Retrieves a single data row from the database using the specified query and 
	''' active connection and transaction.  If more than one row is returned by the 
	''' SELECT statement, only the first one will be returned.  Returns nothing if the 
	''' query returns no rows.
	''' </summary>
	''' <param name="scConnection">A <see cref="SqlConnection"/>.</param>
	''' <param name="stTransaction">The <see cref="SqlTransaction"/></param>
	''' <param name="aspParams">Query criteria parameters.</param>
	''' <returns>A <see cref="clsDbxCompanyTypes.clsDrxCompanyTypes"/> or Nothing.</returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection,
			ByVal stTransaction As SqlTransaction,
			ParamArray aspParams() As SqlParameter) As clsDbxCompanyTypes.clsDrxCompanyTypes

		' Uses the same parameter-name rules as GetRecord, but runs inside stTransaction.
		Dim drxCompanyTypes As clsDbxCompanyTypes.clsDrxCompanyTypes = Nothing
		Dim strQuery As String
		Dim spParam As SqlParameter
		Dim lstWhere As New List(Of String)

		Try
			' Build query
			strQuery = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " &
				"FROM [xCompanyTypes]"

			For Each spParam In aspParams
				' Make sure each parameter begins with an AT symbol
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException(
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				' Add on the criteria for which records to return.  This will restrict the 
				' records in the DataSet to just the ones with the specified ids
				strQuery &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Create a new command from the Query and connection
			Using cmString As New SqlCommand(strQuery, scConnection, stTransaction)

				' Set the timeout
				cmString.CommandTimeout = 30

				' Add and set the parameters for this command
				cmString.Parameters.AddRange(aspParams)

				' Create a new adapter from the string command
				Using daString As New SqlDataAdapter(cmString)

					' Create a new DataTable object to hold the entries
					Using dtxCompanyTypes As New clsDbxCompanyTypes.clsDtxCompanyTypes

						' Fill in the Company Types table 
						daString.Fill(DirectCast(dtxCompanyTypes, DataTable))

						' When the criteria match several rows, only the first is returned and the
						' others are dropped without notice. Without ORDER BY, which row comes
						' first is unspecified.
						If dtxCompanyTypes.Rows.Count > 0 Then
							drxCompanyTypes = DirectCast(dtxCompanyTypes.Rows(0),
								clsDbxCompanyTypes.clsDrxCompanyTypes)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This is expected if a report is being aborted

			Throw

		Catch ex As Exception
			Throw New ApplicationException(
				"clsDbxCompanyTypes.GetDataRow: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

		' Return datarow to the calling function
		Return drxCompanyTypes
	End Function

	''' <summary>
	''' Retrieves a single data row from the database using the specified query and 
	''' active connection and transaction.  If more than one row is returned by the 
	''' SELECT statement, only the first one will be returned.  Returns nothing if the 
	''' query returns no rows.
	''' </summary>
	''' <param name="scConnection">A <see cref="SqlConnection"/>.</param>
	''' <param name="stTransaction">The <see cref="SqlTransaction"/></param>
	''' <param name="aspParams">Query criteria parameters.</param>
	''' <returns>A <see cref="clsDbxCompanyTypes.clsDrxCompanyTypes"/> or Nothing.</returns>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection,
			ByVal stTransaction As SqlTransaction,
			ParamArray aspParams() As SqlParameter) As clsDbxCompanyTypes.clsDrxCompanyTypes

		Dim drxCompanyTypes As clsDbxCompanyTypes.clsDrxCompanyTypes = Nothing
		Dim strQuery As String
		Dim spParam As SqlParameter
		Dim lstWhere As New List(Of String)

		Try
			' Build query
			strQuery = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " &
				"FROM [xCompanyTypes]"

			For Each spParam In aspParams
				' Make sure each parameter begins with an AT symbol
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException(
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Same rule as GetRecordLike: String values use LIKE, every other value uses
					' "=".
					If TypeOf spParam.Value Is String Then
						lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
					Else
						lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				End If
			Next

			If lstWhere.Count > 0 Then
				' Add on the criteria for which records to return.  This will restrict the 
				' records in the DataSet to just the ones with the specified ids
				strQuery &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Create a new command from the Query and connection
			Using cmString As New SqlCommand(strQuery, scConnection, stTransaction)

				' Set the timeout
				cmString.CommandTimeout = 30

				' Add and set the parameters for this command
				cmString.Parameters.AddRange(aspParams)

				' Create a new adapter from the string command
				Using daString As New SqlDataAdapter(cmString)

					' Create a new DataTable object to hold the entries
					Using dtxCompanyTypes As New clsDbxCompanyTypes.clsDtxCompanyTypes

						' Fill in the Company Types table 
						daString.Fill(DirectCast(dtxCompanyTypes, DataTable))

						' LIKE patterns tend to match many rows. The single row returned is then
						' whichever one the server sent first.
						If dtxCompanyTypes.Rows.Count > 0 Then
							drxCompanyTypes = DirectCast(dtxCompanyTypes.Rows(0),
								clsDbxCompanyTypes.clsDrxCompanyTypes)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This is expected if a report is being aborted

			Throw

		Catch ex As Exception
			Throw New ApplicationException(
				"clsDbxCompanyTypes.GetDataRow: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

		' Return datarow to the calling function
		Return drxCompanyTypes
	End Function

	''' <summary>
	''' Returns a single data row matching the specified ID value or Nothing if no row 
	''' matches.
	''' </summary>
	''' <param name="scConnection">A <see cref="SqlConnection"/>.</param>
	''' <param name="stTransaction">The <see cref="SqlTransaction"/></param>
	''' <param name="lngCompanyTypeID">ID value to match.</param>
	''' <returns>A <see cref="clsDbxCompanyTypes.clsDrxCompanyTypes"/> or Nothing.</returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection,
			ByVal stTransaction As SqlTransaction, ByVal lngCompanyTypeID As Long) As clsDbxCompanyTypes.clsDrxCompanyTypes
		Dim drxCompanyTypes As clsDbxCompanyTypes.clsDrxCompanyTypes = Nothing
		Dim strQuery As String

		' AddWithValue infers the SQL type from the Long argument, so @CompanyTypeID is sent as
		' bigint. The other ID overloads below do the same.
		Try
			' Build query
			strQuery = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " &
				"FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID"

			' Create a new command from the Query and connection
			Using cmString As New SqlCommand(strQuery, scConnection, stTransaction)

				' Set the timeout
				cmString.CommandTimeout = 30

				' Add and set this parameter
				cmString.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)

				' Create a new adapter from the string command
				Using daString As New SqlDataAdapter(cmString)

					' Create a new DataTable object to hold the entries
					Using dtxCompanyTypes As New clsDbxCompanyTypes.clsDtxCompanyTypes

						' Fill in the Company Types table 
						daString.Fill(DirectCast(dtxCompanyTypes, DataTable))

						' No row with this ID leaves the result as Nothing rather than raising an
						' error.
						If dtxCompanyTypes.Rows.Count > 0 Then
							drxCompanyTypes = DirectCast(dtxCompanyTypes.Rows(0),
								clsDbxCompanyTypes.clsDrxCompanyTypes)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This is expected if a report is being aborted

			Throw

		Catch ex As Exception
			Throw New ApplicationException(
				"clsDbxCompanyTypes.GetDataRow: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

		' Return datarow to the calling function
		Return drxCompanyTypes
	End Function

	''' <summary>
	''' Returns a <see cref="clsDtxCompanyTypes"/> object containing all rows in
	''' the table.
	''' </summary>
	''' <param name="scConnection">Active <see cref="SqlConnection"/> to use.</param>
	''' <param name="stTransaction">Active <see cref="SqlTransaction"/> to use.</param>
	''' <returns>A populate <see cref="clsDtxCompanyTypes"/></returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection,
			ByVal stTransaction As SqlTransaction) As clsDbxCompanyTypes.clsDtxCompanyTypes

		' The table is assigned inside the Using. Any failure before that point throws, so Return
		' never hands back an unassigned variable.
		Dim dtxCompanyTypes As clsDbxCompanyTypes.clsDtxCompanyTypes
		Dim strQuery As String

		' CommandTimeout is measured in seconds. A value of 0 would mean no limit, and a query
		' that runs longer than the limit fails into the Catch below.
		Try
			' Build query
			strQuery = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " &
				"FROM [xCompanyTypes]"

			' Create a new command from the Query and connection
			Using cmString As New SqlCommand(strQuery, scConnection, stTransaction)

				' Set the timeout
				cmString.CommandTimeout = 30

				' Create a new adapter from the string command
				Using daString As New SqlDataAdapter(cmString)

					' Create a new DataTable object to hold the entries
					dtxCompanyTypes = New clsDbxCompanyTypes.clsDtxCompanyTypes

					' Fill in the Company Types table 
					daString.Fill(DirectCast(dtxCompanyTypes, DataTable))
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This is expected if a report is being aborted

			Throw

		Catch ex As Exception
			Throw New ApplicationException(
				"clsDbxCompanyTypes.GetDataTable: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

		' Return datatable to the calling function
		Return dtxCompanyTypes
	End Function

	''' <summary>
	''' Returns a <see cref="clsDtxCompanyTypes"/> object containing all rows in
	''' the table.
	''' </summary>
	''' <param name="strOrderBy">Sort Expression</param>
	''' <param name="scConnection">Active <see cref="SqlConnection"/> to use.</param>
	''' <param name="stTransaction">Active <see cref="SqlTransaction"/> to use.</param>
	''' <returns>A populate <see cref="clsDtxCompanyTypes"/></returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection,
		 ByVal stTransaction As SqlTransaction) As clsDbxCompanyTypes.clsDtxCompanyTypes

		Dim dtxCompanyTypes As clsDbxCompanyTypes.clsDtxCompanyTypes
		Dim strQuery As String

		' The sort expression is validated while the query text is built, before anything is sent
		' to the server. A rejected expression reaches the caller as the wrapped
		' ApplicationException.
		Try
			' Build query 
			strQuery = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " &
				"FROM [xCompanyTypes] ORDER BY " & ValidateCompanyTypesOrderBy(strOrderBy)

			' Create a new command from the Query and connection
			Using cmString As New SqlCommand(strQuery, scConnection, stTransaction)

				' Set the timeout
				cmString.CommandTimeout = 30

				' Create a new adapter from the string command
				Using daString As New SqlDataAdapter(cmString)
					' Create a new DataTable object to hold the entries
					dtxCompanyTypes = New clsDbxCompanyTypes.clsDtxCompanyTypes

					' Fill in the Company Types table 
					daString.Fill(DirectCast(dtxCompanyTypes, DataTable))
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This is expected if a report is being aborted

			Throw

		Catch ex As Exception
			Throw New ApplicationException(
				"clsDbxCompanyTypes.GetDataTable: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

		' Return datatable to the calling function
		Return dtxCompanyTypes
	End Function

	''' <summary>
	''' Returns a <see cref="clsDtxCompanyTypes"/> object containing matching rows.
	''' </summary>
	''' <param name="scConnection">Active <see cref="SqlConnection"/> to use.</param>
	''' <param name="stTransaction">Active <see cref="SqlTransaction"/> to use.</param>
	''' <param name="aspParams">Query Criteria</param>
	''' <returns>A populate <see cref="clsDtxCompanyTypes"/></returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection,
			ByVal stTransaction As SqlTransaction,
			ParamArray aspParams() As SqlParameter) As clsDbxCompanyTypes.clsDtxCompanyTypes

		Dim dtxCompanyTypes As clsDbxCompanyTypes.clsDtxCompanyTypes
		Dim strQuery As String
		Dim spParam As SqlParameter
		Dim lstWhere As New List(Of String)

		Try
			' Build query
			strQuery = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " &
				"FROM [xCompanyTypes]"

			' An empty ParamArray returns the whole table, the same as the overload without
			' criteria.
			For Each spParam In aspParams
				' Make sure each parameter begins with an AT symbol
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException(
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				' Add on the criteria for which records to return.  This will restrict the 
				' records in the DataSet to just the ones with the specified ids
				strQuery &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Create a new command from the Query and connection
			Using cmString As New SqlCommand(strQuery, scConnection, stTransaction)

				' Set the timeout
				cmString.CommandTimeout = 30

				' Add and set the parameters for this command
				cmString.Parameters.AddRange(aspParams)

				' Create a new adapter from the string command
				Using daString As New SqlDataAdapter(cmString)

					' Create a new DataTable object to hold the entries
					dtxCompanyTypes = New clsDbxCompanyTypes.clsDtxCompanyTypes

					' Fill in the Company Types table 
					daString.Fill(DirectCast(dtxCompanyTypes, DataTable))
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This is expected if a report is being aborted

			Throw

		Catch ex As Exception
			Throw New ApplicationException(
				"clsDbxCompanyTypes.GetDataTable: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

		' Return datatable to the calling function
		Return dtxCompanyTypes
	End Function

	''' <summary>
	''' Returns a <see cref="clsDtxCompanyTypes"/> object containing matching rows.
	''' </summary>
	''' <param name="strOrderBy">Sort Expression</param>
	''' <param name="scConnection">Active <see cref="SqlConnection"/> to use.</param>
	''' <param name="stTransaction">Active <see cref="SqlTransaction"/> to use.</param>
	''' <param name="aspParams">Query Criteria</param>
	''' <returns>A populate <see cref="clsDtxCompanyTypes"/></returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection,
			ByVal stTransaction As SqlTransaction,
			ParamArray aspParams() As SqlParameter) As clsDbxCompanyTypes.clsDtxCompanyTypes

		Dim dtxCompanyTypes As clsDbxCompanyTypes.clsDtxCompanyTypes
		Dim strQuery As String
		Dim spParam As SqlParameter
		Dim lstWhere As New List(Of String)

		Try
			' Build query
			strQuery = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " &
				"FROM [xCompanyTypes]"

			' Criteria here always use "=", even for String values. Use GetDataTableLikeSort for
			' pattern matching.
			For Each spParam In aspParams
				' Make sure each parameter begins with an AT symbol
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException(
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				' Add on the criteria for which records to return.  This will restrict the 
				' records in the DataSet to just the ones with the specified ids
				strQuery &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' ORDER BY must follow WHERE in the SQL text, so the sort is appended only after the
			' criteria.
			strQuery &= " ORDER BY " & ValidateCompanyTypesOrderBy(strOrderBy)

			' Create a new command from the Query and connection
			Using cmString As New SqlCommand(strQuery, scConnection, stTransaction)

				' Set the timeout
				cmString.CommandTimeout = 30

				' Add and set the parameters for this command
				cmString.Parameters.AddRange(aspParams)

				' Create a new adapter from the string command
				Using daString As New SqlDataAdapter(cmString)

					' Create a new DataTable object to hold the entries
					dtxCompanyTypes = New clsDbxCompanyTypes.clsDtxCompanyTypes

					' Fill in the Company Types table 
					daString.Fill(DirectCast(dtxCompanyTypes, DataTable))
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This is expected if a report is being aborted

			Throw

		Catch ex As Exception
			Throw New ApplicationException(
				"clsDbxCompanyTypes.GetDataTable: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

		' Return datatable to the calling function
		Return dtxCompanyTypes
	End Function

	''' <summary>
	''' Returns a <see cref="clsDtxCompanyTypes"/> object containing matching rows.
	''' </summary>
	''' <param name="scConnection">Active <see cref="SqlConnection"/> to use.</param>
	''' <param name="stTransaction">Active <see cref="SqlTransaction"/> to use.</param>
	''' <param name="aspParams">Query Criteria</param>
	''' <returns>A populate <see cref="clsDtxCompanyTypes"/></returns>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection,
			ByVal stTransaction As SqlTransaction,
			ParamArray aspParams() As SqlParameter) As clsDbxCompanyTypes.clsDtxCompanyTypes

		Dim dtxCompanyTypes As clsDbxCompanyTypes.clsDtxCompanyTypes
		Dim strQuery As String
		Dim spParam As SqlParameter
		Dim lstWhere As New List(Of String)

		Try
			' Build query
			strQuery = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " &
				"FROM [xCompanyTypes]"

			For Each spParam In aspParams
				' Make sure each parameter begins with an AT symbol
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException(
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Choosing between LIKE and "=" depends on the runtime type of Value, not on
					' the SqlDbType set on the parameter.
					If TypeOf spParam.Value Is String Then
						lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
					Else
						lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				End If
			Next

			If lstWhere.Count > 0 Then
				' Add on the criteria for which records to return.  This will restrict the 
				' records in the DataSet to just the ones with the specified ids
				strQuery &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Create a new command from the Query and connection
			Using cmString As New SqlCommand(strQuery, scConnection, stTransaction)

				' Set the timeout
				cmString.CommandTimeout = 30

				' Add and set the parameters for this command
				cmString.Parameters.AddRange(aspParams)

				' Create a new adapter from the string command
				Using daString As New SqlDataAdapter(cmString)

					' Create a new DataTable object to hold the entries
					dtxCompanyTypes = New clsDbxCompanyTypes.clsDtxCompanyTypes

					' Fill in the Company Types table 
					daString.Fill(DirectCast(dtxCompanyTypes, DataTable))
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This is expected if a report is being aborted

			Throw

		Catch ex As Exception
			Throw New ApplicationException(
				"clsDbxCompanyTypes.GetDataTable: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

		' Return datatable to the calling function
		Return dtxCompanyTypes
	End Function

	''' <summary>
	''' Returns a <see cref="clsDtxCompanyTypes"/> object containing matching rows.
	''' </summary>
	''' <param name="strOrderBy">Sort Expression</param>
	''' <param name="scConnection">Active <see cref="SqlConnection"/> to use.</param>
	''' <param name="stTransaction">Active <see cref="SqlTransaction"/> to use.</param>
	''' <param name="aspParams">Query Criteria</param>
	''' <returns>A populate <see cref="clsDtxCompanyTypes"/></returns>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection,
			ByVal stTransaction As SqlTransaction,
			ParamArray aspParams() As SqlParameter) As clsDbxCompanyTypes.clsDtxCompanyTypes

		' Combines the LIKE criteria of GetDataTableLike with a validated sort. Both the parameter
		' names and the sort items must name columns of xCompanyTypes.
		Dim dtxCompanyTypes As clsDbxCompanyTypes.clsDtxCompanyTypes
		Dim strQuery As String
		Dim spParam As SqlParameter
		Dim lstWhere As New List(Of String)

		Try
			' Build query
			strQuery = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " &
				"FROM [xCompanyTypes]"

			For Each spParam In aspParams
				' Make sure each parameter begins with an AT symbol
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException(
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					If TypeOf spParam.Value Is String Then
						lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
					Else
						lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				End If
			Next

			If lstWhere.Count > 0 Then
				' Add on the criteria for which records to return.  This will restrict the 
				' records in the DataSet to just the ones with the specified ids
				strQuery &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Appended after the LIKE and "=" criteria for the same reason as in GetDataTableSort.
			' An invalid expression stops the call before the command is created.
			strQuery &= " ORDER BY " & ValidateCompanyTypesOrderBy(strOrderBy)

			' Create a new command from the Query and connection
			Using cmString As New SqlCommand(strQuery, scConnection, stTransaction)

				' Set the timeout
				cmString.CommandTimeout = 30

				' Add and set the parameters for this command
				cmString.Parameters.AddRange(aspParams)

				' Create a new adapter from the string command
				Using daString As New SqlDataAdapter(cmString)

					' Create a new DataTable object to hold the entries
					dtxCompanyTypes = New clsDbxCompanyTypes.clsDtxCompanyTypes

					' Fill in the Company Types table 
					daString.Fill(DirectCast(dtxCompanyTypes, DataTable))
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This is expected if a report is being aborted

			Throw

		Catch ex As Exception
			Throw New ApplicationException(
				"clsDbxCompanyTypes.GetDataTable: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

		' Return datatable to the calling function
		Return dtxCompanyTypes
	End Function

	''' <summary>
	''' Returns a <see cref="clsDtxCompanyTypes"/> object containing all rows in
	''' the table that match the specified ID value.
	''' </summary>
	''' <param name="scConnection">Active <see cref="SqlConnection"/> to use.</param>
	''' <param name="stTransaction">Active <see cref="SqlTransaction"/> to use.</param>
	''' <param name="lngCompanyTypeID">ID value to match.</param>
	''' <returns>A populate <see cref="clsDtxCompanyTypes"/></returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection,
			ByVal stTransaction As SqlTransaction, ByVal lngCompanyTypeID As Long) As clsDbxCompanyTypes.clsDtxCompanyTypes

		Dim dtxCompanyTypes As clsDbxCompanyTypes.clsDtxCompanyTypes
		Dim strQuery As String

		Try
			' Build query
			strQuery = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " &
				"FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID"

			' Create a new command from the Query and connection
			Using cmString As New SqlCommand(strQuery, scConnection, stTransaction)

				' Set the timeout
				cmString.CommandTimeout = 30

				' Add and set this parameter
				cmString.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)

				' Create a new adapter from the string command
				Using daString As New SqlDataAdapter(cmString)

					' Create a new DataTable object to hold the entries
					dtxCompanyTypes = New clsDbxCompanyTypes.clsDtxCompanyTypes

					' Fill in the Company Types table 
					daString.Fill(DirectCast(dtxCompanyTypes, DataTable))
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This is expected if a report is being aborted

			Throw

		Catch ex As Exception
			Throw New ApplicationException(
				"clsDbxCompanyTypes.GetDataTable: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

		' Return datatable to the calling function
		Return dtxCompanyTypes
	End Function

	''' <summary>
	''' Returns a <see cref="clsDtxCompanyTypes"/> object containing all rows in
	''' the table that match the specified ID value.
	''' </summary>
	''' <param name="strOrderBy">Sort Expression</param>
	''' <param name="scConnection">Active <see cref="SqlConnection"/> to use.</param>
	''' <param name="stTransaction">Active <see cref="SqlTransaction"/> to use.</param>
	''' <param name="lngCompanyTypeID">ID value to match.</param>
	''' <returns>A populate <see cref="clsDtxCompanyTypes"/></returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection,
			ByVal stTransaction As SqlTransaction, ByVal lngCompanyTypeID As Long) As clsDbxCompanyTypes.clsDtxCompanyTypes

		' Sorting changes the result only when more than one row carries the given ID.
		Dim dtxCompanyTypes As clsDbxCompanyTypes.clsDtxCompanyTypes
		Dim strQuery As String

		Try
			' Build query
			strQuery = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " &
				"FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID ORDER BY " & ValidateCompanyTypesOrderBy(strOrderBy)

			' Create a new command from the Query and connection
			Using cmString As New SqlCommand(strQuery, scConnection, stTransaction)

				' Set the timeout
				cmString.CommandTimeout = 30

				' Add and set this parameter
				cmString.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)

				' Create a new adapter from the string command
				Using daString As New SqlDataAdapter(cmString)

					' Create a new DataTable object to hold the entries
					dtxCompanyTypes = New clsDbxCompanyTypes.clsDtxCompanyTypes

					' Fill in the Company Types table 
					daString.Fill(DirectCast(dtxCompanyTypes, DataTable))
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This is expected if a report is being aborted

			Throw

		Catch ex As Exception
			Throw New ApplicationException(
				"clsDbxCompanyTypes.GetDataTable: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

		' Return datatable to the calling function
		Return dtxCompanyTypes
	End Function

	''' <summary>
	''' Returns a <see cref="clsDsxCompanyTypes"/> DataSet containing all rows in
	''' all tables.
	''' </summary>
	''' <param name="scConnection">Active <see cref="SqlConnection"/> to use.</param>
	''' <param name="stTransaction">Active <see cref="SqlTransaction"/> to use.</param>
	''' <returns>A populate <see cref="clsDsxCompanyTypes"/> DataSet</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection,
		 ByVal stTransaction As SqlTransaction) As clsDsxCompanyTypes

		' The table name "xCompanyTypes" given to Fill must match the table in clsDsxCompanyTypes.
		' DataAdapter fills the table with that name, and adds a new untyped table if none exists.
		Dim dsxCompanyTypes As clsDsxCompanyTypes
		Dim strQuery As String

		Try
			' Build query
			strQuery = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " &
				"FROM [xCompanyTypes]"

			' Create a new command from the Query and connection
			Using cmString As New SqlCommand(strQuery, scConnection, stTransaction)

				' Set the timeout
				cmString.CommandTimeout = 30

				' Create a new adapter from the string command
				Using daString As New SqlDataAdapter(cmString)

					' Create a new DataSet object to hold the entries
					dsxCompanyTypes = New clsDsxCompanyTypes

					' Fill in the Company Types table 
					daString.Fill(DirectCast(dsxCompanyTypes, DataSet), "xCompanyTypes")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This is expected if a report is being aborted

			Throw

		Catch ex As Exception
			Throw New ApplicationException(
				"clsDbxCompanyTypes.GetDataSet: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

		' Return datatable to the calling function
		Return dsxCompanyTypes
	End Function

	''' <summary>
	''' Returns a <see cref="clsDsxCompanyTypes"/> DataSet containing all rows in
	''' all tables.
	''' </summary>
	''' <param name="strOrderBy">Sort Expression</param>
	''' <param name="scConnection">Active <see cref="SqlConnection"/> to use.</param>
	''' <param name="stTransaction">Active <see cref="SqlTransaction"/> to use.</param>
	''' <returns>A populate <see cref="clsDsxCompanyTypes"/> DataSet</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection,
		 ByVal stTransaction As SqlTransaction) As clsDsxCompanyTypes

		' Same fill as GetDataSet, with the validated sort expression controlling the row order
		' inside the dataset's table.
		Dim dsxCompanyTypes As clsDsxCompanyTypes
		Dim strQuery As String

		Try
			' Build query
			strQuery = "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " &
				"FROM [xCompanyTypes] ORDER BY " & ValidateCompanyTypesOrderBy(strOrderBy)

			' Create a new command from the Query and connection
			Using cmString As New SqlCommand(strQuery, scConnection, stTransaction)

				' Set the timeout
				cmString.CommandTimeout = 30

				' Create a new adapter from the string command
				Using daString As New SqlDataAdapter(cmString)

					' Create a new DataSet object to hold the entries
					dsxCompanyTypes = New clsDsxCompanyTypes

					' Fill in the Company Types table 
					daString.Fill(DirectCast(dsxCompanyTypes, DataSet), "xCompanyTypes")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This is expected if a report is being aborted

			Throw

		Catch ex As Exception
			Throw New ApplicationException(
				"clsDbxCompanyTypes.GetDataSet: Error retrieving data from table ""xCompanyTypes"": " & ex.Message, ex)
		End Try

		' Return datatable to the calling function
		Return dsxCompanyTypes
	End Function

	''' <summary>
	''' Checks that a sort expression names only columns of the table, each optionally
	''' followed by ASC or DESC, and returns it unchanged.
	''' </summary>
	''' <param name="strOrderBy">Sort Expression</param>
	''' <returns>The validated sort expression.</returns>
	Private Shared Function ValidateCompanyTypesOrderBy(ByVal strOrderBy As String) As String
		Dim strItem As String

		' Nothing and "" are rejected because "ORDER BY " with no expression is invalid SQL.
		' Callers that do not need a sort order should use the overloads without Sort in the name.
		If String.IsNullOrEmpty(strOrderBy) Then
			Throw New ApplicationException("Invalid sort expression.")
		End If

		' A trailing or doubled comma, as in "CompanyTypeName,", yields an empty item that fails
		' the pattern. The whole expression is then rejected rather than trimmed.
		For Each strItem In strOrderBy.Split(","c)
			' Each comma-separated item must be one of the three column names, optionally in
			' square brackets, optionally followed by ASC or DESC, in any letter case. For example
			' "CompanyTypeName DESC, [CompanyTypeID]" passes, while "CompanyTypeName;" and
			' "LEN(CompanyTypeName)" fail. The ^ and $ anchors force the whole item to match, so
			' nothing may follow the direction keyword.
			If Not Regex.IsMatch(strItem, "^\s*\[?(CompanyTypeID|CompanyTypeName|CompanyTypeShow)\]?(\s+(ASC|DESC))?\s*$",
					RegexOptions.IgnoreCase) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
		Next

		' The input is returned exactly as given, not rebuilt from the match. Whatever the pattern
		' above accepts is appended to the SQL text verbatim, so widening the pattern widens what
		' can reach the ORDER BY clause.
		Return strOrderBy
	End Function

#End Region

End Class
