Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbxAttachment
#Region " Public Methods "
#Region " GetDataTable "
#Region " Non-Parameterized Queries "
	''' <summary>Retrieves a populated DataTable representing the xAttachment table.</summary>
	''' <param name="scConnection">Database connection.</param>
	Friend Shared Function GetDataTable( _
	 ByVal scConnection As SqlConnection) As clsDtxAttachment
		Try
			Dim strSQL As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				' Thirty seconds is the limit for this query. A longer run raises SqlException,
				' which is wrapped below.
				cmdSelect.CommandTimeout = 30
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dtxAttachment As New clsDtxAttachment
					' Fill opens a closed connection and closes it again afterwards. A connection
					' that is already open is left open. Result columns fill the typed table's
					' columns of the same name, so the SELECT list must keep these names.
					daTable.Fill(dtxAttachment)

					' Returning inside the Using blocks still disposes the command and adapter.
					' The filled table does not depend on them.
					Return dtxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			' Rethrowing keeps a thread abort from being wrapped in ApplicationException, and
			' "Throw" without an argument keeps the original stack.
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetDataTable: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>Retrieves a populated DataTable representing the xAttachment table.</summary>
	''' <param name="scConnection">Database connection.</param>
	Friend Shared Function GetDataTableSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection) As clsDtxAttachment
		Try
			' The sort list is validated before any SQL is built. A bad sort list raises inside
			' the Try and reaches the caller wrapped in ApplicationException.
			strOrderBy = GetOrderByClause(strOrderBy)
			Dim strSQL As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] ORDER BY " & strOrderBy
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dtxAttachment As New clsDtxAttachment
					daTable.Fill(dtxAttachment)

					Return dtxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetDataTable: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function
#End Region
#Region " Parameterized Queries "
	''' <summary>Retrieves a populated DataTable representing the xAttachment table 
	''' matching the specified SqlParameters.</summary>
	''' <param name="scConnection">Database connection.</param>
	''' <param name="aspParams">SqlParameters to be matched.</param>
	Friend Shared Function GetDataTable( _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDtxAttachment
		Try
			Dim lstCriteria As New List(Of String)
			Dim strSQL As String
			Dim spParam As SqlParameter

			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"
			'Build parameterized query, if applicable.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The column name comes from the parameter name with '@' trimmed from both ends,
				' so "@ForeignID" gives "[ForeignID] = @ForeignID". A parameter whose name is not
				' a column of xAttachment fails on the server, not here.
				lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' When no parameters are given there is no WHERE clause, and every row is returned.
			If lstCriteria.Count > 0 Then
				' Criteria are combined with AND only, so each parameter narrows the result. A
				' DBNull value compared with "=" matches no rows under the default ANSI_NULLS
				' setting.
				strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				' These parameter objects join this command's collection. A SqlParameter already
				' held by another command's collection is rejected by ADO.NET.
				cmdSelect.Parameters.AddRange(aspParams)
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dtxAttachment As New clsDtxAttachment
					daTable.Fill(dtxAttachment)

					Return dtxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetDataTable: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>Retrieves a populated DataTable representing the xAttachment table 
	''' matching the specified SqlParameters.</summary>
	''' <param name="scConnection">Database connection.</param>
	''' <param name="aspParams">SqlParameters to be matched.</param>
	Friend Shared Function GetDataTableSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDtxAttachment
		Try
			strOrderBy = GetOrderByClause(strOrderBy)
			Dim lstCriteria As New List(Of String)
			Dim strSQL As String
			Dim spParam As SqlParameter

			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"
			'Build parameterized query, if applicable.
			For Each spParam In aspParams
				' Parameters must be named with a leading '@'. The name does double duty, as the
				' SQL variable and, trimmed, as the column name.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			End If
			' ORDER BY must come after the WHERE clause, so it is appended last.
			strSQL &= " ORDER BY " & strOrderBy

			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dtxAttachment As New clsDtxAttachment
					daTable.Fill(dtxAttachment)

					Return dtxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetDataTable: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function
#End Region
#Region " LIKE "
	''' <summary>Retrieves a populated DataTable representing the xAttachment table 
	''' matching the specified SqlParameters, like criteria for string parameters.</summary>
	''' <param name="scConnection">Database connection.</param>
	''' <param name="aspParams">SqlParameters to be matched.</param>
	Friend Shared Function GetDataTableLike( _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDtxAttachment
		Try
			Dim lstCriteria As New List(Of String)
			Dim strSQL As String
			Dim spParam As SqlParameter

			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"
			'Build parameterized query, if applicable.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' LIKE is used only when the value is a String; other values, and Nothing or
				' DBNull, use "=". The caller supplies any '%' or '_' wildcards. A string without
				' wildcards matches the whole value, with case handled by the column's collation.
				If TypeOf spParam.Value Is String Then
					lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dtxAttachment As New clsDtxAttachment
					daTable.Fill(dtxAttachment)

					Return dtxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetDataTable: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>Retrieves a populated DataTable representing the xAttachment table 
	''' matching the specified SqlParameters, like criteria for string parameters.</summary>
	''' <param name="scConnection">Database connection.</param>
	''' <param name="aspParams">SqlParameters to be matched.</param>
	Friend Shared Function GetDataTableLikeSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDtxAttachment
		Try
			strOrderBy = GetOrderByClause(strOrderBy)
			Dim lstCriteria As New List(Of String)
			Dim strSQL As String
			Dim spParam As SqlParameter

			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"
			'Build parameterized query, if applicable.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & strOrderBy

			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dtxAttachment As New clsDtxAttachment
					daTable.Fill(dtxAttachment)

					Return dtxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetDataTable: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function
#End Region
#End Region
#Region " GetDataTable Individual Parameters "
	''' <summary>Retrieves a populated DataTable representing the xAttachment table 
	''' matching the specified SqlParameters.</summary>
	''' <param name="scConnection">Database connection.</param>
	Friend Shared Function GetDataTable( _
	 ByVal scConnection As SqlConnection, _
	 ByVal lngAttachmentID As Long) As clsDtxAttachment
		Try
			Dim strSQL As String

			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID"
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				' AddWithValue with a Long sends a bigint parameter. An id with no matching row
				' gives an empty table, not an exception.
				cmdSelect.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dtxAttachment As New clsDtxAttachment
					daTable.Fill(dtxAttachment)

					Return dtxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetDataTable: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>Retrieves a populated DataTable representing the xAttachment table 
	''' matching the specified SqlParameters.</summary>
	''' <param name="scConnection">Database connection.</param>
	Friend Shared Function GetDataTableSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal lngAttachmentID As Long) As clsDtxAttachment
		Try
			strOrderBy = GetOrderByClause(strOrderBy)
			Dim strSQL As String

			' With the filter on one id, the sort has little effect, but the sort list is still
			' validated and an invalid one throws.
			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID ORDER BY " & strOrderBy
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dtxAttachment As New clsDtxAttachment
					daTable.Fill(dtxAttachment)

					Return dtxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetDataTable: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function
#End Region
#Region " GetDataSet "
#Region " Non-Parameterized Queries "
	''' <summary>Retrieves a populated DataSet representing the xAttachment table.</summary>
	''' <param name="scConnection">Database connection.</param>
	Friend Shared Function GetDataSet( _
	 ByVal scConnection As SqlConnection) As clsDsxAttachment
		Try
			Dim strSQL As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dsxAttachment As New clsDsxAttachment
					' Rows go into the DataSet table named "xAttachment". With any other name,
					' Fill would create a separate table and leave the typed table empty.
					daTable.Fill(dsxAttachment, "xAttachment")

					Return dsxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetDataSet: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>Retrieves a populated DataSet representing the xAttachment table.</summary>
	''' <param name="scConnection">Database connection.</param>
	Friend Shared Function GetDataSetSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection) As clsDsxAttachment
		Try
			strOrderBy = GetOrderByClause(strOrderBy)
			Dim strSQL As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] ORDER BY " & strOrderBy
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dsxAttachment As New clsDsxAttachment
					daTable.Fill(dsxAttachment, "xAttachment")

					Return dsxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetDataSet: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function
#End Region
#Region " Parameterized Queries "
	''' <summary>Retrieves a populated DataSet representing the xAttachment table 
	''' matching the specified SqlParameters.</summary>
	''' <param name="scConnection">Database connection.</param>
	''' <param name="aspParams">SqlParameters to be matched.</param>
	Friend Shared Function GetDataSet( _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachment
		' This matches each parameter by equality and returns the rows in a data set, not a bare
		' table.
		Try
			Dim lstCriteria As New List(Of String)
			Dim strSQL As String
			Dim spParam As SqlParameter

			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"
			'Build parameterized query, if applicable.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dsxAttachment As New clsDsxAttachment
					daTable.Fill(dsxAttachment, "xAttachment")

					Return dsxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetDataSet: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>Retrieves a populated DataSet representing the xAttachment table 
	''' matching the specified SqlParameters.</summary>
	''' <param name="scConnection">Database connection.</param>
	''' <param name="aspParams">SqlParameters to be matched.</param>
	Friend Shared Function GetDataSetSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachment
		Try
			strOrderBy = GetOrderByClause(strOrderBy)
			Dim lstCriteria As New List(Of String)
			Dim strSQL As String
			Dim spParam As SqlParameter

			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"
			'Build parameterized query, if applicable.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & strOrderBy

			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dsxAttachment As New clsDsxAttachment
					daTable.Fill(dsxAttachment, "xAttachment")

					Return dsxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetDataSet: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function
#End Region
#Region " LIKE "
	''' <summary>Retrieves a populated DataSet representing the xAttachment table 
	''' matching the specified SqlParameters, like criteria for string parameters.</summary>
	''' <param name="scConnection">Database connection.</param>
	''' <param name="aspParams">SqlParameters to be matched.</param>
	Friend Shared Function GetDataSetLike( _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachment
		Try
			Dim lstCriteria As New List(Of String)
			Dim strSQL As String
			Dim spParam As SqlParameter

			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"
			'Build parameterized query, if applicable.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' As in the table version, only String values use LIKE, so numeric parameters such
				' as ForeignID stay exact matches.
				If TypeOf spParam.Value Is String Then
					lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dsxAttachment As New clsDsxAttachment
					daTable.Fill(dsxAttachment, "xAttachment")

					Return dsxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetDataSet: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>Retrieves a populated DataSet representing the xAttachment table 
	''' matching the specified SqlParameters, like criteria for string parameters.</summary>
	''' <param name="scConnection">Database connection.</param>
	''' <param name="aspParams">SqlParameters to be matched.</param>
	Friend Shared Function GetDataSetLikeSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachment
		Try
			strOrderBy = GetOrderByClause(strOrderBy)
			Dim lstCriteria As New List(Of String)
			Dim strSQL As String
			Dim spParam As SqlParameter

			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"
			'Build parameterized query, if applicable.
			For Each spParam In aspParams
				' Validation runs once per parameter before the command is built. One bad name
				' fails the whole call, and no query runs.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & strOrderBy

			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dsxAttachment As New clsDsxAttachment
					daTable.Fill(dsxAttachment, "xAttachment")

					Return dsxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetDataSet: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function
#End Region
#End Region
#Region " GetDataSet Individual Parameters "
	''' <summary>Retrieves a populated DataSet representing the xAttachment table 
	''' matching the specified SqlParameters.</summary>
	''' <param name="scConnection">Database connection.</param>
	Friend Shared Function GetDataSet( _
	 ByVal scConnection As SqlConnection, _
	 ByVal lngAttachmentID As Long) As clsDsxAttachment
		Try
			Dim strSQL As String

			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID"
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				' An id with no match leaves the "xAttachment" table present but empty.
				cmdSelect.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dsxAttachment As New clsDsxAttachment
					daTable.Fill(dsxAttachment, "xAttachment")

					Return dsxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetDataSet: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>Retrieves a populated DataSet representing the xAttachment table 
	''' matching the specified SqlParameters.</summary>
	''' <param name="scConnection">Database connection.</param>
	Friend Shared Function GetDataSetSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal lngAttachmentID As Long) As clsDsxAttachment
		Try
			strOrderBy = GetOrderByClause(strOrderBy)
			Dim strSQL As String

			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID ORDER BY " & strOrderBy
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dsxAttachment As New clsDsxAttachment
					daTable.Fill(dsxAttachment, "xAttachment")

					Return dsxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetDataSet: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function
#End Region
#Region " GetRecord "
	'''<summary>Populates a data structure containing all fields of the 
	''' record matching the specified parameters.</summary>
	'''<param name="lngAttachmentID">Unique identifier.</param>
	Friend Shared Function GetRecord( _
	 ByVal scConnection As SqlConnection, _
	 ByVal lngAttachmentID As Long) As clsDsxAttachment
		' The result holds at most the rows whose AttachmentID equals the given id. When no row
		' matches, the data set comes back with an empty table, not Nothing.
		Try
			Dim strSQL As String

			'Routine functioning. Build SQL.
			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID"
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				' The parameter name must match "@AttachmentID" in the SQL text above.
				cmdSelect.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)
				Using daTable As New SqlDataAdapter(cmdSelect)
					Dim dsxAttachment As New clsDsxAttachment	'Data set containing single record.
					daTable.Fill(dsxAttachment, "xAttachment")		'Use same table name to permit generic routines.

					Return dsxAttachment
				End Using
			End Using

		Catch ex As ThreadAbortException
			Throw		'Allow this to occur.

		Catch ex As Exception
			'Throw errors back to the client.
			Throw New ApplicationException("clsDbxAttachment.GetRecord: " & _
			 "Error retrieving data from table ""xAttachment"": " & ex.Message, ex)

		End Try
	End Function
#End Region
#End Region
#Region " Private Methods "
	''' <summary>Returns the sort list rebuilt from columns of the xAttachment table, 
	''' each optionally followed by ASC or DESC.</summary>
	''' <param name="strOrderBy">Comma-separated sort list.</param>
	Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String
		Dim astrColumns() As String = {"AttachmentID", "ForeignID", "AttachmentFileName", "AttachmentTypeID"}
		Dim lstTerms As New List(Of String)

		' A null sort list becomes one empty term and is rejected below, so an empty or null
		' strOrderBy throws rather than producing an unsorted query. A trailing comma or ",," also
		' yields an empty term and throws.
		For Each strTerm As String In If(strOrderBy, String.Empty).Split(","c)
			' Any run of spaces, tabs or line breaks separates the column from the direction. More
			' than two parts, such as "ForeignID DESC X", is rejected.
			Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			If astrParts.Length = 0 OrElse astrParts.Length > 2 Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			Dim strColumn As String = astrParts(0)
			' Brackets are stripped only when something lies between them, so "[]" is kept as is
			' and then fails the column lookup.
			If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
				strColumn = strColumn.Substring(1, strColumn.Length - 2)
			End If
			' Only the four columns of xAttachment are accepted, matched without regard to case.
			' The name written into the SQL is always the entry from this list, never the caller's
			' text.
			Dim strMatch As String = Array.Find(astrColumns, Function(strName) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))
			If strMatch Is Nothing Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			Dim strSort As String = "[" & strMatch & "]"
			If astrParts.Length = 2 Then
				' The direction is normalised to upper case. For example "foreignid desc,
				' [AttachmentFileName]" becomes "[ForeignID] DESC, [AttachmentFileName]".
				Dim strDirection As String = astrParts(1).ToUpperInvariant()
				If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
					Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
				End If
				strSort &= " " & strDirection
			End If
			lstTerms.Add(strSort)
		Next

		' There is at least one term here, because an empty list throws earlier.
		Return Join(lstTerms.ToArray, ", ")
	End Function
#End Region
End Class
