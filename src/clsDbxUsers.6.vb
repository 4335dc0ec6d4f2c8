Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxUsers

	''' <summary>Return a new DataSet containing all records in table.</summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxUsers

		Try

			' STANDARD: Define Where, From and Args lists
			Dim lstWhere As New List(Of String)
			Dim strSQLFrom As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"

			' STANDARD: Parse out parameters
			For Each spParam As SqlParameter In aspParams
				' Verify spParam - must start with "@"...because that's how we'll find it in strSQLFrom
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' STANDARD: Add Where clause to From clause
			If lstWhere.Count > 0 Then
				strSQLFrom &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Add sort clause
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLFrom &= " ORDER BY " & strOrderBy

			' Create command object
			Using scmCommand As New SqlCommand(strSQLFrom, scConnection, stTransaction)

				' Set timeout
				scmCommand.CommandTimeout = 30

				' Add SqlParameters
				scmCommand.Parameters.AddRange(aspParams)

				' Open data adapter
				Using sdaAdapter As New SqlDataAdapter(scmCommand)

					' Open dataset
					GetDataSetSort = New clsDsxUsers
					sdaAdapter.Fill(GetDataSetSort, "xUsers")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Return a new DataSet containing all records in table.</summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxUsers

		Try

			' STANDARD: Define Where, From and Args lists
			Dim lstWhere As New List(Of String)
			Dim strSQLFrom As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"

			' STANDARD: Parse out parameters
			For Each spParam As SqlParameter In aspParams
				' Verify spParam - must start with "@"...because that's how we'll find it in strSQLFrom
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' STANDARD: Add Where clause to From clause
			If lstWhere.Count > 0 Then
				strSQLFrom &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Create command object
			Using scmCommand As New SqlCommand(strSQLFrom, scConnection, stTransaction)

				' Set timeout
				scmCommand.CommandTimeout = 30

				' Add SqlParameters
				scmCommand.Parameters.AddRange(aspParams)

				' Open data adapter
				Using sdaAdapter As New SqlDataAdapter(scmCommand)

					' Open dataset
					GetDataSetLike = New clsDsxUsers
					sdaAdapter.Fill(GetDataSetLike, "xUsers")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Return a new DataSet containing all records in table.</summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxUsers

		Try

			' STANDARD: Define Where, From and Args lists
			Dim lstWhere As New List(Of String)
			Dim strSQLFrom As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"

			' STANDARD: Parse out parameters
			For Each spParam As SqlParameter In aspParams
				' Verify spParam - must start with "@"...because that's how we'll find it in strSQLFrom
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' STANDARD: Add Where clause to From clause
			If lstWhere.Count > 0 Then
				strSQLFrom &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Add sort clause
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLFrom &= " ORDER BY " & strOrderBy

			' Create command object
			Using scmCommand As New SqlCommand(strSQLFrom, scConnection, stTransaction)

				' Set timeout
				scmCommand.CommandTimeout = 30

				' Add SqlParameters
				scmCommand.Parameters.AddRange(aspParams)

				' Open data adapter
				Using sdaAdapter As New SqlDataAdapter(scmCommand)

					' Open dataset
					GetDataSetLikeSort = New clsDsxUsers
					sdaAdapter.Fill(GetDataSetLikeSort, "xUsers")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Return a new DataSet containing all records in table based on the table's primary key.</summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngUserID As Long) As clsDsxUsers

		Dim strSQL As String

		Try

			' Retrieve all record from database
			strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] WHERE [UserID] = @UserID"

			' Create command object
			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				' Set timeout
				scmCommand.CommandTimeout = 30

				' Add SqlParameters
				scmCommand.Parameters.AddWithValue("@UserID", lngUserID)

				' Open data adapter
				Using sdaAdapter As New SqlDataAdapter(scmCommand)

					' Open dataset
					GetDataSet = New clsDsxUsers
					sdaAdapter.Fill(GetDataSet, "xUsers")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.GetDataSet: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Return a DataSet containing a specific record from table.</summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngUserID As Long) As clsDsxUsers

		Dim strSQL As String

		Try

			' Retrieve specific record from database by primary key
			strSQL = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] WHERE [UserID] = @UserID"

			' Create command object
			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

				' Set timeout
				scmCommand.CommandTimeout = 30

				' Add SqlParameters
				scmCommand.Parameters.AddWithValue("@UserID", lngUserID)

				' Open data adapter
				Using sdaAdapter As New SqlDataAdapter(scmCommand)

					' Open dataset
					GetRecord = New clsDsxUsers
					sdaAdapter.Fill(GetRecord, "xUsers")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.GetRecord: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Return a new DataSet containing all records in table.</summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxUsers

		Try

			' STANDARD: Define Where, From and Args lists
			Dim lstWhere As New List(Of String)
			Dim strSQLFrom As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"

			' STANDARD: Parse out parameters
			For Each spParam As SqlParameter In aspParams
				' Verify spParam - must start with "@"...because that's how we'll find it in strSQLFrom
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' STANDARD: Add Where clause to From clause
			If lstWhere.Count > 0 Then
				strSQLFrom &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Create command object
			Using scmCommand As New SqlCommand(strSQLFrom, scConnection, stTransaction)

				' Set timeout
				scmCommand.CommandTimeout = 30

				' Add SqlParameters
				scmCommand.Parameters.AddRange(aspParams)

				' Open data adapter
				Using sdaAdapter As New SqlDataAdapter(scmCommand)

					' Open dataset
					GetRecord = New clsDsxUsers
					sdaAdapter.Fill(GetRecord, "xUsers")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.GetRecord: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Return a new DataSet containing all records in table.</summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsxUsers

		Try

			' STANDARD: Define Where, From and Args lists
			Dim lstWhere As New List(Of String)
			Dim strSQLFrom As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"

			' STANDARD: Parse out parameters
			For Each spParam As SqlParameter In aspParams
				' Verify spParam - must start with "@"...because that's how we'll find it in strSQLFrom
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' STANDARD: Add Where clause to From clause
			If lstWhere.Count > 0 Then
				strSQLFrom &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Create command object
			Using scmCommand As New SqlCommand(strSQLFrom, scConnection, stTransaction)

				' Set timeout
				scmCommand.CommandTimeout = 30

				' Add SqlParameters
				scmCommand.Parameters.AddRange(aspParams)

				' Open data adapter
				Using sdaAdapter As New SqlDataAdapter(scmCommand)

					' Open dataset
					GetRecordLike = New clsDsxUsers
					sdaAdapter.Fill(GetRecordLike, "xUsers")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.GetRecord: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Function

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

		Try

			' Retrieve all record from database
			Dim strSQLFrom As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"

			' Create connection to database
			Using scnConnection As New SqlConnection(g_strConnectionString)

				' Open Data Source
				scnConnection.Open()

				' Create command object
				Using scmCommand As New SqlCommand(strSQLFrom, scnConnection)

					' Set timeout
					scmCommand.CommandTimeout = 30

					' Open data adapter
					Using sdaAdapter As New SqlDataAdapter(scmCommand)

						' Open dataset
						sdaAdapter.Fill(dsDataSet, "xUsers")

					End Using
				End Using

				' Close Data Source
				scnConnection.Close()

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

		Try

			' Retrieve all record from database
			Dim strSQLFrom As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"

			' Add sort clause
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLFrom &= " ORDER BY " & strOrderBy

			' Create connection to database
			Using scnConnection As New SqlConnection(g_strConnectionString)

				' Open Data Source
				scnConnection.Open()

				' Create command object
				Using scmCommand As New SqlCommand(strSQLFrom, scnConnection)

					' Set timeout
					scmCommand.CommandTimeout = 30

					' Open data adapter
					Using sdaAdapter As New SqlDataAdapter(scmCommand)

						' Open dataset
						sdaAdapter.Fill(dsDataSet, "xUsers")

					End Using
				End Using

				' Close Data Source
				scnConnection.Close()

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		Try

			' STANDARD: Define Where, From and Args lists
			Dim lstWhere As New List(Of String)
			Dim strSQLFrom As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"

			' STANDARD: Parse out parameters
			For Each spParam As SqlParameter In aspParams
				' Verify spParam - must start with "@"...because that's how we'll find it in strSQLFrom
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' STANDARD: Add Where clause to From clause
			If lstWhere.Count > 0 Then
				strSQLFrom &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Create connection to database
			Using scnConnection As New SqlConnection(g_strConnectionString)

				' Open Data Source
				scnConnection.Open()

				' Create command object
				Using scmCommand As New SqlCommand(strSQLFrom, scnConnection)

					' Set timeout
					scmCommand.CommandTimeout = 30

					' Add SqlParameters
					scmCommand.Parameters.AddRange(aspParams)

					' Open data adapter
					Using sdaAdapter As New SqlDataAdapter(scmCommand)

						' Open dataset
						sdaAdapter.Fill(dsDataSet, "xUsers")

					End Using
				End Using

				' Close Data Source
				scnConnection.Close()

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		Try

			' STANDARD: Define Where, From and Args lists
			Dim lstWhere As New List(Of String)
			Dim strSQLFrom As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"

			' STANDARD: Parse out parameters
			For Each spParam As SqlParameter In aspParams
				' Verify spParam - must start with "@"...because that's how we'll find it in strSQLFrom
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' STANDARD: Add Where clause to From clause
			If lstWhere.Count > 0 Then
				strSQLFrom &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Add sort clause
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLFrom &= " ORDER BY " & strOrderBy

			' Create connection to database
			Using scnConnection As New SqlConnection(g_strConnectionString)

				' Open Data Source
				scnConnection.Open()

				' Create command object
				Using scmCommand As New SqlCommand(strSQLFrom, scnConnection)

					' Set timeout
					scmCommand.CommandTimeout = 30

					' Add SqlParameters
					scmCommand.Parameters.AddRange(aspParams)

					' Open data adapter
					Using sdaAdapter As New SqlDataAdapter(scmCommand)

						' Open dataset
						sdaAdapter.Fill(dsDataSet, "xUsers")

					End Using
				End Using

				' Close Data Source
				scnConnection.Close()

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		Try

			' STANDARD: Define Where, From and Args lists
			Dim lstWhere As New List(Of String)
			Dim strSQLFrom As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"

			' STANDARD: Parse out parameters
			For Each spParam As SqlParameter In aspParams
				' Verify spParam - must start with "@"...because that's how we'll find it in strSQLFrom
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' STANDARD: Add Where clause to From clause
			If lstWhere.Count > 0 Then
				strSQLFrom &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Create connection to database
			Using scnConnection As New SqlConnection(g_strConnectionString)

				' Open Data Source
				scnConnection.Open()

				' Create command object
				Using scmCommand As New SqlCommand(strSQLFrom, scnConnection)

					' Set timeout
					scmCommand.CommandTimeout = 30

					' Add SqlParameters
					scmCommand.Parameters.AddRange(aspParams)

					' Open data adapter
					Using sdaAdapter As New SqlDataAdapter(scmCommand)

						' Open dataset
						sdaAdapter.Fill(dsDataSet, "xUsers")

					End Using
				End Using

				' Close Data Source
				scnConnection.Close()

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		Try

			' STANDARD: Define Where, From and Args lists
			Dim lstWhere As New List(Of String)
			Dim strSQLFrom As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"

			' STANDARD: Parse out parameters
			For Each spParam As SqlParameter In aspParams
				' Verify spParam - must start with "@"...because that's how we'll find it in strSQLFrom
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' STANDARD: Add Where clause to From clause
			If lstWhere.Count > 0 Then
				strSQLFrom &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Add sort clause
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLFrom &= " ORDER BY " & strOrderBy

			' Create connection to database
			Using scnConnection As New SqlConnection(g_strConnectionString)

				' Open Data Source
				scnConnection.Open()

				' Create command object
				Using scmCommand As New SqlCommand(strSQLFrom, scnConnection)

					' Set timeout
					scmCommand.CommandTimeout = 30

					' Add SqlParameters
					scmCommand.Parameters.AddRange(aspParams)

					' Open data adapter
					Using sdaAdapter As New SqlDataAdapter(scmCommand)

						' Open dataset
						sdaAdapter.Fill(dsDataSet, "xUsers")

					End Using
				End Using

				' Close Data Source
				scnConnection.Close()

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngUserID As Long)

		Try

			' Retrieve all record from database by primary key
			Dim strSQLFrom As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] WHERE [UserID] = @UserID"

			' Create connection to database
			Using scnConnection As New SqlConnection(g_strConnectionString)

				' Open Data Source
				scnConnection.Open()

				' Create command object
				Using scmCommand As New SqlCommand(strSQLFrom, scnConnection)

					' Set timeout
					scmCommand.CommandTimeout = 30

					' Add SqlParameters
					scmCommand.Parameters.AddWithValue("@UserID", lngUserID)

					' Open data adapter
					Using sdaAdapter As New SqlDataAdapter(scmCommand)

						' Open dataset
						sdaAdapter.Fill(dsDataSet, "xUsers")

					End Using
				End Using

				' Close Data Source
				scnConnection.Close()

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngUserID As Long)

		Try

			' Retrieve all record from database by primary key
			Dim strSQLFrom As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers] WHERE [UserID] = @UserID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			' Create connection to database
			Using scnConnection As New SqlConnection(g_strConnectionString)

				' Open Data Source
				scnConnection.Open()

				' Create command object
				Using scmCommand As New SqlCommand(strSQLFrom, scnConnection)

					' Set timeout
					scmCommand.CommandTimeout = 30

					' Add SqlParameters
					scmCommand.Parameters.AddWithValue("@UserID", lngUserID)

					' Open data adapter
					Using sdaAdapter As New SqlDataAdapter(scmCommand)

						' Open dataset
						sdaAdapter.Fill(dsDataSet, "xUsers")

					End Using
				End Using

				' Close Data Source
				scnConnection.Close()

			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

		Try

			' Retrieve all record from database
			Dim strSQLFrom As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"

			' Create command object
			Using scmCommand As New SqlCommand(strSQLFrom, scConnection)

				' Set timeout
				scmCommand.CommandTimeout = 30

				' Open data adapter
				Using sdaAdapter As New SqlDataAdapter(scmCommand)

					' Open dataset
					sdaAdapter.Fill(dsDataSet, "xUsers")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

		Try

			' Retrieve all record from database
			Dim strSQLFrom As String = "SELECT [UserID], [UserName], [UserPassword], [UserIsActive], [PrivilegeID] FROM [xUsers]"

			' Add sort clause
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLFrom &= " ORDER BY " & strOrderBy

			' Create command object
			Using scmCommand As New SqlCommand(strSQLFrom, scConnection)

				' Set timeout
				scmCommand.CommandTimeout = 30

				' Open data adapter
				Using sdaAdapter As New SqlDataAdapter(scmCommand)

					' Open dataset
					sdaAdapter.Fill(dsDataSet, "xUsers")

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxUsers.Fill: Error retrieving data from table ""xUsers"": " & ex.Message, ex)
		End Try
	End Sub

End Class
