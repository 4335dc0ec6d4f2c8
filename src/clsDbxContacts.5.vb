#Region " Imports "

Imports System.Data.SqlClient

#End Region 'Imports

Partial Friend NotInheritable Class clsDbxContacts

#Region " Methods "

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Returns a strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c>.
	''' </summary>
	''' <param name="aspParams">Array of <c>SqlParameter</c> objects. Can be an empty 
	''' array of <c>SqlParameter</c>(), but cannot be <c>Nothing</c>.</param>
	''' <returns>Strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c>.</returns>
	''' <remarks>Values in <paramref name="aspParams"/> elements are not checked for 
	''' nullity.</remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataSet( _
		ByVal ParamArray aspParams() As SqlParameter) _
			As clsDsxContacts

		Try
			' Build the command text.
			Dim strSQLText As String = "" & _
				"SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
				"[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], " & _
				"[ContactMobile], [ContactFax], [ContactEmail], [ContactNote], " & _
				"[ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], " & _
				"[ContactPicture] " & _
				"FROM [xContacts]"

			Dim astrCriteria As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					' This is thrown inside the Try, so the caller receives it wrapped by the
					' outer catch, with this message after the method prefix.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The column name is the parameter name with '@' trimmed from both ends, so
				' "@CompanyID" becomes "[CompanyID] = @CompanyID". Every parameter name must
				' therefore match an xContacts column once the '@' is removed.
				astrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next  'spParam
			' With an empty array no WHERE clause is added, and every row of xContacts is
			' returned.
			If astrCriteria.Count > 0 Then
				' Terms are joined with AND, so a row must satisfy every parameter.
				strSQLText &= " WHERE " & Join(astrCriteria.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQLText, scConnection)
					' The command waits 30 seconds before the query is abandoned with a timeout
					' error.
					scCommand.CommandTimeout = 30
					' A SqlParameter can belong to only one parameter collection, and these stay
					' attached to this command after the call. Callers must build new parameter
					' objects for each call rather than pass ones already sent.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetDataSet = New clsDsxContacts
						' The source table name matches the typed data set's table, so Fill loads
						' rows into that typed table rather than adding a new one.
						sdaDataAdapter.Fill(GetDataSet, "xContacts")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exError As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so it is not wrapped in an ApplicationException
			' like other failures.
			Throw

		Catch exError As Exception
			' Every other failure, including the '@' check above, is wrapped with the method and
			' table name, and the original is kept as InnerException.
			Throw New ApplicationException("clsDbxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & exError.Message, exError)
		End Try

	End Function 'GetDataSet

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Returns a strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c>.
	''' </summary>
	''' <param name="strOrderBy">Columns to sort by, including ASC and/or DESC 
	''' keywords.</param>
	''' <param name="aspParams">Array of <c>SqlParameter</c> objects. Can be an empty 
	''' array of <c>SqlParameter</c>(), but cannot be <c>Nothing</c>.</param>
	''' <returns>Strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c>.</returns>
	''' <remarks>Values in <paramref name="aspParams"/> elements are not checked for 
	''' nullity.</remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String, _
		ByVal ParamArray aspParams() As SqlParameter) _
			As clsDsxContacts

		Try
			' Build the command text.
			Dim strSQLText As String = "" & _
				"SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
				"[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], " & _
				"[ContactMobile], [ContactFax], [ContactEmail], [ContactNote], " & _
				"[ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], " & _
				"[ContactPicture] " & _
				"FROM [xContacts]"

			Dim astrCriteria As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' As in GetDataSet, the parameter name without '@' must be the column name. For
				' example, "@ContactLastName" becomes "[ContactLastName] = @ContactLastName".
				astrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next  'spParam
			' Terms are joined with AND, so a row must satisfy every parameter. An empty array
			' returns all rows, still sorted.
			If astrCriteria.Count > 0 Then
				strSQLText &= " WHERE " & Join(astrCriteria.ToArray(), " AND ")
			End If

			' CheckOrderBy throws before any connection opens. Because it runs inside the Try, its
			' exception reaches the caller wrapped by the catch below.
			strSQLText &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQLText, scConnection)
					scCommand.CommandTimeout = 30
					' The same parameter objects named in the WHERE text are added here. The names
					' and values must therefore line up with the criteria built above.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetDataSetSort = New clsDsxContacts
						sdaDataAdapter.Fill(GetDataSetSort, "xContacts")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			' The wrapped message keeps the original error text and the inner exception for the
			' caller.
			Throw New ApplicationException("clsDbxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & exError.Message, exError)
		End Try

	End Function 'GetDataSetSort

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Returns a strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c>.
	''' <para>Shorthand search option.</para>
	''' </summary>
	''' <param name="aspParams">Array of <c>SqlParameter</c> objects. Can be an empty 
	''' array of <c>SqlParameter</c>(), but cannot be <c>Nothing</c>.</param>
	''' <returns>Strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c>.</returns>
	''' <remarks>Values in <paramref name="aspParams"/> elements are not checked for 
	''' nullity.</remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataSetLike( _
		ByVal ParamArray aspParams() As SqlParameter) _
			As clsDsxContacts

		Try
			' Build the command text.
			Dim strSQLText As String = "" & _
				"SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
				"[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], " & _
				"[ContactMobile], [ContactFax], [ContactEmail], [ContactNote], " & _
				"[ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], " & _
				"[ContactPicture] " & _
				"FROM [xContacts]"

			Dim astrCriteria As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					' Only String values are compared with LIKE, so the caller supplies any
					' wildcards. For example, "Sm%" matches "Smith", and a string without
					' wildcards acts as an exact match.
					astrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Non-string values fall back to equality. A DBNull value compared with =
					' matches no row while ANSI_NULLS is on.
					astrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next  'spParam
			If astrCriteria.Count > 0 Then
				strSQLText &= " WHERE " & Join(astrCriteria.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQLText, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetDataSetLike = New clsDsxContacts
						sdaDataAdapter.Fill(GetDataSetLike, "xContacts")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & exError.Message, exError)
		End Try

	End Function 'GetDataSetLike

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Returns a strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c>.
	''' <para>Shorthand search option.</para>
	''' </summary>
	''' <param name="strOrderBy">Columns to sort by, including ASC and/or DESC 
	''' keywords.</param>
	''' <param name="aspParams">Array of <c>SqlParameter</c> objects. Can be an empty 
	''' array of <c>SqlParameter</c>(), but cannot be <c>Nothing</c>.</param>
	''' <returns>Strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c>.</returns>
	''' <remarks>Values in <paramref name="aspParams"/> elements are not checked for 
	''' nullity.</remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataSetLikeSort( _
		ByVal strOrderBy As String, _
		ByVal ParamArray aspParams() As SqlParameter) _
			As clsDsxContacts

		Try
			' Build the command text.
			Dim strSQLText As String = "" & _
				"SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
				"[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], " & _
				"[ContactMobile], [ContactFax], [ContactEmail], [ContactNote], " & _
				"[ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], " & _
				"[ContactPicture] " & _
				"FROM [xContacts]"

			Dim astrCriteria As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Value is tested per parameter, so one call can mix LIKE on text columns with
				' equality on numeric columns.
				If TypeOf spParam.Value Is String Then
					' String values need caller-supplied wildcards, and all other values use
					' equality.
					astrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next  'spParam
			If astrCriteria.Count > 0 Then
				strSQLText &= " WHERE " & Join(astrCriteria.ToArray(), " AND ")
			End If

			' The sort is checked before the connection opens, so an invalid expression throws
			' without touching the database.
			strSQLText &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQLText, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetDataSetLikeSort = New clsDsxContacts
						sdaDataAdapter.Fill(GetDataSetLikeSort, "xContacts")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & exError.Message, exError)
		End Try

	End Function 'GetDataSetLikeSort

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Returns a strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c>.
	''' <para>Primary key WHERE clause.</para>
	''' </summary>
	''' <param name="lngContactID">ContactID column value for WHERE clause.</param>
	''' <returns>Strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c>.</returns>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataSet( _
		ByVal lngContactID As Long) _
			As clsDsxContacts

		Try
			' Build the command text.
			Dim strSQLText As String = "" & _
				"SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
				"[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], " & _
				"[ContactMobile], [ContactFax], [ContactEmail], [ContactNote], " & _
				"[ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], " & _
				"[ContactPicture] " & _
				"FROM [xContacts] " & _
				"WHERE [ContactID] = @ContactID"

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQLText, scConnection)
					scCommand.CommandTimeout = 30
					' AddWithValue infers BigInt from the Long argument, matching the type of
					' lngContactID.
					scCommand.Parameters.AddWithValue("@ContactID", lngContactID)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetDataSet = New clsDsxContacts
						sdaDataAdapter.Fill(GetDataSet, "xContacts")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & exError.Message, exError)
		End Try

	End Function 'GetDataSet

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Returns a strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c>.
	''' <para>Primary key WHERE clause.</para>
	''' </summary>
	''' <param name="strOrderBy">Columns to sort by, including ASC and/or DESC 
	''' keywords.</param>
	''' <param name="lngContactID">ContactID column value for WHERE clause.</param>
	''' <returns>Strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c>.</returns>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String, _
		ByVal lngContactID As Long) _
			As clsDsxContacts

		Try
			' Build the command text.
			Dim strSQLText As String = "" & _
				"SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
				"[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], " & _
				"[ContactMobile], [ContactFax], [ContactEmail], [ContactNote], " & _
				"[ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], " & _
				"[ContactPicture] " & _
				"FROM [xContacts] " & _
				"WHERE [ContactID] = @ContactID " & _
				"ORDER BY " & CheckOrderBy(strOrderBy)

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQLText, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@ContactID", lngContactID)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetDataSetSort = New clsDsxContacts
						sdaDataAdapter.Fill(GetDataSetSort, "xContacts")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & exError.Message, exError)
		End Try

	End Function 'GetDataSetSort

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Returns a strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c>.
	''' </summary>
	''' <param name="lngContactID">ContactID column value.</param>
	''' <returns>Strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c>.</returns>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetRecord( _
		ByVal lngContactID As Long) _
			As clsDsxContacts

		Try
			' Build the command text.
			Dim strSQLText As String = "" & _
				"SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
				"[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], " & _
				"[ContactMobile], [ContactFax], [ContactEmail], [ContactNote], " & _
				"[ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], " & _
				"[ContactPicture] " & _
				"FROM [xContacts] " & _
				"WHERE [ContactID] = @ContactID"

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQLText, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@ContactID", lngContactID)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetRecord = New clsDsxContacts
						' When the id is absent, the data set is still returned, with its table
						' empty rather than Nothing.
						sdaDataAdapter.Fill(GetRecord, "xContacts")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & exError.Message, exError)
		End Try

	End Function 'GetRecord

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Returns a strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c>.
	''' </summary>
	''' <param name="aspParams">Array of <c>SqlParameter</c> objects.</param>
	''' <returns>Strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c> if a 
	''' record with the <paramref name="aspParams"/> property values is found. 
	''' Otherwise, an empty <c>DataSet</c>.</returns>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetRecord( _
		ByVal ParamArray aspParams() As SqlParameter) _
			As clsDsxContacts

		Try
			' Build the command text.
			Dim strSQLText As String = "" & _
				"SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
				"[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], " & _
				"[ContactMobile], [ContactFax], [ContactEmail], [ContactNote], " & _
				"[ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], " & _
				"[ContactPicture] " & _
				"FROM [xContacts]"

			Dim astrCriteria As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				astrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next  'spParam
			If astrCriteria.Count > 0 Then
				strSQLText &= " WHERE " & Join(astrCriteria.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQLText, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						' The data set is returned even when nothing matches, with an empty table.
						' An empty array fills it with every row.
						GetRecord = New clsDsxContacts
						sdaDataAdapter.Fill(GetRecord, "xContacts")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & exError.Message, exError)
		End Try

	End Function 'GetRecord

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Returns a strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c>.
	''' </summary>
	''' <param name="aspParams">Array of <c>SqlParameter</c> objects.</param>
	''' <returns>Strong-typed <c>DataSet</c> filled by a <c>DataAdapter</c> if a 
	''' record with the <paramref name="aspParams"/> property values is found. 
	''' Otherwise, an empty <c>DataSet</c>.</returns>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetRecordLike( _
		ByVal ParamArray aspParams() As SqlParameter) _
			As clsDsxContacts

		Try
			' Build the command text.
			Dim strSQLText As String = "" & _
				"SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
				"[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], " & _
				"[ContactMobile], [ContactFax], [ContactEmail], [ContactNote], " & _
				"[ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], " & _
				"[ContactPicture] " & _
				"FROM [xContacts]"

			Dim astrCriteria As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					' Only String values use LIKE, so the caller supplies any wildcards. Every
					' criterion must hold because the terms are joined with AND.
					astrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next  'spParam
			If astrCriteria.Count > 0 Then
				strSQLText &= " WHERE " & Join(astrCriteria.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQLText, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetRecordLike = New clsDsxContacts
						sdaDataAdapter.Fill(GetRecordLike, "xContacts")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & exError.Message, exError)
		End Try

	End Function 'GetRecordLike

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Returns a strong-typed <c>DataRow</c> filled by a <c>DataAdapter</c>.
	''' </summary>
	''' <param name="scConnection">Open <c>SqlConnection</c> object.</param>
	''' <returns>Strong-typed <c>DataRow</c> filled by a <c>DataAdapter</c>.</returns>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataRow( _
		ByVal scConnection As SqlConnection) _
			As clsDrxContacts

		Try
			' Build the command text.
			Dim strSQLText As String = "" & _
				"SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
				"[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], " & _
				"[ContactMobile], [ContactFax], [ContactEmail], [ContactNote], " & _
				"[ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], " & _
				"[ContactPicture] " & _
				"FROM [xContacts]"

			' The connection belongs to the caller. This method neither opens nor closes it, and
			' only the command and adapter are disposed here.
			Using scCommand As New SqlCommand(strSQLText, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' The typed table exists only to receive the fill. Just the chosen row leaves
					' the method.
					Using dtTempTable As New clsDtxContacts
						sdaDataAdapter.Fill(dtTempTable)
						' With no rows the function returns Nothing, not an empty row.
						If dtTempTable.Rows.Count > 0 Then
							' Only the first row is returned. With no WHERE and no ORDER BY, the
							' database fixes no row order, so which row comes first is not
							' defined.
							GetDataRow = CType(dtTempTable.Rows(0), clsDrxContacts)
						End If
					End Using
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & exError.Message, exError)
		End Try

	End Function 'GetDataRow

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Returns a strong-typed <c>DataRow</c> filled by a <c>DataAdapter</c>.
	''' </summary>
	''' <param name="scConnection">Open <c>SqlConnection</c> object.</param>
	''' <param name="aspParams">Array of <c>SqlParameter</c> objects. Can be an empty 
	''' array of <c>SqlParameter</c>(), but cannot be <c>Nothing</c>.</param>
	''' <returns>Strong-typed <c>DataRow</c> filled by a <c>DataAdapter</c> if a 
	''' record with the <paramref name="aspParams"/> property values is found. 
	''' Otherwise, an empty <c>DataRow</c>.</returns>
	''' <remarks>Values in <paramref name="aspParams"/> elements are not checked for 
	''' nullity.</remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataRow( _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter) _
			As clsDrxContacts

		Try
			' Build the command text.
			Dim strSQLText As String = "" & _
				"SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
				"[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], " & _
				"[ContactMobile], [ContactFax], [ContactEmail], [ContactNote], " & _
				"[ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], " & _
				"[ContactPicture] " & _
				"FROM [xContacts]"

			Dim astrCriteria As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				astrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next  'spParam
			If astrCriteria.Count > 0 Then
				strSQLText &= " WHERE " & Join(astrCriteria.ToArray(), " AND ")
			End If

			' The connection is the caller's and stays open after this call.
			Using scCommand As New SqlCommand(strSQLText, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Using dtTempTable As New clsDtxContacts
						sdaDataAdapter.Fill(dtTempTable)
						' If several rows match, the rest are discarded, and without ORDER BY the
						' row kept is not defined. With no match the function returns Nothing.
						If dtTempTable.Rows.Count > 0 Then
							GetDataRow = CType(dtTempTable.Rows(0), clsDrxContacts)
						End If
					End Using
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & exError.Message, exError)
		End Try

	End Function 'GetDataRow

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Returns a strong-typed <c>DataRow</c> filled by a <c>DataAdapter</c>.
	''' </summary>
	''' <param name="scConnection">Open <c>SqlConnection</c> object.</param>
	''' <param name="aspParams">Array of <c>SqlParameter</c> objects. Can be an empty 
	''' array of <c>SqlParameter</c>(), but cannot be <c>Nothing</c>.</param>
	''' <returns>Strong-typed <c>DataRow</c> filled by a <c>DataAdapter</c> if a 
	''' record with the <paramref name="aspParams"/> property values is found. 
	''' Otherwise, an empty <c>DataRow</c>.</returns>
	''' <remarks>Values in <paramref name="aspParams"/> elements are not checked for 
	''' nullity.</remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataRowLike( _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter) _
			As clsDrxContacts

		Try
			' Build the command text.
			Dim strSQLText As String = "" & _
				"SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
				"[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], " & _
				"[ContactMobile], [ContactFax], [ContactEmail], [ContactNote], " & _
				"[ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], " & _
				"[ContactPicture] " & _
				"FROM [xContacts]"

			Dim astrCriteria As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values are matched with LIKE and caller-supplied wildcards, and other
				' values with equality.
				If TypeOf spParam.Value Is String Then
					astrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next  'spParam
			If astrCriteria.Count > 0 Then
				strSQLText &= " WHERE " & Join(astrCriteria.ToArray(), " AND ")
			End If

			Using scCommand As New SqlCommand(strSQLText, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Using dtTempTable As New clsDtxContacts
						sdaDataAdapter.Fill(dtTempTable)
						' Only the first match is returned, in no defined order, and Nothing is
						' returned when nothing matches.
						If dtTempTable.Rows.Count > 0 Then
							GetDataRowLike = CType(dtTempTable.Rows(0), clsDrxContacts)
						End If
					End Using
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & exError.Message, exError)
		End Try

	End Function 'GetDataRowLike

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Returns a strong-typed <c>DataRow</c> filled by a <c>DataAdapter</c>.
	''' </summary>
	''' <param name="scConnection">Open <c>SqlConnection</c> object.</param>
	''' <param name="lngContactID">ContactID column value for WHERE clause.</param>
	''' <returns>Strong-typed <c>DataRow</c> filled by a <c>DataAdapter</c>.</returns>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataRow( _
		ByVal scConnection As SqlConnection, _
		ByVal lngContactID As Long) _
			As clsDrxContacts

		Try
			' Build the command text.
			Dim strSQLText As String = "" & _
				"SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
				"[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], " & _
				"[ContactMobile], [ContactFax], [ContactEmail], [ContactNote], " & _
				"[ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], " & _
				"[ContactPicture] " & _
				"FROM [xContacts] " & _
				"WHERE [ContactID] = @ContactID"

			' The caller's connection is used as is and left open.
			Using scCommand As New SqlCommand(strSQLText, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@ContactID", lngContactID)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Using dtTempTable As New clsDtxContacts
						sdaDataAdapter.Fill(dtTempTable)
						' When the id is absent, Nothing is returned.
						If dtTempTable.Rows.Count > 0 Then
							GetDataRow = CType(dtTempTable.Rows(0), clsDrxContacts)
						End If
					End Using
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & exError.Message, exError)
		End Try

	End Function 'GetDataRow

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Returns a strong-typed <c>DataTable</c> filled by a <c>DataAdapter</c>.
	''' </summary>
	''' <param name="scConnection">Open <c>SqlConnection</c> object.</param>
	''' <returns>Strong-typed <c>DataTable</c> filled by a <c>DataAdapter</c>.</returns>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataTable( _
		ByVal scConnection As SqlConnection) _
			As clsDtxContacts

		Try
			' Build the command text.
			Dim strSQLText As String = "" & _
				"SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
				"[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], " & _
				"[ContactMobile], [ContactFax], [ContactEmail], [ContactNote], " & _
				"[ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], " & _
				"[ContactPicture] " & _
				"FROM [xContacts]"

			' The caller's connection is used and left as it was. No command parameters are set
			' because the query has no WHERE.
			Using scCommand As New SqlCommand(strSQLText, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					GetDataTable = New clsDtxContacts
					' Fill without a table name loads straight into the typed table, and every row
					' of xContacts comes back unfiltered and unsorted.
					sdaDataAdapter.Fill(GetDataTable)
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & exError.Message, exError)
		End Try

	End Function 'GetDataTable

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Checks that a sort expression holds only known columns, each optionally 
	''' followed by ASC or DESC.
	''' </summary>
	''' <param name="strOrderBy">Columns to sort by.</param>
	''' <returns><paramref name="strOrderBy"/> unchanged.</returns>
	''' --------------------------------------------------------------------------------
	Private Shared Function CheckOrderBy( _
		ByVal strOrderBy As String) _
			As String

		' This set must stay in step with the SELECT column list in every method. A column added
		' there cannot be sorted on until it is also added here.
		Dim hsColumns As New HashSet(Of String)(New String() { _
			"ContactID", "ContactCode", "ContactPosition", "ContactFirstName", _
			"ContactLastName", "ContactInitials", "ContactPhone1", "ContactPhone2", _
			"ContactMobile", "ContactFax", "ContactEmail", "ContactNote", _
			"ContactIsActive", "SalutationID", "CompanyID", "DepartmentID", _
			"ContactPicture"}, StringComparer.OrdinalIgnoreCase)

		' An empty or Nothing expression splits into one empty term and throws, so ORDER BY is
		' never emitted without columns.
		For Each strTerm As String In Split(strOrderBy, ",")
			' Only spaces and tabs separate words, so a line break inside a term makes the term
			' one word and it fails the column check.
			Dim astrWords() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
			' Each comma-separated term must be one or two words split on spaces or tabs. The
			' first word is a listed column, with or without square brackets and in any case, and
			' the second is ASC or DESC. "ContactLastName DESC, [ContactFirstName]" passes, while
			' "ContactLastName DESC NULLS" and "ContactLastName," both throw.
			If astrWords.Length = 0 OrElse astrWords.Length > 2 _
				OrElse Not hsColumns.Contains(astrWords(0).TrimStart("["c).TrimEnd("]"c)) _
				OrElse (astrWords.Length = 2 AndAlso _
					Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) _
					OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase))) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
		Next  'strTerm

		' The text is returned exactly as given, brackets and spacing included, because only its
		' shape has been checked.
		Return strOrderBy

	End Function 'CheckOrderBy

#End Region 'Methods

End Class
