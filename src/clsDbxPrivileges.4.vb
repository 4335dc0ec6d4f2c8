Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxPrivileges

#Region " Get Methods "

	''' <summary>
	''' Returns every row, sorted. The sort text goes through FormatOrderBy, so only the three known
	''' columns, each with an optional ASC or DESC, can reach the SQL. Any other text raises before
	''' the query runs.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection _
		) As clsDtxPrivileges

		Try

			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]" & _
				" ORDER BY " & FormatOrderBy(strOrderBy)

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataTable.
					GetDataTableSort = New clsDtxPrivileges()
					' Fill matches result columns to the typed table by name. It opens and closes
					' the connection itself when the connection is closed, and leaves an already
					' open connection open.
					sdaAdapter.Fill(CType(GetDataTableSort, DataTable))

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			' Rethrown unchanged so that a thread abort is not wrapped as a data error by the
			' handler below.
			Throw

		Catch ex As Exception

			' The original exception is kept as InnerException. Only the message gets the prefix.
			Throw New ApplicationException("clsDbxPrivileges.GetDataTable: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Exact-match filter. Each parameter becomes one equality test on the column with the same
	''' name, and all tests are joined with AND. With no parameters there is no WHERE clause, so
	''' every row comes back.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter _
		) As clsDtxPrivileges

		Try

			Dim aList As New List(Of String)
			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]"

			'Search parameters...
			For Each prmParameter As SqlParameter In aspParams
				'Make sure all the search paramters
				'are formatted correctly.
				If Not prmParameter.ParameterName.StartsWith("@") Then
					' The parameter name is both the column name and the placeholder. Without the
					' "@", "PrivilegeLevel" would become "[PrivilegeLevel] = PrivilegeLevel",
					' which compares the column with itself instead of with the value.
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & prmParameter.ParameterName)
				End If

				'Note: Creating WHERE clauses with seeminly 
				'invalid syntax ([Field] = @Field) so that we 
				'can easily parse these clauses and apply 
				'structure (if given):
				'	[Field] = @Field
				'	[Field]= @Field
				'	[Field]=@Field
				'	[Field] =@Field
				'This allows the user (or developer) to compare SqlParamters 
				'to other columns and/or even SQL commands. For example:
				'	[StartTime] > @StartTime
				'	[EndTime] <= DATEADD(ms, 
				'		[MillisecondsOffset] * -1, @EndTime)
				'	[Cost] = SELECT MAX ([Price]) 
				'		FROM [Costs] WHERE [ItemID] = @ItemID
				aList.Add("[" & _
					prmParameter.ParameterName.Trim("@"c) & _
					"] = " & _
					prmParameter.ParameterName)

			Next

			'Append WHERE clause.
			If aList.Count > 0 Then
				' Example: @PrivilegeLevel and @PrivilegeDescription give " WHERE [PrivilegeLevel]
				' = @PrivilegeLevel AND [PrivilegeDescription] = @PrivilegeDescription". Trim
				' removes "@" from both ends of the name to get the column.
				strSQLText &= " WHERE " & Join(aList.ToArray(), " AND ")
			End If

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30
				'Add the command object's parameters.
				scCommand.Parameters.AddRange(aspParams)

				' AddRange attaches the caller's own parameter objects to this command. SqlClient
				' rejects a parameter that already belongs to another command's collection, so
				' each call needs fresh parameter objects.
				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataTable.
					GetDataTable = New clsDtxPrivileges()
					sdaAdapter.Fill(CType(GetDataTable, DataTable))

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxPrivileges.GetDataTable: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Same filter as the parameter form of GetDataTable, followed by the checked sort. The WHERE
	''' clause must be appended before ORDER BY because SQL requires that order.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter _
		) As clsDtxPrivileges

		Try

			Dim aList As New List(Of String)
			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]"

			'Search parameters...
			For Each prmParameter As SqlParameter In aspParams
				'Make sure all the search paramters
				'are formatted correctly.
				If Not prmParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & prmParameter.ParameterName)
				End If

				'Note: Creating WHERE clauses with seeminly 
				'invalid syntax ([Field] = @Field) so that we 
				'can easily parse these clauses and apply 
				'structure (if given):
				'	[Field] = @Field
				'	[Field]= @Field
				'	[Field]=@Field
				'	[Field] =@Field
				'This allows the user (or developer) to compare SqlParamters 
				'to other columns and/or even SQL commands. For example:
				'	[StartTime] > @StartTime
				'	[EndTime] <= DATEADD(ms, 
				'		[MillisecondsOffset] * -1, @EndTime)
				'	[Cost] = SELECT MAX ([Price]) 
				'		FROM [Costs] WHERE [ItemID] = @ItemID
				aList.Add("[" & _
					prmParameter.ParameterName.Trim("@"c) & _
					"] = " & _
					prmParameter.ParameterName)

			Next

			'Append WHERE clause.
			If aList.Count > 0 Then
				strSQLText &= " WHERE " & Join(aList.ToArray(), " AND ")
			End If
			'Append ORDER BY clause.
			strSQLText &= " ORDER BY " & FormatOrderBy(strOrderBy)

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30
				'Add the command object's parameters.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataTable.
					GetDataTableSort = New clsDtxPrivileges()
					' An empty match still returns a table with no rows, not Nothing.
					sdaAdapter.Fill(CType(GetDataTableSort, DataTable))

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxPrivileges.GetDataTable: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter _
		) As clsDtxPrivileges

		Try

			Dim aList As New List(Of String)
			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]"

			'Search parameters...
			For Each prmParameter As SqlParameter In aspParams
				'Make sure all the search paramters
				'are formatted correctly.
				If Not prmParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & prmParameter.ParameterName)
				End If

				'Note: Creating WHERE clauses with seeminly 
				'invalid syntax (e.g. [Field] LIKE @Field or [Field] = @Field) 
				'so that we can easily parse these clauses and apply 
				'structure (if given):
				'	[Field] LIKE @Field		(e.g. for strings)
				'	[Field]= @Field			(e.g. for non-strings)
				'	[Field]=@Field
				'	[Field] =@Field
				'This allows the user (or developer) to compare SqlParamters 
				'to other columns and/or even SQL commands. For example:
				'	[StartTime] > @StartTime
				'	[EndTime] <= DATEADD(ms, 
				'		[MillisecondsOffset] * -1, @EndTime)
				'	[Cost] = SELECT MAX ([Price]) 
				'		FROM [Costs] WHERE [ItemID] = @ItemID
				If TypeOf prmParameter.Value Is String Then
					' The value is treated as a pattern, not as literal text. A caller who wants a
					' literal % or _ must escape it in the value.
					aList.Add("[" & _
						prmParameter.ParameterName.Trim("@"c) & _
						"] LIKE " & _
						prmParameter.ParameterName)
				Else
					' A DBNull value is not a String and lands here. Under ANSI null handling, "=
					' @Name" with a null value matches no row.
					aList.Add("[" & _
						prmParameter.ParameterName.Trim("@"c) & _
						"] = " & _
						prmParameter.ParameterName)
				End If

			Next

			'Append WHERE clause.
			If aList.Count > 0 Then
				strSQLText &= " WHERE " & Join(aList.ToArray(), " AND ")
			End If

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30
				'Add the command object's parameters.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataTable.
					GetDataTableLike = New clsDtxPrivileges()
					sdaAdapter.Fill(CType(GetDataTableLike, DataTable))

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxPrivileges.GetDataTable: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Same as GetDataTableLike, with the checked sort appended after the WHERE clause.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter _
		) As clsDtxPrivileges

		Try

			Dim aList As New List(Of String)
			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]"

			'Search parameters...
			For Each prmParameter As SqlParameter In aspParams
				'Make sure all the search paramters
				'are formatted correctly.
				If Not prmParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & prmParameter.ParameterName)
				End If

				'Note: Creating WHERE clauses with seeminly 
				'invalid syntax (e.g. [Field] LIKE @Field or [Field] = @Field) 
				'so that we can easily parse these clauses and apply 
				'structure (if given):
				'	[Field] LIKE @Field		(e.g. for strings)
				'	[Field]= @Field			(e.g. for non-strings)
				'	[Field]=@Field
				'	[Field] =@Field
				'This allows the user (or developer) to compare SqlParamters 
				'to other columns and/or even SQL commands. For example:
				'	[StartTime] > @StartTime
				'	[EndTime] <= DATEADD(ms, 
				'		[MillisecondsOffset] * -1, @EndTime)
				'	[Cost] = SELECT MAX ([Price]) 
				'		FROM [Costs] WHERE [ItemID] = @ItemID
				If TypeOf prmParameter.Value Is String Then
					aList.Add("[" & _
						prmParameter.ParameterName.Trim("@"c) & _
						"] LIKE " & _
						prmParameter.ParameterName)
				Else
					aList.Add("[" & _
						prmParameter.ParameterName.Trim("@"c) & _
						"] = " & _
						prmParameter.ParameterName)
				End If

			Next

			'Append WHERE clause.
			If aList.Count > 0 Then
				strSQLText &= " WHERE " & Join(aList.ToArray(), " AND ")
			End If
			'Append ORDER BY clause.
			strSQLText &= " ORDER BY " & FormatOrderBy(strOrderBy)

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30
				'Add the command object's parameters.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataTable.
					GetDataTableLikeSort = New clsDtxPrivileges()
					sdaAdapter.Fill(CType(GetDataTableLikeSort, DataTable))

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxPrivileges.GetDataTable: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Lookup by a single id, bound as a BigInt parameter. An id with no row leaves the returned
	''' table empty rather than raising.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
		ByVal lngPrivilegeID As Int64 _
		) As clsDtxPrivileges

		Try

			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]" & _
				" WHERE [PrivilegeID] = @PrivilegeID"

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30
				'Add the command object's parameters.
				scCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataTable.
					GetDataTable = New clsDtxPrivileges()
					sdaAdapter.Fill(CType(GetDataTable, DataTable))

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxPrivileges.GetDataTable: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Single-id lookup with a sort. The sort text is still checked, and an invalid one raises even
	''' though the filter is by id.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal lngPrivilegeID As Int64 _
		) As clsDtxPrivileges

		Try

			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]" & _
				" WHERE [PrivilegeID] = @PrivilegeID" & _
				" ORDER BY " & FormatOrderBy(strOrderBy)

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30
				'Add the command object's parameters.
				scCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataTable.
					GetDataTableSort = New clsDtxPrivileges()
					sdaAdapter.Fill(CType(GetDataTableSort, DataTable))

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxPrivileges.GetDataTable: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' All rows, loaded into a typed data set instead of a standalone table.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
		) As clsDsxPrivileges

		Try

			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]"

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataSet.
					GetDataSet = New clsDsxPrivileges()
					' The name "xPrivileges" selects which table of the data set receives the
					' rows. If the data set has no table with that name, Fill adds a new untyped
					' one.
					sdaAdapter.Fill(CType(GetDataSet, DataSet), "xPrivileges")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxPrivileges.GetDataSet: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' All rows into the typed data set, ordered by the checked sort expression.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection _
		) As clsDsxPrivileges

		Try

			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]" & _
				" ORDER BY " & FormatOrderBy(strOrderBy)

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataSet.
					GetDataSetSort = New clsDsxPrivileges()
					sdaAdapter.Fill(CType(GetDataSetSort, DataSet), "xPrivileges")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxPrivileges.GetDataSet: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Exact-match filter into the typed data set. The rules match the parameter form of
	''' GetDataTable: one equality per parameter, joined with AND, and no WHERE clause when the list
	''' is empty.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter _
		) As clsDsxPrivileges

		Try

			Dim aList As New List(Of String)
			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]"

			'Search parameters...
			For Each prmParameter As SqlParameter In aspParams
				'Make sure all the search paramters
				'are formatted correctly.
				If Not prmParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & prmParameter.ParameterName)
				End If

				'Note: Creating WHERE clauses with seeminly 
				'invalid syntax ([Field] = @Field) so that we 
				'can easily parse these clauses and apply 
				'structure (if given):
				'	[Field] = @Field
				'	[Field]= @Field
				'	[Field]=@Field
				'	[Field] =@Field
				'This allows the user (or developer) to compare SqlParamters 
				'to other columns and/or even SQL commands. For example:
				'	[StartTime] > @StartTime
				'	[EndTime] <= DATEADD(ms, 
				'		[MillisecondsOffset] * -1, @EndTime)
				'	[Cost] = SELECT MAX ([Price]) 
				'		FROM [Costs] WHERE [ItemID] = @ItemID
				aList.Add("[" & _
					prmParameter.ParameterName.Trim("@"c) & _
					"] = " & _
					prmParameter.ParameterName)

			Next

			'Append WHERE clause.
			If aList.Count > 0 Then
				strSQLText &= " WHERE " & Join(aList.ToArray(), " AND ")
			End If

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30
				'Add the command object's parameters.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataSet.
					GetDataSet = New clsDsxPrivileges()
					sdaAdapter.Fill(CType(GetDataSet, DataSet), "xPrivileges")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxPrivileges.GetDataSet: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Exact-match filter plus the checked sort, into the typed data set. WHERE is built first and
	''' ORDER BY last.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter _
		) As clsDsxPrivileges

		Try

			Dim aList As New List(Of String)
			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]"

			'Search parameters...
			For Each prmParameter As SqlParameter In aspParams
				'Make sure all the search paramters
				'are formatted correctly.
				If Not prmParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & prmParameter.ParameterName)
				End If

				'Note: Creating WHERE clauses with seeminly 
				'invalid syntax ([Field] = @Field) so that we 
				'can easily parse these clauses and apply 
				'structure (if given):
				'	[Field] = @Field
				'	[Field]= @Field
				'	[Field]=@Field
				'	[Field] =@Field
				'This allows the user (or developer) to compare SqlParamters 
				'to other columns and/or even SQL commands. For example:
				'	[StartTime] > @StartTime
				'	[EndTime] <= DATEADD(ms, 
				'		[MillisecondsOffset] * -1, @EndTime)
				'	[Cost] = SELECT MAX ([Price]) 
				'		FROM [Costs] WHERE [ItemID] = @ItemID
				aList.Add("[" & _
					prmParameter.ParameterName.Trim("@"c) & _
					"] = " & _
					prmParameter.ParameterName)

			Next

			'Append WHERE clause.
			If aList.Count > 0 Then
				strSQLText &= " WHERE " & Join(aList.ToArray(), " AND ")
			End If
			'Append ORDER BY clause.
			strSQLText &= " ORDER BY " & FormatOrderBy(strOrderBy)

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30
				'Add the command object's parameters.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataSet.
					GetDataSetSort = New clsDsxPrivileges()
					sdaAdapter.Fill(CType(GetDataSetSort, DataSet), "xPrivileges")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxPrivileges.GetDataSet: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Pattern filter into the typed data set. String values use LIKE and all other values use
	''' equality.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter _
		) As clsDsxPrivileges

		Try

			Dim aList As New List(Of String)
			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]"

			'Search parameters...
			For Each prmParameter As SqlParameter In aspParams
				'Make sure all the search paramters
				'are formatted correctly.
				If Not prmParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & prmParameter.ParameterName)
				End If

				'Note: Creating WHERE clauses with seeminly 
				'invalid syntax (e.g. [Field] LIKE @Field or [Field] = @Field) 
				'so that we can easily parse these clauses and apply 
				'structure (if given):
				'	[Field] LIKE @Field		(e.g. for strings)
				'	[Field]= @Field			(e.g. for non-strings)
				'	[Field]=@Field
				'	[Field] =@Field
				'This allows the user (or developer) to compare SqlParamters 
				'to other columns and/or even SQL commands. For example:
				'	[StartTime] > @StartTime
				'	[EndTime] <= DATEADD(ms, 
				'		[MillisecondsOffset] * -1, @EndTime)
				'	[Cost] = SELECT MAX ([Price]) 
				'		FROM [Costs] WHERE [ItemID] = @ItemID
				If TypeOf prmParameter.Value Is String Then
					aList.Add("[" & _
						prmParameter.ParameterName.Trim("@"c) & _
						"] LIKE " & _
						prmParameter.ParameterName)
				Else
					aList.Add("[" & _
						prmParameter.ParameterName.Trim("@"c) & _
						"] = " & _
						prmParameter.ParameterName)
				End If

			Next

			'Append WHERE clause.
			If aList.Count > 0 Then
				strSQLText &= " WHERE " & Join(aList.ToArray(), " AND ")
			End If

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30
				'Add the command object's parameters.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataSet.
					GetDataSetLike = New clsDsxPrivileges()
					sdaAdapter.Fill(CType(GetDataSetLike, DataSet), "xPrivileges")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxPrivileges.GetDataSet: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Pattern filter and checked sort into the typed data set.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter _
		) As clsDsxPrivileges

		Try

			Dim aList As New List(Of String)
			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]"

			'Search parameters...
			For Each prmParameter As SqlParameter In aspParams
				'Make sure all the search paramters
				'are formatted correctly.
				If Not prmParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & prmParameter.ParameterName)
				End If

				'Note: Creating WHERE clauses with seeminly 
				'invalid syntax (e.g. [Field] LIKE @Field or [Field] = @Field) 
				'so that we can easily parse these clauses and apply 
				'structure (if given):
				'	[Field] LIKE @Field		(e.g. for strings)
				'	[Field]= @Field			(e.g. for non-strings)
				'	[Field]=@Field
				'	[Field] =@Field
				'This allows the user (or developer) to compare SqlParamters 
				'to other columns and/or even SQL commands. For example:
				'	[StartTime] > @StartTime
				'	[EndTime] <= DATEADD(ms, 
				'		[MillisecondsOffset] * -1, @EndTime)
				'	[Cost] = SELECT MAX ([Price]) 
				'		FROM [Costs] WHERE [ItemID] = @ItemID
				If TypeOf prmParameter.Value Is String Then
					aList.Add("[" & _
						prmParameter.ParameterName.Trim("@"c) & _
						"] LIKE " & _
						prmParameter.ParameterName)
				Else
					aList.Add("[" & _
						prmParameter.ParameterName.Trim("@"c) & _
						"] = " & _
						prmParameter.ParameterName)
				End If

			Next

			'Append WHERE clause.
			If aList.Count > 0 Then
				strSQLText &= " WHERE " & Join(aList.ToArray(), " AND ")
			End If
			'Append ORDER BY clause.
			strSQLText &= " ORDER BY " & FormatOrderBy(strOrderBy)

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30
				'Add the command object's parameters.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataSet.
					GetDataSetLikeSort = New clsDsxPrivileges()
					sdaAdapter.Fill(CType(GetDataSetLikeSort, DataSet), "xPrivileges")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxPrivileges.GetDataSet: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Single-id lookup into the typed data set. A missing id gives a data set whose table has no
	''' rows.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
		ByVal lngPrivilegeID As Int64 _
		) As clsDsxPrivileges

		Try

			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]" & _
				" WHERE [PrivilegeID] = @PrivilegeID"

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30
				'Add the command object's parameters.
				scCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataSet.
					GetDataSet = New clsDsxPrivileges()
					sdaAdapter.Fill(CType(GetDataSet, DataSet), "xPrivileges")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxPrivileges.GetDataSet: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Single-id lookup with a checked sort, into the typed data set.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal lngPrivilegeID As Int64 _
		) As clsDsxPrivileges

		Try

			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]" & _
				" WHERE [PrivilegeID] = @PrivilegeID" & _
				" ORDER BY " & FormatOrderBy(strOrderBy)

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30
				'Add the command object's parameters.
				scCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataSet.
					GetDataSetSort = New clsDsxPrivileges()
					sdaAdapter.Fill(CType(GetDataSetSort, DataSet), "xPrivileges")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxPrivileges.GetDataSet: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Same query and result as GetDataSet by id. The caller receives a whole data set, not a row,
	''' and must check the row count before reading.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
		ByVal lngPrivilegeID As Int64 _
		) As clsDsxPrivileges

		Try

			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]" & _
				" WHERE [PrivilegeID] = @PrivilegeID"

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30
				'Add the command object's parameters.
				scCommand.Parameters.AddWithValue("@PrivilegeID", lngPrivilegeID)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataSet.
					GetRecord = New clsDsxPrivileges()
					sdaAdapter.Fill(CType(GetRecord, DataSet), "xPrivileges")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxPrivileges.GetRecord: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Exact-match filter into the typed data set, with the same rules as the parameter form of
	''' GetDataSet. With no parameters it returns every row, not one record.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter _
		) As clsDsxPrivileges

		Try

			Dim aList As New List(Of String)
			Dim strSQLText As String

			strSQLText = "SELECT [PrivilegeID]" & _
				", [PrivilegeLevel]" & _
				", [PrivilegeDescription]" & _
				" FROM [xPrivileges]"

			'Search parameters...
			For Each prmParameter As SqlParameter In aspParams

				'Make sure all the search paramters are 
				'formatted correctly.
				If Not prmParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & prmParameter.ParameterName)
				End If

				'Note: Creating WHERE clauses with seeminly 
				'invalid syntax ([Field] = @Field) so that we 
				'can easily parse these clauses and apply 
				'structure (if given):
				'	[Field] = @Field
				'	[Field]= @Field
				'	[Field]=@Field
				'	[Field] =@Field
				'This allows the user (or developer) to compare SqlParamters 
				'to other columns and/or even SQL commands. For example:
				'	[StartTime] > @StartTime
				'	[EndTime] <= DATEADD(ms, 
				'		[MillisecondsOffset] * -1, @EndTime)
				'	[Cost] = SELECT MAX ([Price]) 
				'		FROM [Costs] WHERE [ItemID] = @ItemID
				aList.Add("[" & _
					prmParameter.ParameterName.Trim("@"c) & _
					"] = " & _
					prmParameter.ParameterName)

			Next

			'Append WHERE clause.
			If aList.Count > 0 Then
				strSQLText &= " WHERE " & Join(aList.ToArray(), " AND ")
			End If

			'Create a command object using the supplied connection.
			'Still need to apply the connection's transaction.
			Using scCommand As New SqlCommand(strSQLText, scConnection)

				'Set the command object's time-out.
				scCommand.CommandTimeout = 30
				'Add the command object's parameters.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scCommand)

					'Create, load and return a typed DataSet.
					GetRecord = New clsDsxPrivileges()
					' Zero, one or many rows can arrive, depending on the parameters.
					sdaAdapter.Fill(CType(GetRecord, DataSet), "xPrivileges")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbxPrivileges.GetRecord: " & _
				"Error retrieving data from table ""xPrivileges"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Turns caller sort text into a safe ORDER BY list. Each comma-separated term must be one
	''' known column, optionally prefixed with the table name and optionally followed by ASC or
	''' DESC. The column is written back in its canonical form. Any bad term raises, so no caller
	''' text is copied into the SQL.
	''' </summary>
	Private Shared Function FormatOrderBy(ByVal strOrderBy As String) As String

		' The only columns accepted for sorting. Adding a column to the SELECT lists does not make
		' it sortable unless it is added here as well.
		Dim astrColumns() As String = {"PrivilegeID", "PrivilegeLevel", "PrivilegeDescription"}
		Dim aList As New List(Of String)

		' A Nothing argument fails on Split, and the calling method wraps that error. An empty
		' string or a trailing comma produces an empty term, and that term is rejected below.
		For Each strTerm As String In strOrderBy.Split(","c)

			' Any run of spaces, tabs or line breaks separates the parts, so "PrivilegeLevel
			' DESC" is accepted. A term with three or more parts is rejected.
			Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
				StringSplitOptions.RemoveEmptyEntries)
			Dim strColumn As String = Nothing
			Dim strDirection As String = ""

			If astrParts.Length >= 1 AndAlso astrParts.Length <= 2 Then
				Dim strName As String = astrParts(0)
				' 14 is the length of "[xPrivileges].", so only the column part that follows the
				' prefix is kept.
				If strName.StartsWith("[xPrivileges].", StringComparison.OrdinalIgnoreCase) Then
					strName = strName.Substring(14)
				ElseIf strName.StartsWith("xPrivileges.", StringComparison.OrdinalIgnoreCase) Then
					' 12 is the length of "xPrivileges.".
					strName = strName.Substring(12)
				End If
				' The length check keeps "[]" from becoming an empty name. "[]" then matches no
				' column and is rejected.
				If strName.StartsWith("[") AndAlso strName.EndsWith("]") AndAlso strName.Length > 2 Then
					strName = strName.Substring(1, strName.Length - 2)
				End If
				For Each strCandidate As String In astrColumns
					' The stored candidate is emitted, not the caller's text. So "privilegelevel"
					' comes out as "[PrivilegeLevel]", and no brackets or other characters from
					' the input survive.
					If String.Equals(strCandidate, strName, StringComparison.OrdinalIgnoreCase) Then
						strColumn = strCandidate
					End If
				Next
				If astrParts.Length = 2 Then
					If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
						strDirection = " ASC"
					ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
						strDirection = " DESC"
					Else
						' An unknown second word invalidates the whole term, even when the column
						' is valid.
						strColumn = Nothing
					End If
				End If
			End If

			' The message carries the whole sort text, not just the failing term.
			If strColumn Is Nothing Then
				Throw New ApplicationException("Invalid sort expression. " & _
					"Sort: " & strOrderBy)
			End If

			' A term with no direction keeps SQL Server's default, which is ascending.
			aList.Add("[" & strColumn & "]" & strDirection)

		Next

		' Example: "xPrivileges.privilegelevel desc, [PrivilegeID]" returns "[PrivilegeLevel]
		' DESC, [PrivilegeID]".
		Return Join(aList.ToArray(), ", ")

	End Function

#End Region

End Class
