Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqItemType


#Region "   Get Data Table Like"
	''' <summary>Returns rows from the qItemType table that matches the passed Where condition.</summary>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <param name="aspParams">Zero or more valid SqlParameter objects. Do not include leading "Where". Parameter names must start with @ and value must match the type and size of the field.</param>
	''' <returns>A populated instance of the clsDtqItemType class.</returns>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqItemType

		Try

			Dim sSql As String, spParam As SqlParameter
			Dim alConditions As New List(Of String)

			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType]"

			' With no parameters, the loop adds nothing and no WHERE clause is written, so every
			' row is returned. Conditions are joined with AND, so each extra parameter narrows the
			' result.
			For Each spParam In aspParams
				' This check throws before any SQL is built or run. The catch below wraps it in a
				' second ApplicationException with the method prefix.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					If TypeOf spParam.Value Is String Then
						' String values are compared with LIKE, so the caller supplies any
						' wildcards. For example, "Lab%" matches every name starting with "Lab",
						' while a value with no % or _ matches only that exact text. Values of
						' Nothing or DBNull are not String, so they fall through to "=".
						alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
					Else
						' Trim strips '@' from both ends of the parameter name, so "@ItemTypeID"
						' becomes the column [ItemTypeID] compared with @ItemTypeID. The column
						' name comes only from the parameter name, so a name that is not a column
						' of qItemType fails on the server.
						alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
					End If
				End If
			Next

			'WHERE Clause
			If alConditions.Count > 0 Then sSql &= " WHERE " & Join(alConditions.ToArray, " AND ")

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection)
				' The timeout is in seconds. A query that runs longer raises a SqlException, which
				' the catch below wraps.
				cmTemp.CommandTimeout = 30
				' A SqlParameter can belong to only one parameter collection. Objects already
				' added to another command make AddRange throw, so pass new parameter objects on
				' each call.
				cmTemp.Parameters.AddRange(aspParams)

				Using daTemp As New SqlDataAdapter(cmTemp)
					GetDataTableLike = New clsDtqItemType
					' Fill opens a closed connection and closes it again afterwards; an open
					' connection is left open.
					daTemp.Fill(GetDataTableLike)
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so the general handler below does not wrap it
			' in an ApplicationException.
			Throw
		Catch ex As Exception
			' Every other failure is wrapped; the original stays as InnerException and its message
			' follows the prefix.
			Throw New ApplicationException("clsDbqItemType.GetDataTable: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function
#End Region

#Region "   Get Data Table Like Sort"
	''' <summary>Returns rows from the qItemType table that matches the passed Where condition.</summary>
	''' <param name="strOrderBy">SQL Sort condition. Do not include leading "Order By".</param>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <param name="aspParams">Zero or more valid SqlParameter objects. Do not include leading "Where". Parameter names must start with @ and value must match the type and size of the field.</param>
	''' <returns>A populated instance of the clsDtqItemType class.</returns>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtqItemType

		Try

			Dim sSql As String, spParam As SqlParameter
			Dim alConditions As New List(Of String)

			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					If TypeOf spParam.Value Is String Then
						' As in GetDataTableLike, string values use LIKE with caller-supplied
						' wildcards, and all other values use "=".
						alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
					Else
						alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
					End If
				End If
			Next

			'WHERE Clause
			If alConditions.Count > 0 Then sSql &= " WHERE " & Join(alConditions.ToArray, " AND ")
			' ORDER BY is appended after the WHERE clause because it must come last. SafeOrderBy
			' runs inside Try, so a rejected sort condition reaches the caller wrapped with this
			' method's message.
			sSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection)
				cmTemp.CommandTimeout = 30
				' Parameters are added only after the SQL text is complete; the same
				' one-collection rule for SqlParameter applies.
				cmTemp.Parameters.AddRange(aspParams)

				Using daTemp As New SqlDataAdapter(cmTemp)
					GetDataTableLikeSort = New clsDtqItemType
					daTemp.Fill(GetDataTableLikeSort)
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataTable: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function
#End Region


#Region "   Get Data Table"
	''' <summary>Returns rows from the qItemType table that matches the passed where condition.</summary>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <param name="lngItemTypeID">ItemTypeID value to filter WHERE By.</param>
	''' <returns>A populated instance of the clsDtqItemType class.</returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngItemTypeID As Int64) As clsDtqItemType

		Try

			Dim sSql As String


			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType] " &
					"WHERE [ItemTypeID] = @ItemTypeID"

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection)
				cmTemp.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Int64, so @ItemTypeID is sent as
				' bigint.
				cmTemp.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)

				Using daTemp As New SqlDataAdapter(cmTemp)
					GetDataTable = New clsDtqItemType
					daTemp.Fill(GetDataTable)
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataTable: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function
#End Region

#Region "   Get Data Table Sort"
	''' <summary>Returns rows from the qItemType table that matches the passed where condition.</summary>
	''' <param name="strOrderBy">SQL Sort condition. Do not include leading "Order By".</param>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <param name="lngItemTypeID">ItemTypeID value to filter WHERE By.</param>
	''' <returns>A populated instance of the clsDtqItemType class.</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngItemTypeID As Int64) As clsDtqItemType

		Try

			Dim sSql As String


			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType] " &
					"WHERE [ItemTypeID] = @ItemTypeID ORDER BY " & SafeOrderBy(strOrderBy)

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection)
				cmTemp.CommandTimeout = 30
				' The sort applies only among rows sharing this ItemTypeID.
				cmTemp.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)

				Using daTemp As New SqlDataAdapter(cmTemp)
					GetDataTableSort = New clsDtqItemType
					daTemp.Fill(GetDataTableSort)
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataTable: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function
#End Region


#Region "   Get Data Set"
	''' <summary>Returns all rows from the qItemType table.</summary>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <returns>A populated instance of the clsDsqItemType class.</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsqItemType

		Try

			Dim sSql As String


			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType]"

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection)
				cmTemp.CommandTimeout = 30

				Using daTemp As New SqlDataAdapter(cmTemp)
					GetDataSet = New clsDsqItemType
					' Rows go into the data set's table named "qItemType"; if the data set has no
					' table by that name, Fill creates a new untyped one.
					daTemp.Fill(GetDataSet, "qItemType")
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataSet: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>Returns all rows from the qItemType table.</summary>
	''' <param name="strOrderBy">SQL Sort condition. Do not include leading "Order By".</param>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <returns>A populated instance of the clsDsqItemType class.</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsqItemType

		Try

			Dim sSql As String


			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType] ORDER BY " & SafeOrderBy(strOrderBy)

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection)
				cmTemp.CommandTimeout = 30

				Using daTemp As New SqlDataAdapter(cmTemp)
					GetDataSetSort = New clsDsqItemType
					daTemp.Fill(GetDataSetSort, "qItemType")
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataSet: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>Returns rows from the qItemType table that matches the passed where condition.</summary>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <param name="aspParams">Zero or more valid SqlParameter objects. Do not include leading "Where". Parameter names must start with @ and value must match the type and size of the field.</param>
	''' <returns>A populated instance of the clsDsqItemType class.</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqItemType

		Try

			Dim sSql As String, spParam As SqlParameter
			Dim alConditions As New List(Of String)

			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Every value, strings included, is compared with "=", so wildcards in a
					' string match literally.
					alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
				End If
			Next

			'WHERE Clause
			If alConditions.Count > 0 Then sSql &= " WHERE " & Join(alConditions.ToArray, " AND ")

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection)
				cmTemp.CommandTimeout = 30
				' Pass new SqlParameter objects each call; one already held by another command
				' makes AddRange throw.
				cmTemp.Parameters.AddRange(aspParams)

				Using daTemp As New SqlDataAdapter(cmTemp)
					GetDataSet = New clsDsqItemType
					daTemp.Fill(GetDataSet, "qItemType")
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataSet: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>Returns rows from the qItemType table that matches the passed where condition.</summary>
	''' <param name="strOrderBy">SQL Sort condition. Do not include leading "Order By".</param>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <param name="aspParams">Zero or more valid SqlParameter objects. Do not include leading "Where". Parameter names must start with @ and value must match the type and size of the field.</param>
	''' <returns>A populated instance of the clsDsqItemType class.</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqItemType

		Try

			Dim sSql As String, spParam As SqlParameter
			Dim alConditions As New List(Of String)

			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Every value is compared with "=", so % and _ in a string match literally.
					alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
				End If
			Next

			'WHERE Clause
			If alConditions.Count > 0 Then sSql &= " WHERE " & Join(alConditions.ToArray, " AND ")
			' ORDER BY goes after WHERE; an empty parameter list yields an unfiltered, sorted
			' result.
			sSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection)
				cmTemp.CommandTimeout = 30
				cmTemp.Parameters.AddRange(aspParams)

				Using daTemp As New SqlDataAdapter(cmTemp)
					GetDataSetSort = New clsDsqItemType
					daTemp.Fill(GetDataSetSort, "qItemType")
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataSet: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function


#End Region

#Region "   Get Data Set Like"
	''' <summary>Returns rows from the qItemType table that matches the passed where condition.</summary>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <param name="aspParams">Zero or more valid SqlParameter objects. Do not include leading "Where". Parameter names must start with @ and value must match the type and size of the field.</param>
	''' <returns>A populated instance of the clsDsqItemType class.</returns>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqItemType

		Try

			Dim sSql As String, spParam As SqlParameter
			Dim alConditions As New List(Of String)

			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' String values use LIKE with caller-supplied wildcards; Nothing, DBNull and
					' non-string values use "=".
					If TypeOf spParam.Value Is String Then
						alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
					Else
						alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
					End If
				End If
			Next

			'WHERE Clause
			If alConditions.Count > 0 Then sSql &= " WHERE " & Join(alConditions.ToArray, " AND ")

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection)
				cmTemp.CommandTimeout = 30
				cmTemp.Parameters.AddRange(aspParams)

				Using daTemp As New SqlDataAdapter(cmTemp)
					GetDataSetLike = New clsDsqItemType
					' The table name must match the data set's table for rows to land in the typed
					' table.
					daTemp.Fill(GetDataSetLike, "qItemType")
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataSet: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>Returns rows from the qItemType table that matches the passed where condition.</summary>
	''' <param name="strOrderBy">SQL Sort condition. Do not include leading "Order By".</param>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <param name="aspParams">Zero or more valid SqlParameter objects. Do not include leading "Where". Parameter names must start with @ and value must match the type and size of the field.</param>
	''' <returns>A populated instance of the clsDsqItemType class.</returns>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqItemType

		Try

			Dim sSql As String, spParam As SqlParameter
			Dim alConditions As New List(Of String)

			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' String values use LIKE with caller-supplied wildcards; other values use "=".
					If TypeOf spParam.Value Is String Then
						alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
					Else
						alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
					End If
				End If
			Next

			'WHERE Clause
			If alConditions.Count > 0 Then sSql &= " WHERE " & Join(alConditions.ToArray, " AND ")
			' The sort condition is checked here, before the command is created, so a rejected one
			' runs no query.
			sSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection)
				cmTemp.CommandTimeout = 30
				cmTemp.Parameters.AddRange(aspParams)

				Using daTemp As New SqlDataAdapter(cmTemp)
					GetDataSetLikeSort = New clsDsqItemType
					daTemp.Fill(GetDataSetLikeSort, "qItemType")
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataSet: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#Region "   Get Data Set"
	''' <summary>Returns rows from the qItemType table that matches the passed where condition.</summary>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <param name="lngItemTypeID">ItemTypeID value to filter WHERE By.</param>
	''' <returns>A populated instance of the clsDsqItemType class.</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngItemTypeID As Int64) As clsDsqItemType

		Try

			Dim sSql As String


			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType] " &
					"WHERE [ItemTypeID] = @ItemTypeID"

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection)
				cmTemp.CommandTimeout = 30
				' The bigint parameter matches the single condition fixed in the SQL text above.
				cmTemp.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)

				Using daTemp As New SqlDataAdapter(cmTemp)
					GetDataSet = New clsDsqItemType
					daTemp.Fill(GetDataSet, "qItemType")
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataSet: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>Returns rows from the qItemType table that matches the passed where condition.</summary>
	''' <param name="strOrderBy">SQL Sort condition. Do not include leading "Order By".</param>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <param name="lngItemTypeID">ItemTypeID value to filter WHERE By.</param>
	''' <returns>A populated instance of the clsDsqItemType class.</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngItemTypeID As Int64) As clsDsqItemType

		Try

			Dim sSql As String


			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType] " &
					"WHERE [ItemTypeID] = @ItemTypeID ORDER BY " & SafeOrderBy(strOrderBy)

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection)
				cmTemp.CommandTimeout = 30
				' The bigint parameter matches the single condition fixed in the SQL text above.
				cmTemp.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)

				Using daTemp As New SqlDataAdapter(cmTemp)
					GetDataSetSort = New clsDsqItemType
					daTemp.Fill(GetDataSetSort, "qItemType")
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataSet: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function
#End Region


#Region "   Get Record"
	''' <summary>OBSOLETE: See GetDataSet. Returns rows from the qItemType table that matches the passed where condition.</summary>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <param name="lngItemTypeID">ItemTypeID value to filter WHERE By.</param>
	''' <returns>A populated instance of the clsDsqItemType class.</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngItemTypeID As Int64) As clsDsqItemType

		Try

			Dim sSql As String


			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType] " &
					"WHERE [ItemTypeID] = @ItemTypeID"

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection)
				cmTemp.CommandTimeout = 30
				cmTemp.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)

				Using daTemp As New SqlDataAdapter(cmTemp)
					GetRecord = New clsDsqItemType
					daTemp.Fill(GetRecord, "qItemType")
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetRecord: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>OBSOLETE: See GetDataSet. Returns rows from the qItemType table that matches the passed where condition.</summary>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <param name="aspParams">Zero or more valid SqlParameter objects. Do not include leading "Where". Parameter names must start with @ and value must match the type and size of the field.</param>
	''' <returns>A populated instance of the clsDsqItemType class.</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqItemType

		Try

			Dim sSql As String, spParam As SqlParameter
			Dim alConditions As New List(Of String)

			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Every value, strings included, is compared with "=", so wildcards in a
					' string match literally.
					alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
				End If
			Next

			'WHERE Clause
			If alConditions.Count > 0 Then sSql &= " WHERE " & Join(alConditions.ToArray, " AND ")

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection)
				cmTemp.CommandTimeout = 30
				cmTemp.Parameters.AddRange(aspParams)

				Using daTemp As New SqlDataAdapter(cmTemp)
					GetRecord = New clsDsqItemType
					daTemp.Fill(GetRecord, "qItemType")
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetRecord: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>OBSOLETE: See GetDataSetLike. Returns rows from the qItemType table that matches the passed where condition.</summary>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <param name="aspParams">Zero or more valid SqlParameter objects. Do not include leading "Where". Parameter names must start with @ and value must match the type and size of the field.</param>
	''' <returns>A populated instance of the clsDsqItemType class.</returns>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqItemType

		Try

			Dim sSql As String, spParam As SqlParameter
			Dim alConditions As New List(Of String)

			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' String values use LIKE with caller-supplied wildcards; other values use "=".
					If TypeOf spParam.Value Is String Then
						alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
					Else
						alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
					End If
				End If
			Next

			'WHERE Clause
			If alConditions.Count > 0 Then sSql &= " WHERE " & Join(alConditions.ToArray, " AND ")

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection)
				cmTemp.CommandTimeout = 30
				' Pass new SqlParameter objects each call; one already held by another command
				' makes AddRange throw.
				cmTemp.Parameters.AddRange(aspParams)

				Using daTemp As New SqlDataAdapter(cmTemp)
					GetRecordLike = New clsDsqItemType
					daTemp.Fill(GetRecordLike, "qItemType")
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetRecord: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#Region "   Get Data Row"
	''' <summary>Returns an instance of the clsDrqItemType class populated with values from the first row of the qItemType table.</summary>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <param name="stTransaction">Valid SqlTransaction object created from scConnection. Must be already begun.</param>
	''' <returns>A populated instance of the clsDrqItemType class.</returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrqItemType

		' Set before Try so an empty result returns Nothing rather than a row.
		GetDataRow = Nothing
		Try

			Dim sSql As String


			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType]"

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection, stTransaction)
				' The command is built with stTransaction because SqlCommand will not run on a
				' connection that has a pending local transaction unless the command is enlisted
				' in it.
				cmTemp.CommandTimeout = 30

				Using daTemp As New SqlDataAdapter(cmTemp)

					'Create and Fill Temp DataTable
					Using dtTemp As New clsDtqItemType
						' Fill fills the temporary typed table, and only its first row is
						' returned.
						daTemp.Fill(dtTemp)

						'Get first DataRow
						If dtTemp.Rows.Count > 0 Then
							' Without ORDER BY the server does not fix which row comes first, so
							' with several rows the returned one is not predictable. Nothing is
							' returned when no row matches.
							GetDataRow = CType(dtTemp.Rows(0), clsDrqItemType)
						End If
					End Using

				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataRow: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>Returns an instance of the clsDrqItemType class populated with values from the first row of the qItemType table.</summary>
	''' <param name="scConnection">Valid SqlConnection object. Must be already connected to database.</param>
	''' <param name="stTransaction">Valid SqlTransaction object created from scConnection. Must be already begun.</param>
	''' <param name="aspParams">Zero or more valid SqlParameter objects. Do not include leading "Where". Parameter names must start with @ and value must match the type and size of the field.</param>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrqItemType

		GetDataRow = Nothing
		Try

			Dim sSql As String, spParam As SqlParameter
			Dim alConditions As New List(Of String)

			'Build SELECT Statement
			sSql = "SELECT [ItemTypeID], [ItemTypeName] " &
					"FROM [qItemType]"

			For Each spParam In aspParams
				' A name without a leading '@' throws here before the transaction's command is
				' created.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Every value, strings included, is compared with "=" here, so % and _ in a
					' string match literally rather than as wildcards.
					alConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
				End If
			Next

			'WHERE Clause
			If alConditions.Count > 0 Then sSql &= " WHERE " & Join(alConditions.ToArray, " AND ")

			'Create Command and Fill
			Using cmTemp As New SqlCommand(sSql, scConnection, stTransaction)
				cmTemp.CommandTimeout = 30
				' The parameters are added to a command enlisted in stTransaction, so the read
				' sees that transaction's uncommitted changes.
				cmTemp.Parameters.AddRange(aspParams)

				Using daTemp As New SqlDataAdapter(cmTemp)

					'Create and Fill Temp DataTable
					Using dtTemp As New clsDtqItemType
						daTemp.Fill(dtTemp)

						'Get first DataRow
						If dtTemp.Rows.Count > 0 Then
							GetDataRow = CType(dtTemp.Rows(0), clsDrqItemType)
						End If
					End Using

				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.GetDataRow: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		End Try

	End Function

#End Region

	''' <summary>Returns the sort condition unchanged if it is a comma-separated list of column names, each optionally followed by ASC or DESC.</summary>
	Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
		' \w admits letters, digits and underscores, so "[ItemTypeName] DESC, ItemTypeID" passes.
		' Any other word, quote, semicolon, parenthesis or hyphen makes the whole condition throw. Nothing or
		' a blank string returns "(SELECT NULL)", which keeps the ORDER BY clause valid without
		' choosing a column.
		If String.IsNullOrEmpty(strOrderBy) OrElse strOrderBy.Trim().Length = 0 Then Return "(SELECT NULL)"
		If Not SQLHelper.IsColumnList(strOrderBy) Then
			Throw New ApplicationException("Invalid sort condition: " & strOrderBy)
		End If
		Return strOrderBy
	End Function


End Class
