Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbxLicenseServer

	'''<summary>
	''' Get Records DataSet LIKE - Sort
	'''</summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenseServer

		'Get the data from the database into a new dataset
		Try

			' Builds "SELECT ... FROM [xLicenseServer] WHERE ... ORDER BY strOrderBy". strOrderBy
			' is appended as SQL text, not as a parameter, so it must already be a valid ORDER BY
			' list such as "[LicenseServerDate] DESC". An empty string leaves out ORDER BY.
			Dim sSQLSelect As String

			' Create a list to hold the where clauses and add the each parameter
			' to it as we enumerate over each of them.
			Dim whereClauses As New List(Of String)

			' Specify the database table and the params as the where condition
			sSQLSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

			' Loop through the array of parameters and add them to the where clause.
			For Each oParam As SqlParameter In aspParams

				' Each parameter name doubles as a column name, so "@LicenseServerValue" filters
				' on [LicenseServerValue]. This check throws inside the Try, so callers receive it
				' as the InnerException of the ApplicationException built below.
				If Not oParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
				End If

				' Only String values get LIKE, so any % or _ wildcards go in the value itself.
				' "@LicenseServerKey" = "ABC%" gives "[LicenseServerKey] LIKE @LicenseServerKey"
				' and matches keys starting with ABC. Dates, numbers and DBNull fall through to
				' "=".
				If TypeOf (oParam.Value) Is String Then
					' Trim removes '@' from both ends of the name, not only the leading one.
					whereClauses.Add("[" & oParam.ParameterName.Trim("@"c) & "] LIKE " & oParam.ParameterName)
				Else
					whereClauses.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
				End If

			Next

			' If there are items in the array, add the WHERE statement and then
			' join each of the items to the where condition.
			If whereClauses.Count > 0 Then
				' Conditions are joined with AND, so a row must meet every one. With no parameters
				' there is no WHERE, and every row comes back in strOrderBy order.
				sSQLSelect &= " WHERE " & Join(whereClauses.ToArray, " AND ")
			End If

			' Add the ORDER BY
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then sSQLSelect &= " ORDER BY " & strOrderBy

			Using cn As New SqlConnection(g_strConnectionString)

				'Open the connection
				cn.Open()

				' A SqlParameter can belong to only one command's parameter collection. Each call
				' therefore needs its own parameter objects, and passing ones already added to
				' another command makes AddRange throw.
				Using cmd As New SqlCommand(sSQLSelect, cn)

					'Set the command timeout
					cmd.CommandTimeout = 30

					' Add the params to the command
					cmd.Parameters.AddRange(aspParams)

					' Fill loads rows into the dataset's "xLicenseServer" table. When nothing
					' matches, that table is empty and the dataset is still returned, never
					' Nothing.
					Using da As New SqlDataAdapter(cmd)

						'Create a new dataset
						GetDataSetLikeSort = New clsDsxLicenseServer()

						'Fill the dataset
						da.Fill(DirectCast(GetDataSetLikeSort, DataSet), "xLicenseServer")

					End Using

				End Using

				' The Using block closes the connection on every exit path, including exceptions;
				' this Close covers only the normal one.
				cn.Close()

			End Using

		Catch ex As ThreadAbortException

			'Do not process these exceptions (new in .NET Framework 2.0)    							

			Throw

		Catch ex As Exception

			'Throw the exception
			Throw New ApplicationException("clsDbxLicenseServer." &
					"GetDataSet: Error retrieving data " &
					"from table ""xLicenseServer"": " &
					ex.Message, ex)

		Finally

			'Do any required cleanup

		End Try

	End Function

	'''<summary>
	''' Get Records DataSet
	'''</summary>
	Friend Shared Function GetDataSet(ByVal strLicenseServerKey As String) As clsDsxLicenseServer

		'Get the data from the database into a new dataset
		Try

			' Exact match on the key. A key with no row returns an empty dataset rather than
			' Nothing.
			Dim sSQLSelect As String

			'Specify the database table and the primary key in the where condition	
			sSQLSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer] WHERE [LicenseServerKey] = @LicenseServerKey"

			Using cn As New SqlConnection(g_strConnectionString)

				'Open the connection
				cn.Open()

				' AddWithValue takes its type from the String passed in. A Nothing key leaves the
				' parameter without a value, SQL Server rejects the query as missing it, and the
				' caller sees the wrapped ApplicationException.
				Using cmd As New SqlCommand(sSQLSelect, cn)

					'Set the command timeout
					cmd.CommandTimeout = 30

					'Add each parameter to the command							
					cmd.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)

					Using da As New SqlDataAdapter(cmd)

						'Create a new dataset
						GetDataSet = New clsDsxLicenseServer()

						'Fill the dataset
						da.Fill(DirectCast(GetDataSet, DataSet), "xLicenseServer")

					End Using

				End Using

				cn.Close()

			End Using

		Catch ex As ThreadAbortException

			'Do not process these exceptions (new in .NET Framework 2.0)    							

			Throw

		Catch ex As Exception

			'Throw the exception
			Throw New ApplicationException("clsDbxLicenseServer." &
					"GetDataSet: Error retrieving data " &
					"from table ""xLicenseServer"": " &
					ex.Message, ex)

		Finally

			'Do any required cleanup

		End Try

	End Function

	'''<summary>
	''' Get Records DataSet - Sort
	'''</summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal strLicenseServerKey As String) As clsDsxLicenseServer

		'Get the data from the database into a new dataset
		Try

			' Key filter as in GetDataSet, plus strOrderBy appended as raw SQL text; it must be a
			' valid ORDER BY list or the query fails.
			Dim sSQLSelect As String

			'Specify the database table and the primary key in the where condition	
			sSQLSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer] WHERE [LicenseServerKey] = @LicenseServerKey"

			'Specify the order by statement
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then sSQLSelect &= " ORDER BY " & strOrderBy

			Using cn As New SqlConnection(g_strConnectionString)

				'Open the connection
				cn.Open()

				Using cmd As New SqlCommand(sSQLSelect, cn)

					'Set the command timeout
					cmd.CommandTimeout = 30

					'Add each parameter to the command							
					cmd.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)

					Using da As New SqlDataAdapter(cmd)

						'Create a new dataset
						GetDataSetSort = New clsDsxLicenseServer()

						'Fill the dataset
						da.Fill(DirectCast(GetDataSetSort, DataSet), "xLicenseServer")

					End Using

				End Using

				cn.Close()

			End Using

		Catch ex As ThreadAbortException

			'Do not process these exceptions (new in .NET Framework 2.0)    							

			Throw

		Catch ex As Exception

			'Throw the exception
			Throw New ApplicationException("clsDbxLicenseServer." &
					"GetDataSet: Error retrieving data " &
					"from table ""xLicenseServer"": " &
					ex.Message, ex)

		Finally

			'Do any required cleanup

		End Try

	End Function

	'''<summary>
	''' Get Records
	'''</summary>
	Friend Shared Function GetRecord(ByVal strLicenseServerKey As String) As clsDsxLicenseServer

		'Get the data from the database into a new dataset
		Try

			' Same query and result shape as GetDataSet(strLicenseServerKey); only the method name
			' in the error message differs.
			Dim sSQLSelect As String

			'Specify the database table and the primary key in the where condition	
			sSQLSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer] WHERE [LicenseServerKey] = @LicenseServerKey"

			Using cn As New SqlConnection(g_strConnectionString)

				'Open the connection
				cn.Open()

				Using cmd As New SqlCommand(sSQLSelect, cn)

					'Set the command timeout
					cmd.CommandTimeout = 30

					'Add each parameter to the command							
					cmd.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)

					Using da As New SqlDataAdapter(cmd)

						'Create a new dataset
						GetRecord = New clsDsxLicenseServer()

						'Fill the dataset
						da.Fill(DirectCast(GetRecord, DataSet), "xLicenseServer")

					End Using

				End Using

				cn.Close()

			End Using

		Catch ex As ThreadAbortException

			'Do not process these exceptions (new in .NET Framework 2.0)    							

			Throw

		Catch ex As Exception

			'Throw the exception
			Throw New ApplicationException("clsDbxLicenseServer." &
					"GetRecord: Error retrieving data " &
					"from table ""xLicenseServer"": " &
					ex.Message, ex)

		Finally

			'Do any required cleanup

		End Try

	End Function

	'''<summary>
	''' Get Records
	'''</summary>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenseServer

		'Get the data from the database into a new dataset
		Try

			Dim sSQLSelect As String

			' Create a list to hold the where clauses and add the each parameter
			' to it as we enumerate over each of them.
			Dim whereClauses As New List(Of String)

			' Specify the database table and the params as the where condition
			sSQLSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

			' Loop through the array of parameters and add them to the where clause.
			For Each oParam As SqlParameter In aspParams

				' Parameter names map to columns as in the LIKE variants, and this check is
				' likewise wrapped by the outer catch.
				If Not oParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
				End If

				' "=" is used for every value type, strings included, so % and _ in a String value
				' are compared literally.
				whereClauses.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)

			Next

			' If there are items in the array, add the WHERE statement and then
			' join each of the items to the where condition.
			If whereClauses.Count > 0 Then
				' AND-joined; with no parameters every row is returned, unsorted.
				sSQLSelect &= " WHERE " & Join(whereClauses.ToArray, " AND ")
			End If

			Using cn As New SqlConnection(g_strConnectionString)

				'Open the connection
				cn.Open()

				Using cmd As New SqlCommand(sSQLSelect, cn)

					'Set the command timeout
					cmd.CommandTimeout = 30

					' Add the params to the command
					cmd.Parameters.AddRange(aspParams)

					Using da As New SqlDataAdapter(cmd)

						'Create a new dataset
						GetRecord = New clsDsxLicenseServer()

						'Fill the dataset
						da.Fill(DirectCast(GetRecord, DataSet), "xLicenseServer")

					End Using

				End Using

				cn.Close()

			End Using

		Catch ex As ThreadAbortException

			'Do not process these exceptions (new in .NET Framework 2.0)    							

			Throw

		Catch ex As Exception

			'Throw the exception
			Throw New ApplicationException("clsDbxLicenseServer." &
					"GetRecord: Error retrieving data " &
					"from table ""xLicenseServer"": " &
					ex.Message, ex)

		Finally

			'Do any required cleanup

		End Try

	End Function

	'''<summary>
	''' Get Records LIKE
	'''</summary>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenseServer

		'Get the data from the database into a new dataset
		Try

			Dim sSQLSelect As String

			' Create a list to hold the where clauses and add the each parameter
			' to it as we enumerate over each of them.
			Dim whereClauses As New List(Of String)

			' Specify the database table and the params as the where condition
			sSQLSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

			' Loop through the array of parameters and add them to the where clause.
			For Each oParam As SqlParameter In aspParams

				If Not oParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
				End If

				' String values get LIKE with caller-supplied wildcards; every other value, DBNull
				' included, gets "=".
				If TypeOf (oParam.Value) Is String Then
					whereClauses.Add("[" & oParam.ParameterName.Trim("@"c) & "] LIKE " & oParam.ParameterName)
				Else
					whereClauses.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
				End If

			Next

			' If there are items in the array, add the WHERE statement and then
			' join each of the items to the where condition.
			If whereClauses.Count > 0 Then
				sSQLSelect &= " WHERE " & Join(whereClauses.ToArray, " AND ")
			End If

			Using cn As New SqlConnection(g_strConnectionString)

				'Open the connection
				cn.Open()

				Using cmd As New SqlCommand(sSQLSelect, cn)

					'Set the command timeout
					cmd.CommandTimeout = 30

					' Add the params to the command
					cmd.Parameters.AddRange(aspParams)

					Using da As New SqlDataAdapter(cmd)

						'Create a new dataset
						GetRecordLike = New clsDsxLicenseServer()

						'Fill the dataset
						da.Fill(DirectCast(GetRecordLike, DataSet), "xLicenseServer")

					End Using

				End Using

				cn.Close()

			End Using

		Catch ex As ThreadAbortException

			'Do not process these exceptions (new in .NET Framework 2.0)    							

			Throw

		Catch ex As Exception

			'Throw the exception
			Throw New ApplicationException("clsDbxLicenseServer." &
					"GetRecord: Error retrieving data " &
					"from table ""xLicenseServer"": " &
					ex.Message, ex)

		Finally

			'Do any required cleanup

		End Try

	End Function

	'''<summary>
	''' Get Data Row, Requires an Open Connection
	'''</summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrxLicenseServer

		' Stays Nothing when the query returns no rows, so callers must test for Nothing.
		GetDataRow = Nothing

		'Get the data from the database into a new data table
		Try

			Dim sSQLSelect As String

			'Specify the database table
			sSQLSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

			' The caller owns scConnection; it is not disposed here. Fill leaves the connection in
			' the state it was passed in.
			Using cmd As New SqlCommand(sSQLSelect, scConnection)

				'Set the command timeout
				cmd.CommandTimeout = 30

				Using da As New SqlDataAdapter(cmd)

					Using dtData As New clsDtxLicenseServer()

						'Fill the data table
						da.Fill(dtData)

						' Only the first row is kept. With no filter and no ORDER BY, which row
						' comes first is up to the server.
						If dtData.Rows.Count > 0 Then
							' The cast relies on clsDtxLicenseServer producing clsDrxLicenseServer
							' rows. Any other row type throws InvalidCastException, which is
							' wrapped below.
							GetDataRow = DirectCast(dtData.Rows(0), clsDrxLicenseServer)
						End If

					End Using

				End Using

			End Using

		Catch ex As ThreadAbortException

			'Do not process these exceptions (new in .NET Framework 2.0)    							

			Throw

		Catch ex As Exception

			'Throw the exception
			Throw New ApplicationException("clsDbxLicenseServer." &
					"GetDataRow: Error retrieving data " &
					"from table ""xLicenseServer"": " &
					ex.Message, ex)

		Finally

			'Do any required cleanup

		End Try

	End Function

	'''<summary>
	''' Get Data Row, Requires an Open Connection
	'''</summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrxLicenseServer

		' Nothing when no row matches every condition.
		GetDataRow = Nothing

		'Get the data from the database into a new data table
		Try

			Dim sSQLSelect As String

			' Create a list to hold the where clauses and add the each parameter
			' to it as we enumerate over each of them.
			Dim whereClauses As New List(Of String)

			' Specify the database table and the params as the where condition
			sSQLSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

			' Loop through the array of parameters and add them to the where clause.
			For Each oParam As SqlParameter In aspParams

				' The name check throws inside the Try and reaches callers wrapped.
				If Not oParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
				End If

				' Equality only, so wildcard characters in String values are literal.
				whereClauses.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)

			Next

			' If there are items in the array, add the WHERE statement and then
			' join each of the items to the where condition.
			If whereClauses.Count > 0 Then
				' With no parameters this reduces to the unfiltered overload, and the first row is
				' whatever the server returns first.
				sSQLSelect &= " WHERE " & Join(whereClauses.ToArray, " AND ")
			End If

			Using cmd As New SqlCommand(sSQLSelect, scConnection)

				'Set the command timeout
				cmd.CommandTimeout = 30

				' Add the params to the command
				cmd.Parameters.AddRange(aspParams)

				Using da As New SqlDataAdapter(cmd)

					Using dtData As New clsDtxLicenseServer()

						'Fill the data table
						da.Fill(dtData)

						' Rows after the first are dropped. Callers wanting all matches use
						' GetDataTable with the same parameters.
						If dtData.Rows.Count > 0 Then
							GetDataRow = DirectCast(dtData.Rows(0), clsDrxLicenseServer)
						End If

					End Using

				End Using

			End Using

		Catch ex As ThreadAbortException

			'Do not process these exceptions (new in .NET Framework 2.0)    							

			Throw

		Catch ex As Exception

			'Throw the exception
			Throw New ApplicationException("clsDbxLicenseServer." &
					"GetDataRow: Error retrieving data " &
					"from table ""xLicenseServer"": " &
					ex.Message, ex)

		Finally

			'Do any required cleanup

		End Try

	End Function

	'''<summary>
	''' Get Data Row LIKE, Requires an Open Connection
	'''</summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrxLicenseServer

		' Nothing when no row matches every condition.
		GetDataRowLike = Nothing

		'Get the data from the database into a new data table
		Try

			Dim sSQLSelect As String

			' Create a list to hold the where clauses and add the each parameter
			' to it as we enumerate over each of them.
			Dim whereClauses As New List(Of String)

			' Specify the database table and the params as the where condition
			sSQLSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

			' Loop through the array of parameters and add them to the where clause.
			For Each oParam As SqlParameter In aspParams

				If Not oParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
				End If

				' String values get LIKE, so "%" alone matches any non-NULL value in that column.
				' Other types get "=".
				If TypeOf (oParam.Value) Is String Then
					whereClauses.Add("[" & oParam.ParameterName.Trim("@"c) & "] LIKE " & oParam.ParameterName)
				Else
					whereClauses.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
				End If

			Next

			' If there are items in the array, add the WHERE statement and then
			' join each of the items to the where condition.
			If whereClauses.Count > 0 Then
				sSQLSelect &= " WHERE " & Join(whereClauses.ToArray, " AND ")
			End If

			Using cmd As New SqlCommand(sSQLSelect, scConnection)

				'Set the command timeout
				cmd.CommandTimeout = 30

				' Add the params to the command
				cmd.Parameters.AddRange(aspParams)

				Using da As New SqlDataAdapter(cmd)

					Using dtData As New clsDtxLicenseServer()

						'Fill the data table
						da.Fill(dtData)

						' Several rows can match a pattern; only the first, in server order, is
						' returned.
						If dtData.Rows.Count > 0 Then
							GetDataRowLike = DirectCast(dtData.Rows(0), clsDrxLicenseServer)
						End If

					End Using

				End Using

			End Using

		Catch ex As ThreadAbortException

			'Do not process these exceptions (new in .NET Framework 2.0)    							

			Throw

		Catch ex As Exception

			'Throw the exception
			Throw New ApplicationException("clsDbxLicenseServer." &
					"GetDataRow: Error retrieving data " &
					"from table ""xLicenseServer"": " &
					ex.Message, ex)

		Finally

			'Do any required cleanup

		End Try

	End Function

	'''<summary>
	''' Get Data Row, Requires an Open Connection
	'''</summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal strLicenseServerKey As String) As clsDrxLicenseServer

		' Nothing when the key has no row. A Nothing key fails as a missing parameter and is
		' wrapped below.
		GetDataRow = Nothing

		'Get the data from the database into a new data table
		Try

			Dim sSQLSelect As String

			'Specify the database table and the primary key in the where condition	
			sSQLSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer] WHERE [LicenseServerKey] = @LicenseServerKey"

			Using cmd As New SqlCommand(sSQLSelect, scConnection)

				'Set the command timeout
				cmd.CommandTimeout = 30

				'Add each parameter to the command							
				cmd.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)

				Using da As New SqlDataAdapter(cmd)

					Using dtData As New clsDtxLicenseServer()

						'Fill the data table
						da.Fill(dtData)

						' Rows after the first are dropped, in server order.
						If dtData.Rows.Count > 0 Then
							GetDataRow = DirectCast(dtData.Rows(0), clsDrxLicenseServer)
						End If

					End Using

				End Using

			End Using

		Catch ex As ThreadAbortException

			'Do not process these exceptions (new in .NET Framework 2.0)    							

			Throw

		Catch ex As Exception

			'Throw the exception
			Throw New ApplicationException("clsDbxLicenseServer." &
					"GetDataRow: Error retrieving data " &
					"from table ""xLicenseServer"": " &
					ex.Message, ex)

		Finally

			'Do any required cleanup

		End Try

	End Function

	'''<summary>
	''' Get Data Table, Requires an Open Connection
	'''</summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtxLicenseServer

		'Get the data from the database into a new data table
		Try

			' Whole table with no filter and no sort; a new table is built on every call.
			Dim sSQLSelect As String

			'Specify the database table
			sSQLSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

			' The caller owns scConnection; it is neither closed nor disposed here.
			Using cmd As New SqlCommand(sSQLSelect, scConnection)

				'Set the command timeout
				cmd.CommandTimeout = 30

				Using da As New SqlDataAdapter(cmd)

					'Create a new data table
					GetDataTable = New clsDtxLicenseServer()

					'Fill the data table
					da.Fill(GetDataTable)

				End Using

			End Using

		Catch ex As ThreadAbortException

			'Do not process these exceptions (new in .NET Framework 2.0)    							

			Throw

		Catch ex As Exception

			'Throw the exception
			Throw New ApplicationException("clsDbxLicenseServer." &
					"GetDataTable: Error retrieving data " &
					"from table ""xLicenseServer"": " &
					ex.Message, ex)

		Finally

			'Do any required cleanup

		End Try

	End Function

	'''<summary>
	''' Get Data Table, Requires an Open Connection, Sort
	'''</summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtxLicenseServer

		'Get the data from the database into a new data table
		Try

			' strOrderBy is spliced in as SQL text and must be a valid ORDER BY list.
			Dim sSQLSelect As String

			'Specify the database table
			sSQLSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

			'Specify the order by statement
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then sSQLSelect &= " ORDER BY " & strOrderBy

			Using cmd As New SqlCommand(sSQLSelect, scConnection)

				'Set the command timeout
				cmd.CommandTimeout = 30

				Using da As New SqlDataAdapter(cmd)

					'Create a new data table
					GetDataTableSort = New clsDtxLicenseServer()

					'Fill the data table
					da.Fill(GetDataTableSort)

				End Using

			End Using

		Catch ex As ThreadAbortException

			'Do not process these exceptions (new in .NET Framework 2.0)    							

			Throw

		Catch ex As Exception

			'Throw the exception
			Throw New ApplicationException("clsDbxLicenseServer." &
					"GetDataTable: Error retrieving data " &
					"from table ""xLicenseServer"": " &
					ex.Message, ex)

		Finally

			'Do any required cleanup

		End Try

	End Function

	'''<summary>
	''' Get Data Table, Requires an Open Connection, Parameters
	'''</summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtxLicenseServer

		'Get the data from the database into a new data table
		Try

			' An empty parameter list returns the whole table, as the parameterless overload does.
			Dim sSQLSelect As String

			' Create a list to hold the where clauses and add the each parameter
			' to it as we enumerate over each of them.
			Dim whereClauses As New List(Of String)

			' Specify the database table and the params as the where condition
			sSQLSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

			' Loop through the array of parameters and add them to the where clause.
			For Each oParam As SqlParameter In aspParams

				If Not oParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
				End If

				' Equality for every value type; a String value is not treated as a pattern.
				whereClauses.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)

			Next

			' If there are items in the array, add the WHERE statement and then
			' join each of the items to the where condition.
			If whereClauses.Count > 0 Then
				' AND-joined, so every condition must hold.
				sSQLSelect &= " WHERE " & Join(whereClauses.ToArray, " AND ")
			End If

			Using cmd As New SqlCommand(sSQLSelect, scConnection)

				'Set the command timeout
				cmd.CommandTimeout = 30

				' Add the params to the command
				cmd.Parameters.AddRange(aspParams)

				Using da As New SqlDataAdapter(cmd)

					'Create a new data table
					GetDataTable = New clsDtxLicenseServer()

					'Fill the data table
					da.Fill(GetDataTable)

				End Using

			End Using

		Catch ex As ThreadAbortException

			'Do not process these exceptions (new in .NET Framework 2.0)    							

			Throw

		Catch ex As Exception

			'Throw the exception
			Throw New ApplicationException("clsDbxLicenseServer." &
					"GetDataTable: Error retrieving data " &
					"from table ""xLicenseServer"": " &
					ex.Message, ex)

		Finally

			'Do any required cleanup

		End Try

	End Function

	'''<summary>
	''' Get Data Table, Requires an Open Connection, Parameters, Sort
	'''</summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtxLicenseServer

		'Get the data from the database into a new data table
		Try

			' Equality filters followed by strOrderBy as raw SQL text; with no parameters the
			' whole table comes back sorted.
			Dim sSQLSelect As String

			' Create a list to hold the where clauses and add the each parameter
			' to it as we enumerate over each of them.
			Dim whereClauses As New List(Of String)

			' Specify the database table and the params as the where condition
			sSQLSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

			' Loop through the array of parameters and add them to the where clause.
			For Each oParam As SqlParameter In aspParams

				If Not oParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
				End If

				' Parameter name minus '@' is the column name, e.g. "@LicenseServerDate" gives
				' "[LicenseServerDate] = @LicenseServerDate".
				whereClauses.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)

			Next

			' If there are items in the array, add the WHERE statement and then
			' join each of the items to the where condition.
			If whereClauses.Count > 0 Then
				sSQLSelect &= " WHERE " & Join(whereClauses.ToArray, " AND ")
			End If

			' Add the ORDER BY
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then sSQLSelect &= " ORDER BY " & strOrderBy

			Using cmd As New SqlCommand(sSQLSelect, scConnection)

				'Set the command timeout
				cmd.CommandTimeout = 30

				' Add the params to the command
				cmd.Parameters.AddRange(aspParams)

				Using da As New SqlDataAdapter(cmd)

					'Create a new data table
					GetDataTableSort = New clsDtxLicenseServer()

					'Fill the data table
					da.Fill(GetDataTableSort)

				End Using

			End Using

		Catch ex As ThreadAbortException

			'Do not process these exceptions (new in .NET Framework 2.0)    							

			Throw

		Catch ex As Exception

			'Throw the exception
			Throw New ApplicationException("clsDbxLicenseServer." &
					"GetDataTable: Error retrieving data " &
					"from table ""xLicenseServer"": " &
					ex.Message, ex)

		Finally

			'Do any required cleanup

		End Try

	End Function

	'''<summary>
	''' Get Data Table, Requires an Open Connection, Parameters, Like
	'''</summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtxLicenseServer

		'Get the data from the database into a new data table
		Try

			' String values become LIKE patterns and everything else uses "="; with no parameters
			' the whole table is returned.
			Dim sSQLSelect As String

			' Create a list to hold the where clauses and add the each parameter
			' to it as we enumerate over each of them.
			Dim whereClauses As New List(Of String)

			' Specify the database table and the params as the where condition
			sSQLSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

			' Loop through the array of parameters and add them to the where clause.
			For Each oParam As SqlParameter In aspParams

				If Not oParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
				End If

				' Put wildcards in the String value: "ABC%" matches prefixes, and a value without
				' wildcards behaves as an exact match.
				If TypeOf (oParam.Value) Is String Then
					whereClauses.Add("[" & oParam.ParameterName.Trim("@"c) & "] LIKE " & oParam.ParameterName)
				Else
					whereClauses.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
				End If

			Next

			' If there are items in the array, add the WHERE statement and then
			' join each of the items to the where condition.
			If whereClauses.Count > 0 Then
				sSQLSelect &= " WHERE " & Join(whereClauses.ToArray, " AND ")
			End If

			Using cmd As New SqlCommand(sSQLSelect, scConnection)

				'Set the command timeout
				cmd.CommandTimeout = 30

				' Add the params to the command
				cmd.Parameters.AddRange(aspParams)

				Using da As New SqlDataAdapter(cmd)

					'Create a new data table
					GetDataTableLike = New clsDtxLicenseServer()

					'Fill the data table
					da.Fill(GetDataTableLike)

				End Using

			End Using

		Catch ex As ThreadAbortException

			'Do not process these exceptions (new in .NET Framework 2.0)    							

			Throw

		Catch ex As Exception

			'Throw the exception
			Throw New ApplicationException("clsDbxLicenseServer." &
					"GetDataTable: Error retrieving data " &
					"from table ""xLicenseServer"": " &
					ex.Message, ex)

		Finally

			'Do any required cleanup

		End Try

	End Function

	'''<summary>
	''' Get Data Table, Requires an Open Connection, Parameters, Like, Sort
	'''</summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtxLicenseServer

		'Get the data from the database into a new data table
		Try

			' LIKE/equality filters followed by strOrderBy as raw SQL text, which must be a valid
			' ORDER BY list.
			Dim sSQLSelect As String

			' Create a list to hold the where clauses and add the each parameter
			' to it as we enumerate over each of them.
			Dim whereClauses As New List(Of String)

			' Specify the database table and the params as the where condition
			sSQLSelect = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

			' Loop through the array of parameters and add them to the where clause.
			For Each oParam As SqlParameter In aspParams

				If Not oParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
				End If

				' Only String values become patterns; dates and numbers are compared with "=".
				If TypeOf (oParam.Value) Is String Then
					whereClauses.Add("[" & oParam.ParameterName.Trim("@"c) & "] LIKE " & oParam.ParameterName)
				Else
					whereClauses.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
				End If

			Next

			' If there are items in the array, add the WHERE statement and then
			' join each of the items to the where condition.
			If whereClauses.Count > 0 Then
				sSQLSelect &= " WHERE " & Join(whereClauses.ToArray, " AND ")
			End If

			' Add the ORDER BY
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then sSQLSelect &= " ORDER BY " & strOrderBy

			Using cmd As New SqlCommand(sSQLSelect, scConnection)

				'Set the command timeout
				cmd.CommandTimeout = 30

				' Add the params to the command
				cmd.Parameters.AddRange(aspParams)

				Using da As New SqlDataAdapter(cmd)

					'Create a new data table
					GetDataTableLikeSort = New clsDtxLicenseServer()

					'Fill the data table
					da.Fill(GetDataTableLikeSort)

				End Using

			End Using

		Catch ex As ThreadAbortException

			'Do not process these exceptions (new in .NET Framework 2.0)    							

			Throw

		Catch ex As Exception

			'Throw the exception
			Throw New ApplicationException("clsDbxLicenseServer." &
					"GetDataTable: Error retrieving data " &
					"from table ""xLicenseServer"": " &
					ex.Message, ex)

		Finally

			'Do any required cleanup

		End Try

	End Function

End Class
