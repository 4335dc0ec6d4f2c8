Partial Friend NotInheritable Class clsDbqReferral
#Region "GetDataRow Functions"

	''' <summary>
	''' This function returns a strongly-typed DataRow from the qReferral table,
	''' based on the specified SQL commands.
	''' </summary>
	''' <param name="scConnection">The Connection to apply to the SqlDataAdapter.</param>
	''' <param name="stTransaction">The Transaction to apply to the SqlDataAdapter.</param>
	''' <param name="aspParams">The list of SqlParameters used to identify the record to return.</param>
	''' <returns>A strongly-typed DataRow filled with data.</returns>
	''' <remarks>Throws a threading exception, in case it was due to program ending.</remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrqReferral

		' Declare return value.
		Dim drqReturn As clsDrqReferral = Nothing

		Try

			Dim strCommandText As String
			Dim spParam As System.Data.SqlClient.SqlParameter

			' Build list of WHERE clause test strings.
			Dim aWhere As New List(Of String)

			' Build SELECT statement.
			strCommandText = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
			Next
			If aWhere.Count > 0 Then
				strCommandText &= " WHERE " & Join(aWhere.ToArray(), " AND ")
			End If

			' Instantiate a new DataAdapter based on this command.
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
				' Set the command timeout.
				cmdSelect.CommandTimeout = 30

				' Set any command parameters.
				cmdSelect.Parameters.AddRange(aspParams)

				' Instantiate a new DataAdapter based on this command...
				Using DA As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					' ...that contains a strongly-typed DataTable.
					Using dt As New clsDtqReferral
						' And finally, fill the data table from this DataAdapter.
						DA.Fill(dt)
						If dt.Rows.Count > 0 Then
							drqReturn = DirectCast(dt.Rows.Item(0), clsDrqReferral)
						End If
					End Using
				End Using
			End Using
		Catch oThrEx As System.Threading.ThreadAbortException
			' Don't muddy up the waters with ThreadAbortExceptions--this stops a program
			' from quitting by killing the thread.
			Throw
		Catch oEx As System.Exception
			Throw New System.ApplicationException("clsDbqReferral.GetDataRow: Error retrieving data from table ""qReferral"": " & oEx.Message, oEx)
		End Try

		' Return the new row.
		Return drqReturn

	End Function	' GetDataRow(8)

	''' <summary>
	''' This function returns a strongly-typed DataRow from the qReferral table,
	''' based on the specified SQL commands.
	''' </summary>
	''' <param name="scConnection">The Connection to apply to the SqlDataAdapter.</param>
	''' <param name="stTransaction">The Transaction to apply to the SqlDataAdapter.</param>
	''' <param name="aspParams">The list of SqlParameters used to identify the record to return.</param>
	''' <returns>A strongly-typed DataRow filled with data.</returns>
	''' <remarks>Throws a threading exception, in case it was due to program ending.</remarks>
	Friend Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrqReferral

		Dim drqReturn As clsDrqReferral = Nothing
		Try
			Dim strCommandText As String
			Dim spParam As System.Data.SqlClient.SqlParameter

			' Build list of WHERE clause test strings.
			Dim aWhere As New List(Of String)

			' Build SELECT statement.
			strCommandText = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					aWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
				Else
					aWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
				End If
			Next
			If aWhere.Count > 0 Then
				strCommandText &= " WHERE " & Join(aWhere.ToArray(), " AND ")
			End If

			' Instantiate a new DataAdapter based on this command.
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
				' Set the command timeout.
				cmdSelect.CommandTimeout = 30

				' Set any command parameters.
				cmdSelect.Parameters.AddRange(aspParams)

				' Instantiate a new DataAdapter based on this command...
				Using DA As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					' ...that contains a strongly-typed DataTable.
					Using dt As New clsDtqReferral
						' And finally, fill the data table from this DataAdapter.
						DA.Fill(dt)
						If dt.Rows.Count > 0 Then
							drqReturn = DirectCast(dt.Rows.Item(0), clsDrqReferral)
						End If
					End Using
				End Using
			End Using
		Catch oThrEx As System.Threading.ThreadAbortException
			' Don't muddy up the waters with ThreadAbortExceptions--this stops a program
			' from quitting by killing the thread.
			Throw
		Catch oEx As System.Exception
			Throw New System.ApplicationException("clsDbqReferral.GetDataRow: Error retrieving data from table ""qReferral"": " & oEx.Message, oEx)
		End Try

		' Return the new row.
		Return drqReturn

	End Function	' GetDataRowLike(8)

	''' <summary>
	'''  Returns a strongly-typed DataRow.
	''' </summary>
	''' <param name="scConnection">The Connection to apply to the SqlDataAdapter.</param>
	''' <param name="stTransaction">The Transaction to apply to the SqlDataAdapter.</param>
	''' <param name="lngReferralID">The Primary Key of the row to return.</param>
	''' <returns>A strongly-typed DataRow.</returns>
	''' <remarks>Throws a threading exception, in case it was due to program ending.</remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngReferralID As Long) As clsDrqReferral

		' Declare return value.
		Dim drqReturn As clsDrqReferral = Nothing

		Try
			Dim strCommandText As String

			' Build SELECT statement join the base (SELECT) with the WHERE
			strCommandText = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral] WHERE [ReferralID] = @ReferralID"

			' Instantiate a new DataAdapter based on this command.
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)

				' Set the command timeout.
				cmdSelect.CommandTimeout = 30

				' Add the new parameters.
				cmdSelect.Parameters.AddWithValue("@ReferralID", lngReferralID)

				' Instantiate the DataAdapter.
				Using DA As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					' ...that contains a strongly-typed DataTable.
					Using dt As New clsDtqReferral

						' And finally, fill the data table from this DataAdapter.
						DA.Fill(dt)
						If dt.Rows.Count > 0 Then
							drqReturn = DirectCast(dt.Rows.Item(0), clsDrqReferral)
						End If
					End Using
				End Using
			End Using
		Catch oThrEx As System.Threading.ThreadAbortException
			' Don't muddy up the waters with ThreadAbortExceptions--this stops a program
			' from quitting by killing the thread.
			Throw
		Catch oEx As System.Exception
			Throw New System.ApplicationException("clsDbqReferral.GetDataRow: Error retrieving data from table ""qReferral"": " & oEx.Message, oEx)
		End Try

		' Return the new row.
		Return drqReturn

	End Function	' GetDataRow(4)

#End Region

#Region "GetDataTable Functions"

	''' <summary>
	''' Creates a DataTable of type clsDtqReferral filled with data from the qReferral table.
	''' </summary>
	''' <param name="scConnection">The Connection to apply to the SqlDataAdapter.</param>
	''' <param name="stTransaction">The Transaction to apply to the SqlDataAdapter.</param>
	''' <returns>Strongly-typed DataTable of type clsDtqReferral filled with data.</returns>
	''' <remarks>Throws a threading exception, in case it was due to program ending.</remarks>
	Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDtqReferral

		Try

			Dim strCommandText As String

			' Build SELECT statement.
			strCommandText = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			' Instantiate a new DataAdapter based on this command.
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
				' Set the command timeout.
				cmdSelect.CommandTimeout = 30

				' Instantiate a new DataAdapter based on this command...
				Using DA As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					' ...that contains a strongly-typed DataTable.
					Dim dt As New clsDtqReferral

					' And finally, fill the data table from this DataAdapter.
					DA.Fill(dt)

					' Now return the data table.
					Return dt
				End Using
			End Using
		Catch oThrEx As System.Threading.ThreadAbortException
			' Don't muddy up the waters with ThreadAbortExceptions--this stops a program
			' from quitting by killing the thread.
			Throw
		Catch oEx As System.Exception
			Throw New System.ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & oEx.Message, oEx)
		End Try

	End Function	' GetDataTable(2)

	''' <summary>
	''' Creates a DataTable of type clsDtqReferral filled with data from the qReferral table.
	''' </summary>
	''' <param name="strOrderBy">The column to sort by. Can be CSV.</param>
	''' <param name="scConnection">The Connection to apply to the SqlDataAdapter.</param>
	''' <param name="stTransaction">The Transaction to apply to the SqlDataAdapter.</param>
	''' <returns>Strongly-typed DataTable of type clsDtqReferral filled with data.</returns>
	''' <remarks>Throws a threading exception, in case it was due to program ending.</remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDtqReferral

		Try

			Dim strCommandText As String

			' Build SELECT statement.
			strCommandText = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			' Instantiate a new DataAdapter based on this command.
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
				' Set the command timeout.
				cmdSelect.CommandTimeout = 30

				' Instantiate a new DataAdapter based on this command...
				Using DA As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					' ...that contains a strongly-typed DataTable.
					Dim dt As New clsDtqReferral

					' And finally, fill the data table from this DataAdapter.
					DA.Fill(dt)

					' Now return the data table.
					Return dt
				End Using
			End Using
		Catch oThrEx As System.Threading.ThreadAbortException
			' Don't muddy up the waters with ThreadAbortExceptions--this stops a program
			' from quitting by killing the thread.
			Throw
		Catch oEx As System.Exception
			Throw New System.ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & oEx.Message, oEx)
		End Try

	End Function	' GetDataTableSort(3)

	''' <summary>
	''' Creates a DataTable of type clsDtqReferral filled with data from the qReferral table.
	''' </summary>
	''' <param name="scConnection">The Connection to apply to the SqlDataAdapter.</param>
	''' <param name="stTransaction">The Transaction to apply to the SqlDataAdapter.</param>
	''' <param name="aspParams">The list of SqlParameters used to identify the records to return.</param>
	''' <returns>Strongly-typed DataTable of type clsDtqReferral filled with data.</returns>
	''' <remarks>Throws a threading exception, in case it was due to program ending.</remarks>
	Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtqReferral

		Try

			Dim strCommandText As String
			Dim spParam As System.Data.SqlClient.SqlParameter

			' Build list of WHERE clause test strings.
			Dim aWhere As New List(Of String)

			' Build SELECT statement and WHERE clause.
			strCommandText = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
			Next
			If aWhere.Count > 0 Then
				strCommandText &= " WHERE " & Join(aWhere.ToArray(), " AND ")
			End If

			' Instantiate a new DataAdapter based on this command.
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
				' Set the command timeout.
				cmdSelect.CommandTimeout = 30

				' Set any command parameters.
				cmdSelect.Parameters.AddRange(aspParams)

				' Instantiate a new DataAdapter based on this command...
				Using DA As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					' ...that contains a strongly-typed DataTable.
					Dim dt As New clsDtqReferral

					' And finally, fill the data table from this DataAdapter.
					DA.Fill(dt)

					' Now return the data table.
					Return dt
				End Using
			End Using
		Catch oThrEx As System.Threading.ThreadAbortException
			' Don't muddy up the waters with ThreadAbortExceptions--this stops a program
			' from quitting by killing the thread.
			Throw
		Catch oEx As System.Exception
			Throw New System.ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & oEx.Message, oEx)
		End Try

	End Function	' GetDataTable(3)

	''' <summary>
	''' Creates a DataTable of type clsDtqReferral filled with data from the qReferral table.
	''' </summary>
	''' <param name="strOrderBy">The column to sort by. Can be CSV.</param>
	''' <param name="scConnection">The Connection to apply to the SqlDataAdapter.</param>
	''' <param name="stTransaction">The Transaction to apply to the SqlDataAdapter.</param>
	''' <param name="aspParams">The list of SqlParameters used to identify the records to return.</param>
	''' <returns>Strongly-typed DataTable of type clsDtqReferral filled with data.</returns>
	''' <remarks>Throws a threading exception, in case it was due to program ending.</remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
	 ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtqReferral

		Try

			Dim strCommandText As String
			Dim spParam As System.Data.SqlClient.SqlParameter

			' Build list of WHERE clause test strings.
			Dim aWhere As New List(Of String)

			' Build SELECT statement and WHERE clause.
			strCommandText = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
			Next
			If aWhere.Count > 0 Then
				strCommandText &= " WHERE " & Join(aWhere.ToArray(), " AND ")
			End If

			' Add sort clause.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strCommandText &= " ORDER BY " & strOrderBy

			' Instantiate a new DataAdapter based on this command.
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
				' Set the command timeout.
				cmdSelect.CommandTimeout = 30

				' Set any command parameters.
				cmdSelect.Parameters.AddRange(aspParams)

				' Instantiate a new DataAdapter based on this command...
				Using DA As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					' ...that contains a strongly-typed DataTable.
					Dim dt As New clsDtqReferral

					' And finally, fill the data table from this DataAdapter.
					DA.Fill(dt)

					' Now return the data table.
					Return dt
				End Using
			End Using
		Catch oThrEx As System.Threading.ThreadAbortException
			' Don't muddy up the waters with ThreadAbortExceptions--this stops a program
			' from quitting by killing the thread.
			Throw
		Catch oEx As System.Exception
			Throw New System.ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & oEx.Message, oEx)
		End Try

	End Function	' GetDataTableSort(4)

	''' <summary>
	''' Creates a DataTable of type clsDtqReferral filled with data from the qReferral table.
	''' </summary>
	''' <param name="scConnection">The Connection to apply to the SqlDataAdapter.</param>
	''' <param name="stTransaction">The Transaction to apply to the SqlDataAdapter.</param>
	''' <param name="aspParams">The list of SqlParameters used to identify the records to return.</param>
	''' <returns>Strongly-typed DataTable of type clsDtqReferral filled with data.</returns>
	''' <remarks>Throws a threading exception, in case it was due to program ending.</remarks>
	Friend Shared Function GetDataTableLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtqReferral

		Try

			Dim strCommandText As String
			Dim spParam As System.Data.SqlClient.SqlParameter

			' Build list of WHERE clause test strings.
			Dim aWhere As New List(Of String)

			' Build SELECT statement and WHERE clause.
			strCommandText = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					aWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
				Else
					aWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
				End If
			Next
			If aWhere.Count > 0 Then
				strCommandText &= " WHERE " & Join(aWhere.ToArray(), " AND ")
			End If

			' Instantiate a new DataAdapter based on this command.
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
				' Set the command timeout.
				cmdSelect.CommandTimeout = 30

				' Set any command parameters.
				cmdSelect.Parameters.AddRange(aspParams)

				' Instantiate a new DataAdapter based on this command...
				Using DA As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					' ...that contains a strongly-typed DataTable.
					Dim dt As New clsDtqReferral

					' And finally, fill the data table from this DataAdapter.
					DA.Fill(dt)

					' Now return the data table.
					Return dt
				End Using
			End Using
		Catch oThrEx As System.Threading.ThreadAbortException
			' Don't muddy up the waters with ThreadAbortExceptions--this stops a program
			' from quitting by killing the thread.
			Throw
		Catch oEx As System.Exception
			Throw New System.ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & oEx.Message, oEx)
		End Try

	End Function	' GetDataTableLike(3)

	''' <summary>
	''' Creates a DataTable of type clsDtqReferral filled with data from the qReferral table.
	''' </summary>
	''' <param name="strOrderBy">The column to sort by. Can be CSV.</param>
	''' <param name="scConnection">The Connection to apply to the SqlDataAdapter.</param>
	''' <param name="stTransaction">The Transaction to apply to the SqlDataAdapter.</param>
	''' <param name="aspParams">The list of SqlParameters used to identify the records to return.</param>
	''' <returns>Strongly-typed DataTable of type clsDtqReferral filled with data.</returns>
	''' <remarks>Throws a threading exception, in case it was due to program ending.</remarks>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
	 ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtqReferral

		Try
			Dim strCommandText As String
			Dim spParam As System.Data.SqlClient.SqlParameter

			' Build list of WHERE clause test strings.
			Dim aWhere As New List(Of String)

			' Build SELECT statement and WHERE clause.
			strCommandText = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					aWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
				Else
					aWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
				End If
			Next
			If aWhere.Count > 0 Then
				strCommandText &= " WHERE " & Join(aWhere.ToArray(), " AND ")
			End If

			' Add sort clause.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strCommandText &= " ORDER BY " & strOrderBy

			' Instantiate a new DataAdapter based on this command.
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
				' Set the command timeout.
				cmdSelect.CommandTimeout = 30

				' Set any command parameters.
				cmdSelect.Parameters.AddRange(aspParams)

				' Instantiate a new DataAdapter based on this command...
				Using DA As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					' ...that contains a strongly-typed DataTable.
					Dim dt As New clsDtqReferral

					' And finally, fill the data table from this DataAdapter.
					DA.Fill(dt)

					' Now return the data table.
					Return dt
				End Using
			End Using
		Catch oThrEx As System.Threading.ThreadAbortException
			' Don't muddy up the waters with ThreadAbortExceptions--this stops a program
			' from quitting by killing the thread.
			Throw
		Catch oEx As System.Exception
			Throw New System.ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & oEx.Message, oEx)
		End Try

	End Function	' GetDataTableLikeSort(4)

	''' <summary>
	''' Creates a DataTable of type clsDtqReferral filled with data from the qReferral table based on the specified parameters.
	''' </summary>
	''' <param name="scConnection">The Connection to apply to the SqlDataAdapter.</param>
	''' <param name="stTransaction">The Transaction to apply to the SqlDataAdapter.</param>
	''' <param name="lngReferralID">Used as a parameter to find rows to return.</param>
	''' <returns>Strongly-typed DataTable of type clsDtqReferral filled with data.</returns>
	''' <remarks>Throws a threading exception, in case it was due to program ending.</remarks>
	Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngReferralID As Long) As clsDtqReferral

		Try

			Dim strCommandText As String

			' Build SELECT statement and WHERE clause.

			strCommandText = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral] WHERE [ReferralID] = @ReferralID"

			' Instantiate a new DataAdapter based on this command.
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
				' Set the command timeout.
				cmdSelect.CommandTimeout = 30

				' Add the new parameters.
				cmdSelect.Parameters.AddWithValue("@ReferralID", lngReferralID)

				' Instantiate a new DataAdapter based on this command...
				Using DA As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					' ...that contains a strongly-typed DataTable.
					Dim dt As New clsDtqReferral

					' And finally, fill the data table from this DataAdapter.
					DA.Fill(dt)

					' Now return the data table.
					Return dt
				End Using
			End Using
		Catch oThrEx As System.Threading.ThreadAbortException
			' Don't muddy up the waters with ThreadAbortExceptions--this stops a program
			' from quitting by killing the thread.
			Throw
		Catch oEx As System.Exception
			Throw New System.ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & oEx.Message, oEx)
		End Try

	End Function	' GetDataTable(4)

	''' <summary>
	''' Creates a DataTable of type clsDtqReferral filled with data from the qReferral table based on the specified parameters.
	''' </summary>
	''' <param name="strOrderBy">The column to sort by. Can be CSV.</param>
	''' <param name="scConnection">The Connection to apply to the SqlDataAdapter.</param>
	''' <param name="stTransaction">The Transaction to apply to the SqlDataAdapter.</param>
	''' <param name="lngReferralID">Used as a parameter to find rows to return.</param>
	''' <returns>Strongly-typed DataTable of type clsDtqReferral filled with data.</returns>
	''' <remarks>Throws a threading exception, in case it was due to program ending.</remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngReferralID As Long) As clsDtqReferral

		Try

			Dim strCommandText As String

			' Build SELECT statement and WHERE clause.

			strCommandText = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral] WHERE [ReferralID] = @ReferralID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			' Instantiate a new DataAdapter based on this command.
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
				' Set the command timeout.
				cmdSelect.CommandTimeout = 30

				' Add the new parameters.
				cmdSelect.Parameters.AddWithValue("@ReferralID", lngReferralID)

				' Instantiate a new DataAdapter based on this command...
				Using DA As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					' ...that contains a strongly-typed DataTable.
					Dim dt As New clsDtqReferral

					' And finally, fill the data table from this DataAdapter.
					DA.Fill(dt)

					' Now return the data table.
					Return dt
				End Using
			End Using
		Catch oThrEx As System.Threading.ThreadAbortException
			' Don't muddy up the waters with ThreadAbortExceptions--this stops a program
			' from quitting by killing the thread.
			Throw
		Catch oEx As System.Exception
			Throw New System.ApplicationException("clsDbqReferral.GetDataTable: Error retrieving data from table ""qReferral"": " & oEx.Message, oEx)
		End Try

	End Function	' GetDataTableSort(5)

#End Region

#Region "GetDataSet Functions"

	''' <summary>
	''' Creates a strongly-typed DataSet filled with data from the qReferral table.
	''' </summary>
	''' <param name="scConnection">The Connection to apply to the SqlDataAdapter.</param>
	''' <param name="stTransaction">The Transaction to apply to the SqlDataAdapter.</param>
	''' <returns>Strongly-typed DataSet of type clsDsqReferral filled with data.</returns>
	''' <remarks>Throws a threading exception, in case it was due to program ending.</remarks>
	Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDsqReferral
		Try

			Dim strCommandText As String

			' Build SELECT statement.
			strCommandText = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			' Instantiate a new DataAdapter based on this command...
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
				' Set the command timeout.
				cmdSelect.CommandTimeout = 30

				' Instantiate a new DataAdapter based on this command...
				Using DA As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					' ...that contains a strongly-typed DataSet filled with data.
					Dim ds As New clsDsqReferral

					' Fill the data table from this DataAdapter.
					DA.Fill(ds, "qReferral")

					' Return the dataset.
					Return ds
				End Using
			End Using
		Catch oThrEx As System.Threading.ThreadAbortException
			' Don't muddy up the waters with ThreadAbortExceptions--this stops a program
			' from quitting by killing the thread.
			Throw
		Catch oEx As System.Exception
			Throw New System.ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " & oEx.Message, oEx)
		End Try

	End Function	' GetDataSet(2)

	''' <summary>
	''' Creates a strongly-typed DataSet filled with data from the qReferral table.
	''' </summary>
	''' <param name="strOrderBy">The column to sort by. Can be CSV.</param>
	''' <param name="scConnection">The Connection to apply to the SqlDataAdapter.</param>
	''' <param name="stTransaction">The Transaction to apply to the SqlDataAdapter.</param>
	''' <returns>Strongly-typed DataSet of type clsDsqReferral filled with data.</returns>
	''' <remarks>Throws a threading exception, in case it was due to program ending.</remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDsqReferral
		Try

			Dim strCommandText As String

			' Build SELECT statement with sort clause.
			strCommandText = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			' Instantiate a new DataAdapter based on this command...
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
				' Set the command timeout.
				cmdSelect.CommandTimeout = 30

				' Instantiate a new DataAdapter based on this command...
				Using DA As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					' ...that contains a strongly-typed DataSet filled with data.
					Dim ds As New clsDsqReferral

					' Fill the data table from this DataAdapter.
					DA.Fill(ds, "qReferral")

					' Return the dataset.
					Return ds
				End Using
			End Using
		Catch oThrEx As System.Threading.ThreadAbortException
			' Don't muddy up the waters with ThreadAbortExceptions--this stops a program
			' from quitting by killing the thread.
			Throw
		Catch oEx As System.Exception
			Throw New System.ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " & oEx.Message, oEx)
		End Try

	End Function	' GetDataSetSort(3)

	''' <summary>
	''' Creates a strongly-typed DataSet filled with data from the qReferral table.
	''' </summary>
	''' <param name="scConnection">The Connection to apply to the SqlDataAdapter.</param>
	''' <param name="stTransaction">The Transaction to apply to the SqlDataAdapter.</param>
	''' <param name="aspParams">The list of SqlParameters used to identify the records to return.</param>
	''' <returns>Strongly-typed DataSet of type clsDsqReferral filled with data.</returns>
	''' <remarks>Throws a threading exception, in case it was due to program ending.</remarks>
	Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsqReferral

		Try

			Dim strCommandText As String
			Dim spParam As System.Data.SqlClient.SqlParameter

			' Build list of WHERE clause test strings.
			Dim aWhere As New List(Of String)

			' Build SELECT statement.
			strCommandText = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
			Next
			If aWhere.Count > 0 Then
				strCommandText &= " WHERE " & Join(aWhere.ToArray(), " AND ")
			End If

			' Instantiate a new DataAdapter based on this command...
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
				' Set the command timeout.
				cmdSelect.CommandTimeout = 30

				' Add parameters.
				cmdSelect.Parameters.AddRange(aspParams)

				' Instantiate a new DataAdapter based on this command...
				Using DA As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					' ...that contains a strongly-typed DataSet filled with data.
					Dim ds As New clsDsqReferral

					' Fill the data table from this DataAdapter.
					DA.Fill(ds, "qReferral")

					' Return the dataset.
					Return ds
				End Using
			End Using
		Catch oThrEx As System.Threading.ThreadAbortException
			' Don't muddy up the waters with ThreadAbortExceptions--this stops a program
			' from quitting by killing the thread.
			Throw
		Catch oEx As System.Exception
			Throw New System.ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " & oEx.Message, oEx)
		End Try

	End Function	' GetDataSet(3)

	''' <summary>
	''' Creates a strongly-typed DataSet filled with data from the qReferral table.
	''' </summary>
	''' <param name="strOrderBy">The column to sort by. Can be CSV.</param>
	''' <param name="scConnection">The Connection to apply to the SqlDataAdapter.</param>
	''' <param name="stTransaction">The Transaction to apply to the SqlDataAdapter.</param>
	''' <param name="aspParams">The list of SqlParameters used to identify the records to return.</param>
	''' <returns>Strongly-typed DataSet of type clsDsqReferral filled with data.</returns>
	''' <remarks>Throws a threading exception, in case it was due to program ending.</remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsqReferral

		Try

			Dim strCommandText As String
			Dim spParam As System.Data.SqlClient.SqlParameter

			' Build list of WHERE clause test strings.
			Dim aWhere As New List(Of String)

			' Build SELECT statement.
			strCommandText = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
			Next
			If aWhere.Count > 0 Then
				strCommandText &= " WHERE " & Join(aWhere.ToArray(), " AND ")
			End If

			' Add sort clause.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strCommandText &= " ORDER BY " & strOrderBy

			' Instantiate a new DataAdapter based on this command...
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
				' Set the command timeout.
				cmdSelect.CommandTimeout = 30

				' Add parameters.
				cmdSelect.Parameters.AddRange(aspParams)

				' Instantiate a new DataAdapter based on this command...
				Using DA As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					' ...that contains a strongly-typed DataSet filled with data.
					Dim ds As New clsDsqReferral

					' Fill the data table from this DataAdapter.
					DA.Fill(ds, "qReferral")

					' Return the dataset.
					Return ds
				End Using
			End Using
		Catch oThrEx As System.Threading.ThreadAbortException
			' Don't muddy up the waters with ThreadAbortExceptions--this stops a program
			' from quitting by killing the thread.
			Throw
		Catch oEx As System.Exception
			Throw New System.ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " & oEx.Message, oEx)
		End Try

	End Function	' GetDataSetSort(4)

	''' <summary>
	''' Creates a strongly-typed DataSet filled with data from the qReferral table.
	''' </summary>
	''' <param name="scConnection">The Connection to apply to the SqlDataAdapter.</param>
	''' <param name="stTransaction">The Transaction to apply to the SqlDataAdapter.</param>
	''' <param name="aspParams">The list of SqlParameters used to identify the records to return.</param>
	''' <returns>Strongly-typed DataSet of type clsDsqReferral filled with data.</returns>
	''' <remarks>Throws a threading exception, in case it was due to program ending.</remarks>
	Friend Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsqReferral

		Try

			Dim strCommandText As String
			Dim spParam As System.Data.SqlClient.SqlParameter

			' Build list of WHERE clause test strings.
			Dim aWhere As New List(Of String)

			' Build SELECT statement.
			strCommandText = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					aWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
				Else
					aWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
				End If
			Next
			If aWhere.Count > 0 Then
				strCommandText &= " WHERE " & Join(aWhere.ToArray(), " AND ")
			End If

			' Instantiate a new DataAdapter based on this command...
			Using cmdSelect As New System.Data.SqlClient.SqlCommand(strCommandText, scConnection, stTransaction)
				' Set the command timeout.
				cmdSelect.CommandTimeout = 30

				' Add parameters.
				cmdSelect.Parameters.AddRange(aspParams)

				' Instantiate a new DataAdapter based on this command...
				Using DA As New System.Data.SqlClient.SqlDataAdapter(cmdSelect)

					' ...that contains a strongly-typed DataSet filled with data.
					Dim ds As New clsDsqReferral

					' Fill the data table from this DataAdapter.
					DA.Fill(ds, "qReferral")

					' Return the dataset.
					Return ds
				End Using
			End Using
		Catch oThrEx As System.Threading.ThreadAbortException
			' Don't muddy up the waters with ThreadAbortExceptions--this stops a program
			' from quitting by killing the thread.
			Throw
		Catch oEx As System.Exception
			Throw New System.ApplicationException("clsDbqReferral.GetDataSet: Error retrieving data from table ""qReferral"": " & oEx.Message, oEx)
		End Try

	End Function	' GetDataSetLike(3)

#End Region

End Class	' clsDbqReferral
