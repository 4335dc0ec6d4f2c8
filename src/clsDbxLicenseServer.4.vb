Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxLicenseServer

	''' <summary>
	''' Gets a data table specific to the clsDbxLicenseServer class.
	''' </summary>
	''' <param name="scConnection">The current SqlConnection object.</param>
	''' <returns>Returns a clsDtxLicenseServer object containing the resulting data.</returns>
	Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal strLicenseServerKey As String) As clsDtxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetDataTable"

		Dim strSQL As String

		Try

			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate]" & _
				" FROM [xLicenseServer]" & _
				" WHERE [LicenseServerKey] = @LicenseServerKey"

			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				' A limit of 30 seconds, the same for every query in this class.
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					' A new typed table is created on each call. When no row has the key, the
					' table comes back empty, not Nothing.
					GetDataTable = New clsDtxLicenseServer
					sdaAdapter.Fill(GetDataTable)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged, so the general handler below does not wrap it in an
			' ApplicationException.
			Throw
		Catch ex As Exception
			' The message gets the procedure prefix and the table name, and the original exception
			' is kept as InnerException.
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a sorted data table specific to the clsDbxLicenseServer class.
	''' </summary>
	''' <param name="strOrderBy">The sort expression.</param>
	''' <param name="scConnection">The current SqlConnection object.</param>
	''' <returns>Returns a clsDtxLicenseServer object containing the resulting data.</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal strLicenseServerKey As String) As clsDtxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetDataTable"

		Dim strSQL As String

		Try

			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate]" & _
				" FROM [xLicenseServer]" & _
				" WHERE [LicenseServerKey] = @LicenseServerKey" & _
				" ORDER BY " & GetSafeOrderBy(strOrderBy)

			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					GetDataTableSort = New clsDtxLicenseServer
					sdaAdapter.Fill(GetDataTableSort)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a data set specific to the clsDbxLicenseServer class.
	''' </summary>
	''' <param name="scConnection">The current SqlConnection object.</param>
	''' <returns>Returns a clsDsxLicenseServer object containing the resulting data.</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDsxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetDataSet"

		Dim strSQL As String

		Try

			' There is no filter, so every row of xLicenseServer is loaded.
			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate]" & _
				" FROM [xLicenseServer]"

			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					GetDataSet = New clsDsxLicenseServer
					' Rows go into the data set table named xLicenseServer. Fill adds a table of
					' that name if the data set has none.
					sdaAdapter.Fill(GetDataSet, "xLicenseServer")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a sorted data set specific to the clsDbxLicenseServer class.
	''' </summary>
	''' <param name="strOrderBy">The sort expression.</param>
	''' <param name="scConnection">The current SqlConnection object.</param>
	''' <returns>Returns a clsDsxLicenseServer object containing the resulting data.</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDsxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetDataSet"

		Dim strSQL As String

		Try

			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate]" & _
				" FROM [xLicenseServer]" & _
				" ORDER BY " & GetSafeOrderBy(strOrderBy)

			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					GetDataSetSort = New clsDsxLicenseServer
					sdaAdapter.Fill(GetDataSetSort, "xLicenseServer")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a filtered data set specific to the clsDbxLicenseServer class.
	''' </summary>
	''' <param name="scConnection">The current SqlConnection object.</param>
	''' <param name="aspParams">SqlParameter array containing the filtering data.</param>
	''' <returns>Returns a clsDsxLicenseServer object containing the resulting data.</returns>
	''' <remarks>Assumes that all the passed parameters will be used in a logical "And" comparison.</remarks>
	Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetDataSet"

		Dim strSQL As String
		Dim aWhere As New List(Of String)
		Dim pParam As SqlParameter

		Try

			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate]" & _
				" FROM [xLicenseServer]"

			For Each pParam In aspParams
				' The parameter name, minus its '@', becomes the column name in the WHERE clause.
				' It must therefore match a column of xLicenseServer, or SQL Server fails the
				' query and the error is wrapped below.
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				' Example: a parameter named "@LicenseServerValue" adds "[LicenseServerValue] =
				' @LicenseServerValue". Trim removes '@' from both ends of the name.
				Call aWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
			Next

			If aWhere.Count > 0 Then
				' All conditions are joined with AND. An empty parameter list adds no WHERE clause
				' and returns every row of the table.
				strSQL = strSQL & " WHERE " & Join(aWhere.ToArray, " AND ")
			End If

			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				' The caller's own parameter objects are attached to this command. A SqlParameter
				' can belong to only one parameter collection, so objects already added to another
				' command cannot be passed in.
				Call scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					GetDataSet = New clsDsxLicenseServer
					sdaAdapter.Fill(GetDataSet, "xLicenseServer")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a filtered and sorted data set specific to the clsDbxLicenseServer class.
	''' </summary>
	''' <param name="strOrderBy">The sort expression.</param>
	''' <param name="scConnection">The current SqlConnection object.</param>
	''' <param name="aspParams">SqlParameter array containing the filtering data.</param>
	''' <returns>Returns a clsDsxLicenseServer object containing the resulting data.</returns>
	''' <remarks>Assumes that all the passed parameters will be used in a logical "And" comparison.</remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetDataSet"

		Dim strSQL As String
		Dim aWhere As New List(Of String)
		Dim pParam As SqlParameter

		Try

			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate]" & _
				" FROM [xLicenseServer]"

			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				Call aWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
			Next

			If aWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aWhere.ToArray, " AND ")
			End If

			' ORDER BY must follow the WHERE clause. GetSafeOrderBy throws inside the Try, so a
			' bad sort expression surfaces as an ApplicationException with this procedure's
			' prefix, and no query is sent.
			strSQL = strSQL & " ORDER BY " & GetSafeOrderBy(strOrderBy)

			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				Call scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					GetDataSetSort = New clsDsxLicenseServer
					sdaAdapter.Fill(GetDataSetSort, "xLicenseServer")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a filtered data set specific to the clsDbxLicenseServer class.
	''' </summary>
	''' <param name="scConnection">The current SqlConnection object.</param>
	''' <param name="aspParams">SqlParameter array containing the filtering data.</param>
	''' <returns>Returns a clsDsxLicenseServer object containing the resulting data.</returns>
	''' <remarks>Assumes that all the passed parameters will be used in a logical "And" comparison.</remarks>
	Friend Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetDataSet"

		Dim strSQL As String
		Dim aWhere As New List(Of String)
		Dim pParam As SqlParameter

		Try

			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate]" & _
				" FROM [xLicenseServer]"

			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				' Only String values get LIKE, so the caller must put any % or _ wildcards into
				' the value. Values of any other type, including DBNull, use =, and "= NULL"
				' matches no row while ANSI_NULLS is on.
				If TypeOf pParam.Value Is String Then
					Call aWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
				Else
					Call aWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
				End If
			Next

			If aWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aWhere.ToArray, " AND ")
			End If

			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				Call scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					GetDataSetLike = New clsDsxLicenseServer
					sdaAdapter.Fill(GetDataSetLike, "xLicenseServer")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a filtered and sorted data set specific to the clsDbxLicenseServer class.
	''' </summary>
	''' <param name="strOrderBy">The sort expression.</param>
	''' <param name="scConnection">The current SqlConnection object.</param>
	''' <param name="aspParams">SqlParameter array containing the filtering data.</param>
	''' <returns>Returns a clsDsxLicenseServer object containing the resulting data.</returns>
	''' <remarks>Assumes that all the passed parameters will be used in a logical "And" comparison.</remarks>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetDataSet"

		Dim strSQL As String
		Dim aWhere As New List(Of String)
		Dim pParam As SqlParameter

		Try

			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate]" & _
				" FROM [xLicenseServer]"

			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				' Same rule as GetDataSetLike: String values are pattern matches and everything
				' else is an exact match.
				If TypeOf pParam.Value Is String Then
					Call aWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
				Else
					Call aWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
				End If
			Next

			If aWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aWhere.ToArray, " AND ")
			End If

			strSQL = strSQL & " ORDER BY " & GetSafeOrderBy(strOrderBy)

			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				Call scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					GetDataSetLikeSort = New clsDsxLicenseServer
					sdaAdapter.Fill(GetDataSetLikeSort, "xLicenseServer")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a data set specific to the clsDbxLicenseServer class.
	''' </summary>
	''' <param name="scConnection">The current SqlConnection object.</param>
	''' <returns>Returns a clsDsxLicenseServer object containing the resulting data.</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal strLicenseServerKey As String) As clsDsxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetDataSet"

		Dim strSQL As String

		Try

			' Keyed lookup. The data set holds no rows when the key is absent.
			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate]" & _
				" FROM [xLicenseServer]" & _
				" WHERE [LicenseServerKey] = @LicenseServerKey"

			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					GetDataSet = New clsDsxLicenseServer
					sdaAdapter.Fill(GetDataSet, "xLicenseServer")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a sorted data set specific to the clsDbxLicenseServer class.
	''' </summary>
	''' <param name="strOrderBy">The sort expression.</param>
	''' <param name="scConnection">The current SqlConnection object.</param>
	''' <returns>Returns a clsDsxLicenseServer object containing the resulting data.</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal strLicenseServerKey As String) As clsDsxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetDataSet"

		Dim strSQL As String

		Try

			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate]" & _
				" FROM [xLicenseServer]" & _
				" WHERE [LicenseServerKey] = @LicenseServerKey" & _
				" ORDER BY " & GetSafeOrderBy(strOrderBy)

			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					GetDataSetSort = New clsDsxLicenseServer
					sdaAdapter.Fill(GetDataSetSort, "xLicenseServer")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a data set specific to the clsDbxLicenseServer class.
	''' </summary>
	''' <param name="scConnection">The current SqlConnection object.</param>
	''' <returns>Returns a clsDsxLicenseServer object containing the resulting data.</returns>
	Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal strLicenseServerKey As String) As clsDsxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetRecord"

		Dim strSQL As String

		Try

			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate]" & _
				" FROM [xLicenseServer]" & _
				" WHERE [LicenseServerKey] = @LicenseServerKey"

			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					' Returns a whole data set, not a single row. It holds no rows when the key is
					' absent.
					GetRecord = New clsDsxLicenseServer
					sdaAdapter.Fill(GetRecord, "xLicenseServer")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a data set specific to the clsDbxLicenseServer class.
	''' </summary>
	''' <param name="scConnection">The current SqlConnection object.</param>
	''' <param name="aspParams">SqlParameter array containing the filtering data.</param>
	''' <returns>Returns a clsDsxLicenseServer object containing the resulting data.</returns>
	''' <remarks>Assumes that all the passed parameters will be used in a logical "And" comparison.</remarks>
	Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetRecord"

		Dim strSQL As String
		Dim aWhere As New List(Of String)
		Dim pParam As SqlParameter

		Try

			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate]" & _
				" FROM [xLicenseServer]"

			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				' Each parameter is an exact match. The data set may hold several rows if the
				' filter is not on the key.
				Call aWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
			Next

			If aWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aWhere.ToArray, " AND ")
			End If

			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				Call scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					GetRecord = New clsDsxLicenseServer
					sdaAdapter.Fill(GetRecord, "xLicenseServer")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a data set specific to the clsDbxLicenseServer class.
	''' </summary>
	''' <param name="scConnection">The current SqlConnection object.</param>
	''' <param name="aspParams">SqlParameter array containing the filtering data.</param>
	''' <returns>Returns a clsDsxLicenseServer object containing the resulting data.</returns>
	''' <remarks>Assumes that all the passed parameters will be used in a logical "And" comparison.</remarks>
	Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetRecord"

		Dim strSQL As String
		Dim aWhere As New List(Of String)
		Dim pParam As SqlParameter

		Try

			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate]" & _
				" FROM [xLicenseServer]"

			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				' String values use LIKE and other values use =. The result is a data set that may
				' hold any number of matching rows.
				If TypeOf pParam.Value Is String Then
					Call aWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
				Else
					Call aWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
				End If
			Next

			If aWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aWhere.ToArray, " AND ")
			End If

			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				scmCommand.CommandTimeout = 30
				Call scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					GetRecordLike = New clsDsxLicenseServer
					sdaAdapter.Fill(GetRecordLike, "xLicenseServer")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a data row specific to the current clsDbxLicenseServer class.
	''' </summary>
	''' <param name="scConnection">The current SqlConnection object.</param>
	''' <param name="stTransaction">The current SqlTransaction object.</param>
	''' <returns>Returns a clsDrxLicenseServer object containing the resulting data.</returns>
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDrxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetDataRow"

		Dim strSQL As String

		' This stays Nothing when the query returns no rows, so callers must check for Nothing.
		GetDataRow = Nothing

		Try

			' There is no WHERE or ORDER BY, so the row returned is whichever one the server sends
			' first.
			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

			' The command joins the caller's transaction. SqlClient will not run a command on a
			' connection that has an open local transaction unless that transaction is passed to
			' the command.
			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					Using dtxResults As New clsDtxLicenseServer
						Call sdaAdapter.Fill(dtxResults)
						' Only the first row is returned, and any further rows are dropped.
						If dtxResults.Rows.Count > 0 Then
							GetDataRow = CType(dtxResults.Rows(0), clsDrxLicenseServer)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetDataRow"

		Dim strSQL As String
		Dim aWhere As New List(Of String)
		Dim pParam As SqlParameter

		' Nothing is returned when no row matches the filter.
		GetDataRow = Nothing

		Try

			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				' Exact match on every parameter, joined with AND below. An empty list reads the
				' whole table, and the first row is returned.
				Call aWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
			Next

			If aWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aWhere.ToArray, " AND ")
			End If


			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				Call scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					Using dtxResults As New clsDtxLicenseServer
						Call sdaAdapter.Fill(dtxResults)
						If dtxResults.Rows.Count > 0 Then
							' Only the first match is returned. Without ORDER BY, the server
							' decides which row that is when several rows match.
							GetDataRow = CType(dtxResults.Rows(0), clsDrxLicenseServer)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	Friend Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetDataRow"

		Dim strSQL As String
		Dim aWhere As New List(Of String)
		Dim pParam As SqlParameter

		' Nothing is returned when no row matches the pattern.
		GetDataRowLike = Nothing

		Try

			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer]"

			For Each pParam In aspParams
				If Not pParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				' String values use LIKE and other values use =. Only the first matching row is
				' kept.
				If TypeOf pParam.Value Is String Then
					Call aWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
				Else
					Call aWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
				End If
			Next

			If aWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aWhere.ToArray, " AND ")
			End If


			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				Call scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					Using dtxResults As New clsDtxLicenseServer
						Call sdaAdapter.Fill(dtxResults)
						If dtxResults.Rows.Count > 0 Then
							' Only the first match is returned. A pattern that matches several
							' rows gives whichever row the server sends first.
							GetDataRowLike = CType(dtxResults.Rows(0), clsDrxLicenseServer)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a data row specific to the current clsDbxLicenseServer class.
	''' </summary>
	''' <param name="scConnection">The current SqlConnection object.</param>
	''' <param name="stTransaction">The current SqlTransaction object.</param>
	''' <returns>Returns a clsDrxLicenseServer object containing the resulting data.</returns>
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal strLicenseServerKey As String) As clsDrxLicenseServer

		Const strPROCEDURE As String = "clsDbxLicenseServer.GetDataRow"

		Dim strSQL As String

		' Nothing is returned when the key does not exist.
		GetDataRow = Nothing

		Try

			' Filters on the key inside the caller's transaction, so rows that transaction has
			' written but not yet committed are visible.
			strSQL = "SELECT [LicenseServerKey], [LicenseServerValue], [LicenseServerDate] FROM [xLicenseServer] WHERE [LicenseServerKey] = @LicenseServerKey"

			Using scmCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30
				scmCommand.Parameters.AddWithValue("@LicenseServerKey", strLicenseServerKey)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmCommand)
					Using dtxResults As New clsDtxLicenseServer
						Call sdaAdapter.Fill(dtxResults)
						If dtxResults.Rows.Count > 0 Then
							' Only the first row is returned, and any further rows with the same
							' key are dropped.
							GetDataRow = CType(dtxResults.Rows(0), clsDrxLicenseServer)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table ""xLicenseServer"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Rebuilds a sort expression from the table's own column names, each with an optional ASC or DESC.
	''' </summary>
	''' <param name="strOrderBy">The sort expression.</param>
	''' <returns>Returns the checked sort expression.</returns>
	Private Shared Function GetSafeOrderBy(ByVal strOrderBy As String) As String

		' Only these three names may appear in a sort expression. The output always uses the
		' spelling from this list, so text from the caller is never copied into the SQL.
		Dim astrColumns() As String = {"LicenseServerKey", "LicenseServerValue", "LicenseServerDate"}
		Dim aParts As New List(Of String)

		' Appending "" turns Nothing into an empty string. An empty or Nothing sort, a doubled
		' comma or a trailing comma gives a part with no words, which throws below, so every
		' sorted method needs at least one column.
		For Each strPart As String In Split(strOrderBy & "", ",")
			' Runs of spaces and tabs count as one separator, so "LicenseServerDate   desc" splits
			' into exactly two words.
			Dim astrWords() As String = strPart.Trim.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
			' Each part is a column name, either alone or followed by one direction word.
			' "LicenseServerDate DESC X" has three words and is rejected.
			If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
				Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			Dim strColumn As String = Nothing
			For Each strName As String In astrColumns
				' Matching ignores case, and bracket characters at either end are stripped first,
				' so "[licenseserverkey]" maps to LicenseServerKey.
				If String.Equals(strName, astrWords(0).Trim("["c, "]"c), StringComparison.OrdinalIgnoreCase) Then
					strColumn = strName
				End If
			Next
			If strColumn Is Nothing Then
				Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			If astrWords.Length = 2 Then
				' The direction is upper-cased before the check, so "desc" passes and is written
				' out as DESC.
				Dim strDirection As String = astrWords(1).ToUpperInvariant
				If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
					Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
				End If
				Call aParts.Add("[" & strColumn & "] " & strDirection)
			Else
				Call aParts.Add("[" & strColumn & "]")
			End If
		Next

		' Example: " licenseserverdate desc,[LicenseServerKey]" becomes "[LicenseServerDate] DESC,
		' [LicenseServerKey]".
		Return Join(aParts.ToArray, ", ")

	End Function

End Class
