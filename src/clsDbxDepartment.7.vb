Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbxDepartment

#Region "General Methods"

	'This function fills the given table with values from the database using the keys specified. To make the function fill more
	' efficiently pass keys in the order they appear in any indexes on the table. The returned table can be further filtered by
	' lookup functions
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			' Declare variables
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstParams As New List(Of String)

			' Create the SQL statement that will serve to fill the table
			strSQL = "SELECT " & _
			"[DepartmentID], " & _
			"[DepartmentCode], " & _
			"[DepartmentName] " & _
			"FROM [xDepartment]"

			' Dynamically construct a filter for the select statement
			For Each spParam In aspParams

				' The name is checked before any SQL is built. This ApplicationException is caught
				' by the general catch below and wrapped again, so callers see it as the inner
				' exception.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Only the type of Value chooses between LIKE and =. DBNull and numeric values
				' take the = branch. Under SQL Server's default ANSI_NULLS setting, "= NULL"
				' matches no row.
				If TypeOf spParam.Value Is String Then
					' The column name is the parameter name with its '@' trimmed, so
					' "@DepartmentCode" yields "[DepartmentCode] LIKE @DepartmentCode". Each
					' parameter name must therefore match a column name. String values use LIKE,
					' so % and _ in the value act as wildcards, and a value without them matches
					' exactly.
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next

			' With no parameters no WHERE clause is added, and every department row is loaded.
			If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")

			' Setup the command and parameters
			Using scCommand As New SqlCommand(strSQL, scConnection)

				' Timeout is 30 seconds. The adapter opens a closed connection and closes it
				' again, and leaves an open one open. Rows go into the "xDepartment" table of
				' dsDataSet. Repeated calls add more rows unless that table has a primary key, in
				' which case matching rows are refreshed.
				scCommand.CommandTimeout = 30
				' A SqlParameter can belong to only one SqlParameterCollection, so the parameter
				' objects passed here should not be reused in another command.
				scCommand.Parameters.AddRange(aspParams)

				' Setup the data adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)

					' Fill the data table
					sdaAdapter.Fill(dsDataSet, "xDepartment")

				End Using

			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Rethrown as is so a thread abort is not wrapped in an ApplicationException like
			' other errors.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, so the SQL error details and stack
			' remain available.
			Throw New ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	'This function fills the given table with values from the database using the keys specified. To make the function fill more
	' efficiently pass keys in the order they appear in any indexes on the table. The returned table can be further filtered by
	' lookup functions
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			' Declare variables
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstParams As New List(Of String)

			' Create the SQL statement that will serve to fill the table
			strSQL = "SELECT " & _
			"[DepartmentID], " & _
			"[DepartmentCode], " & _
			"[DepartmentName] " & _
			"FROM [xDepartment]"

			' Dynamically construct a filter for the select statement
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next

			If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
			' strOrderBy is added as SQL text, not as a parameter, so it must be a valid ORDER BY
			' list such as "[DepartmentName], [DepartmentCode]". An empty value leaves out
			' ORDER BY.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			' Setup the command and parameters
			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				' Setup the data adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)

					' Fill the data table
					sdaAdapter.Fill(dsDataSet, "xDepartment")

				End Using

			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	' This function fills the given table with values from the database using the primary key.
	' The returned table can be further filtered by lookup functions
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngDepartmentID As Long)
		Try

			' Create the SQL statement that will serve to fill the table
			Const strSQL As String = "SELECT " & _
			"[DepartmentID], " & _
			"[DepartmentCode], " & _
			"[DepartmentName] " & _
			"FROM [xDepartment] " & _
			"WHERE [DepartmentID] = @DepartmentID"

			' Setup the command and parameters
			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				' A Long value maps to a bigint parameter.
				scCommand.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)

				' Setup the data adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)

					' Fill the data table
					sdaAdapter.Fill(dsDataSet, "xDepartment")

				End Using

			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	' This function fills the given table with values from the database using the primary key.
	' The returned table can be further filtered by lookup functions
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngDepartmentID As Long)
		Try

			' Create the SQL statement that will serve to fill the table
			Const strSQL As String = "SELECT " & _
			"[DepartmentID], " & _
			"[DepartmentCode], " & _
			"[DepartmentName] " & _
			"FROM [xDepartment] " & _
			"WHERE [DepartmentID] = @DepartmentID "

			' Setup the command and parameters
			Using scCommand As New SqlCommand(strSQL & If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy), scConnection)

				' "ORDER BY " and strOrderBy are appended after the constant, and left out for a
				' blank strOrderBy.
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)

				' Setup the data adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)

					' Fill the data table
					sdaAdapter.Fill(dsDataSet, "xDepartment")

				End Using

			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	' This function fills the given table with all values from the database.
	' The returned table can be further filtered by lookup functions
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try

			' Create the SQL statement that will serve to fill the table
			Const strSQL As String = "SELECT " & _
			"[DepartmentID], " & _
			"[DepartmentCode], " & _
			"[DepartmentName] " & _
			"FROM [xDepartment]"

			' Setup the command and parameters
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				' The transaction must belong to scConnection. SqlClient refuses to run a command
				' on a connection with a pending local transaction unless the command carries that
				' transaction.
				scCommand.CommandTimeout = 30

				' Setup the data adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)

					' Fill the data table
					sdaAdapter.Fill(dsDataSet, "xDepartment")

				End Using

			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	' This function fills the given table with all values from the database.
	' The returned table can be further filtered by lookup functions
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try

			' Create the SQL statement that will serve to fill the table
			Const strSQL As String = "SELECT " & _
			"[DepartmentID], " & _
			"[DepartmentCode], " & _
			"[DepartmentName] " & _
			"FROM [xDepartment] "

			' Setup the command and parameters
			Using scCommand As New SqlCommand(strSQL & If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy), scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				' Setup the data adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)

					' Fill the data table
					sdaAdapter.Fill(dsDataSet, "xDepartment")

				End Using

			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	' This function fills the given table with values from the database using the keys specified.
	' The returned table can be further filtered by lookup functions
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			' Declare variables
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstParams As New List(Of String)

			' Create the SQL statement that will serve to fill the table
			strSQL = "SELECT " & _
			"[DepartmentID], " & _
			"[DepartmentCode], " & _
			"[DepartmentName] " & _
			"FROM [xDepartment]"

			' Dynamically construct a filter for the select statement
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Unlike FillLike, every value here is compared with =, strings included, so % and
				' _ in a value are matched literally.
				lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")

			' Setup the command and parameters
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				' Setup the data adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)

					' Fill the data table
					sdaAdapter.Fill(dsDataSet, "xDepartment")

				End Using

			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	' This function fills the given table with values from the database using the keys specified.
	' The returned table can be further filtered by lookup functions
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			' Declare variables
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstParams As New List(Of String)

			' Create the SQL statement that will serve to fill the table
			strSQL = "SELECT " & _
			"[DepartmentID], " & _
			"[DepartmentCode], " & _
			"[DepartmentName] " & _
			"FROM [xDepartment]"

			' Dynamically construct a filter for the select statement
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Every value is compared with =, strings included, so % and _ in a value are
				' matched literally.
				lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			' Setup the command and parameters
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				' Setup the data adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)

					' Fill the data table
					sdaAdapter.Fill(dsDataSet, "xDepartment")

				End Using

			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	'This function fills the given table with values from the database using the keys specified. To make the function fill more
	' efficiently pass keys in the order they appear in any indexes on the table. The returned table can be further filtered by
	' lookup functions
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			' Declare variables
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstParams As New List(Of String)

			' Create the SQL statement that will serve to fill the table
			strSQL = "SELECT " & _
			"[DepartmentID], " & _
			"[DepartmentCode], " & _
			"[DepartmentName] " & _
			"FROM [xDepartment]"

			' Dynamically construct a filter for the select statement
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next

			If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")

			' Setup the command and parameters
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				' Setup the data adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)

					' Fill the data table
					sdaAdapter.Fill(dsDataSet, "xDepartment")

				End Using

			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	'This function fills the given table with values from the database using the keys specified. To make the function fill more
	' efficiently pass keys in the order they appear in any indexes on the table. The returned table can be further filtered by
	' lookup functions
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			' Declare variables
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstParams As New List(Of String)

			' Create the SQL statement that will serve to fill the table
			strSQL = "SELECT " & _
			"[DepartmentID], " & _
			"[DepartmentCode], " & _
			"[DepartmentName] " & _
			"FROM [xDepartment]"

			' Dynamically construct a filter for the select statement
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next

			If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			' Setup the command and parameters
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				' Setup the data adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)

					' Fill the data table
					sdaAdapter.Fill(dsDataSet, "xDepartment")

				End Using

			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	' This function fills the given table with values from the database using the primary key.
	' The returned table can be further filtered by lookup functions
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngDepartmentID As Long)
		Try

			' Create the SQL statement that will serve to fill the table
			Const strSQL As String = "SELECT " & _
			"[DepartmentID], " & _
			"[DepartmentCode], " & _
			"[DepartmentName] " & _
			"FROM [xDepartment] " & _
			"WHERE [DepartmentID] = @DepartmentID"

			' Setup the command and parameters
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)

				' Setup the data adapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)

					' Fill the data table
					sdaAdapter.Fill(dsDataSet, "xDepartment")

				End Using

			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxDepartment.Fill: Error retrieving data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	' This routine deletes a record from the table
	Friend Shared Sub Delete(ByVal lngDepartmentID As Long)
		Try

			' Create the SQL statement that will serve to delete the records
			Const strSQL As String = "DELETE " & _
			"FROM [xDepartment] " & _
			"WHERE [DepartmentID] = @DepartmentID"

			' Setup the connection, command and parameters
			Using scConnection As New SqlConnection(g_strConnectionString)
				' This overload opens its own connection from g_strConnectionString. The delete
				' therefore commits on its own and never joins a transaction held by the caller.
				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)

					' Execute the delete
					scCommand.ExecuteNonQuery()

				End Using

				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxDepartment.Delete: Error deleting data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	' This routine deletes the records matching the keys specified from the table
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
		Try
			' Declare variables
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstParams As New List(Of String)

			' Create the SQL statement that will serve to delete the records
			strSQL = "DELETE " & _
			"FROM [xDepartment]"

			' Open the connection
			Using scConnection As New SqlConnection(g_strConnectionString)
				' The connection opens before the parameter names are checked. A bad name still
				' throws inside the Using, so the connection is disposed.
				scConnection.Open()

				' Dynamically construct a filter for the delete statement
				For Each spParam In aspParams

					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If

					lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

				Next

				' With no parameters no WHERE clause is added, so this DELETE removes every row in
				' [xDepartment].
				If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")

				' Setup the command and parameters
				Using scCommand As New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)

					' Execute the delete
					scCommand.ExecuteNonQuery()

				End Using

				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxDepartment.Delete: Error deleting data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	' This routine deletes a record from the table
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngDepartmentID As Long)
		Try

			' Create the SQL statement that will serve to delete the records
			Const strSQL As String = "DELETE " & _
			"FROM [xDepartment] " & _
			"WHERE [DepartmentID] = @DepartmentID"

			' Setup the command and parameters
			Using scCommand As New SqlCommand(strSQL, scConnection)

				' ExecuteNonQuery needs scConnection to be open already. Unlike the data adapter,
				' it does not open the connection itself.
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)

				' Execute the delete
				scCommand.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxDepartment.Delete: Error deleting data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	' This routine deletes the records matching the keys specified from the table
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			' Declare variables
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstParams As New List(Of String)

			' Create the SQL statement that will serve to delete the records
			strSQL = "DELETE " & _
			"FROM [xDepartment]"

			' Dynamically construct a filter for the delete statement
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			' With no parameters no WHERE clause is added, so this DELETE removes every row in
			' [xDepartment].
			If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")

			' Setup the command and parameters
			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				' Execute the delete
				scCommand.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxDepartment.Delete: Error deleting data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	' This routine deletes a record from the table
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngDepartmentID As Long)
		Try

			' Create the SQL statement that will serve to delete the records
			Const strSQL As String = "DELETE " & _
			"FROM [xDepartment] " & _
			"WHERE [DepartmentID] = @DepartmentID"

			' Setup the command and parameters
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				' The delete runs inside stTransaction and commits or rolls back with it.
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)

				' Execute the delete
				scCommand.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxDepartment.Delete: Error deleting data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

	' This routine deletes the records matching the keys specified from the table
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			' Declare variables
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstParams As New List(Of String)

			' Create the SQL statement that will serve to delete the records
			strSQL = "DELETE " & _
			"FROM [xDepartment]"

			' Dynamically construct a filter for the delete statement
			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			' With no parameters no WHERE clause is added, so this DELETE removes every row in
			' [xDepartment].
			If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")

			' Setup the command and parameters
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				' Execute the delete
				scCommand.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxDepartment.Delete: Error deleting data from table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region "Lookup Functions"

	' This function retrieves a record from the datatable given the specified criteria.
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbxDepartment.clsDtxDepartment, ByVal ParamArray aspParams() As SqlParameter) As clsDbxDepartment.clsDrxDepartment
		' Create a list to store the criteria
		Dim lstCriteria As New List(Of String)

		' Strings are quoted with embedded quotes doubled, so Sales 'A' becomes 'Sales ''A'''.
		' String is tested before IsNumeric because IsNumeric("42") is True, and testing first
		' keeps "42" quoted. Boolean is tested first for the same reason, since VB's IsNumeric
		' also accepts Boolean. Dates and numbers use the invariant culture, so the filter parser
		' reads 1.5 as "1.5" and not "1,5" under any user culture.
		Try
			Dim spParam As SqlParameter
			' With no parameters the filter is empty and Select returns every row, so the first
			' row of the table is returned. When several rows match, only the first is returned.
			' When none match, the result is Nothing.
			Dim drxRows() As clsDbxDepartment.clsDrxDepartment

			' For all incoming parameters
			For Each spParam In aspParams

				' Make sure the param name starts with @
				If Not spParam.ParameterName.StartsWith("@") Then
					' This ApplicationException is caught below and wrapped again, with this
					' message kept as the inner exception.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Construct criteria based on the value type.
				If TypeOf spParam.Value Is String Then
					' Add criteria for a string.
					lstCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' Add criteria for a boolean.
					lstCriteria.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is Date Then
					' Add criteria for a date.
					lstCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' Add criteria for numbers
					lstCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					' Add criteria for Guids
					lstCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
				Else
					' Nothing and DBNull both end up here. DBNull is reported as "System.DBNull".
					' Nothing makes GetType throw a NullReferenceException, which the catch below
					' wraps.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If

			Next

			' Fetch a matching set of rows from the data table.
			drxRows = DirectCast(dtTable.Select(String.Join(" AND ", lstCriteria.ToArray())), clsDbxDepartment.clsDrxDepartment())

			' If no rows were matched return nothing.
			If drxRows Is Nothing OrElse drxRows.Length = 0 Then Return Nothing

			' Return the first matching row.
			Return drxRows(0)
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The inner exception keeps the DataTable expression error, such as an unknown column
			' name.
			Throw New ApplicationException("clsDbxDepartment.LookupDataRowFromTable: Error filtering data in table ""xDepartment"": " & ex.Message, ex)
		End Try
	End Function

#End Region

End Class
