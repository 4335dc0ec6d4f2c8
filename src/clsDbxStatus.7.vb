#Region "clsDbxStatus"
Partial Friend NotInheritable Class clsDbxStatus

#Region "Fill"
	''' <summary>
	''' Selects all data from table "xStatus" and places it in a DataSet.
	''' </summary>
	''' <param name="dsDataSet">DataSet to hold the returned data.</param>
	''' <param name="scConnection">SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction for this database access.</param>
	''' <remarks>
	''' Processing is done via straight SQL statements.
	''' </remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
	  ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	  ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		Try
			' *** Build the WHERE clause.
			Dim strSQL As New System.Text.StringBuilder
			Dim listClause As New System.Collections.Generic.List(Of String)

			' *** Initialize with all columns in case one is not included in the aspParams.
			strSQL.Insert(0, "SELECT [StatusID], [StatusName] FROM [xStatus]")

			' *** Parse the parameters received.
			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				' Every name is checked before the command is built, so one bad name fails the
				' whole call and no SQL is sent.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' The column name comes from the parameter name with '@' trimmed from both
					' ends. For example, "@StatusName" gives "[StatusName] = @StatusName", so each
					' name must match a column of xStatus.
					listClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' *** Add where clauses, if any.
			If listClause.Count > 0 Then
				' Clauses are ANDed. For example, two parameters give "WHERE [StatusID] =
				' @StatusID AND [StatusName] = @StatusName".
				strSQL.Append(" WHERE " & Join(listClause.ToArray(), " AND "))
			End If

			' The connection is not opened here. SqlDataAdapter.Fill opens a closed connection and
			' closes it again, and leaves an open one open. With a transaction the connection has
			' to be open already.
			Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL.ToString(), scConnection, stTransaction)
				' The timeout is in seconds.
				cmSelect.CommandTimeout = 30
				' The caller's parameter objects are attached to this command itself. A
				' SqlParameter belongs to one collection at a time, so adding the same instances
				' to another command can throw.
				cmSelect.Parameters.AddRange(aspParams)
				Using adData As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
					' Rows go into the data set's "xStatus" table, which is created if absent.
					' Rows already in that table are not cleared first.
					adData.Fill(dsDataSet, "xStatus")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			' The abort is rethrown as is, so it is not wrapped in an ApplicationException like
			' other failures.
			Throw
		Catch ex As Exception
			' The original exception stays available as InnerException. Only its message is copied
			' into the new text.
			Throw New System.ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Selects data from table "xStatus" and places it in a DataSet. Provides for a sorted result.
	''' </summary>
	''' <param name="dsDataSet">DataSet to hold the returned data.</param>
	''' <param name="strOrderBy">"ORDER BY" clause to sort the results.</param>
	''' <param name="scConnection">SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction for this database access.</param>
	''' <remarks>
	''' Processing is done via straight SQL statements.
	''' </remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	  ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		Try
			' *** Build the WHERE clause.
			Dim strSQL As New System.Text.StringBuilder
			Dim listClause As New System.Collections.Generic.List(Of String)

			' *** Initialize with all columns in case one is not included in the aspParams.
			strSQL.Insert(0, "SELECT [StatusID], [StatusName] FROM [xStatus]")

			' *** Parse the parameters received.
			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					listClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' *** Add where clauses, if any.
			If listClause.Count > 0 Then
				strSQL.Append(" WHERE " & Join(listClause.ToArray(), " AND "))
			End If

			' *** Add sort clause.
			strSQL.Append(" ORDER BY " & BuildOrderBy(strOrderBy))

			Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL.ToString(), scConnection, stTransaction)
				cmSelect.CommandTimeout = 30
				cmSelect.Parameters.AddRange(aspParams)
				Using adData As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
					adData.Fill(dsDataSet, "xStatus")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Selects all data from table "xStatus" and places it in a DataSet.
	''' </summary>
	''' <param name="dsDataSet">DataSet to hold the returned data.</param>
	''' <param name="scConnection">SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction for this database access.</param>
	''' <remarks>
	''' Processing is done via straight SQL statements.
	''' </remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, _
	  ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	  ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		Try
			' *** Build the WHERE clause.
			Dim strSQL As New System.Text.StringBuilder
			Dim listClause As New System.Collections.Generic.List(Of String)

			' *** Initialize with all columns in case one is not included in the aspParams.
			strSQL.Insert(0, "SELECT [StatusID], [StatusName] FROM [xStatus]")

			' *** Parse the parameters received.
			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' *** Use "Like" when comparing text with potential wildcards.
					If TypeOf spParam.Value Is String Then
						' Any string value is compared with LIKE, so % and _ in the value act as
						' wildcards. Values that are not strings, including Nothing, use "=".
						listClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
					Else
						listClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
					End If
				End If
			Next

			' *** Add where clauses, if any.
			If listClause.Count > 0 Then
				strSQL.Append(" WHERE " & Join(listClause.ToArray(), " AND "))
			End If

			Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL.ToString(), scConnection, stTransaction)
				cmSelect.CommandTimeout = 30
				cmSelect.Parameters.AddRange(aspParams)
				Using adData As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
					adData.Fill(dsDataSet, "xStatus")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Selects data from table "xStatus" and places it in a DataSet. Provides for a sorted result.
	''' </summary>
	''' <param name="dsDataSet">DataSet to hold the returned data.</param>
	''' <param name="strOrderBy">"ORDER BY" clause to sort the results.</param>
	''' <param name="scConnection">SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction for this database access.</param>
	''' <remarks>
	''' Processing is done via straight SQL statements.
	''' </remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	  ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		Try
			' *** Build the WHERE clause.
			Dim strSQL As New System.Text.StringBuilder
			Dim listClause As New System.Collections.Generic.List(Of String)

			' *** Initialize with all columns in case one is not included in the aspParams.
			strSQL.Insert(0, "SELECT [StatusID], [StatusName] FROM [xStatus]")

			' *** Parse the parameters received.
			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' *** Use "Like" when comparing text with potential wildcards.
					If TypeOf spParam.Value Is String Then
						' Any string value is compared with LIKE, so % and _ in the value act as
						' wildcards. Values that are not strings, including Nothing, use "=".
						listClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
					Else
						listClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
					End If
				End If
			Next

			' *** Add where clauses, if any.
			If listClause.Count > 0 Then
				strSQL.Append(" WHERE " & Join(listClause.ToArray(), " AND "))
			End If

			' *** Add sort clause.
			strSQL.Append(" ORDER BY " & BuildOrderBy(strOrderBy))

			Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL.ToString(), scConnection, stTransaction)
				cmSelect.CommandTimeout = 30
				cmSelect.Parameters.AddRange(aspParams)
				Using adData As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
					adData.Fill(dsDataSet, "xStatus")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Selects the specified key from table "xStatus" and places it in a DataSet.
	''' </summary>
	''' <param name="dsDataSet">DataSet to hold the returned data.</param>
	''' <param name="scConnection">SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction for this database access.</param>
	''' <param name="lngStatusID">StatusID key.</param>
	''' <remarks>
	''' Processing is done via straight SQL statements.
	''' </remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
	  ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	  ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngStatusID As Long)

		Try
			Dim strSQL As String = "SELECT [StatusID], [StatusName] FROM [xStatus] WHERE [StatusID] = @StatusID"

			Using cmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmSelect.CommandTimeout = 30
				' A Long value makes AddWithValue infer BigInt for @StatusID.
				cmSelect.Parameters.AddWithValue("@StatusID", lngStatusID)
				Using adData As New System.Data.SqlClient.SqlDataAdapter(cmSelect)
					adData.Fill(dsDataSet, "xStatus")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbxStatus.Fill: Error retrieving data from table ""xStatus"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Delete"
	''' <summary>
	''' Deletes the specified record from table "xStatus".
	''' </summary>
	''' <param name="lngStatusID">StatusID key.</param>
	''' <remarks>
	''' Processing is done via straight SQL statements.
	''' </remarks>
	Friend Overloads Shared Sub Delete(ByVal lngStatusID As Long)

		Try
			Dim strSQL As String = "DELETE FROM [xStatus] WHERE [StatusID] = @StatusID"

			' This overload opens its own connection from g_strConnectionString, so the delete
			' commits on its own and never joins a caller's transaction.
			Using cnConnection As New System.Data.SqlClient.SqlConnection(g_strConnectionString)
				cnConnection.Open()

				Using cmSqlCommand As New System.Data.SqlClient.SqlCommand(strSQL, cnConnection)
					cmSqlCommand.CommandTimeout = 30
					cmSqlCommand.Parameters.AddWithValue("@StatusID", lngStatusID)
					cmSqlCommand.ExecuteNonQuery()
				End Using

				cnConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbxStatus.Delete: Error deleting data from table ""xStatus"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Deletes one record from table "xStatus".
	''' </summary>
	''' <param name="aspParams">Variable length SqlParameter list: each parameter defines a field for one position and/or filter condition.</param>
	''' <remarks>
	''' Processing is done via straight SQL statements.
	''' </remarks>
	Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		Try
			' *** Build the WHERE clause.
			Dim strSQL As String
			Dim listClause As New System.Collections.Generic.List(Of String)

			' With no parameters no WHERE clause is added, so every row in xStatus is deleted.
			strSQL = "DELETE FROM [xStatus]"

			Using cnConnection As New System.Data.SqlClient.SqlConnection(g_strConnectionString)

				cnConnection.Open()

				' *** Parse the parameters received.
				For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
					' Names are checked after the connection is opened. A bad name still throws
					' before any SQL runs, and the Using block closes the connection.
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					Else
						listClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
					End If
				Next

				' *** Add where clauses, if any.
				If listClause.Count > 0 Then
					strSQL &= " WHERE " & Join(listClause.ToArray(), " AND ")
				End If

				Using cmSqlCommand As New System.Data.SqlClient.SqlCommand(strSQL, cnConnection)
					cmSqlCommand.CommandTimeout = 30
					cmSqlCommand.Parameters.AddRange(aspParams)
					cmSqlCommand.ExecuteNonQuery()
				End Using


				cnConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbxStatus.Delete: Error deleting data from table ""xStatus"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Deletes one record from table "xStatus".
	''' </summary>
	''' <param name="scConnection">SqlConnection to the database.</param>
	''' <param name="lngStatusID">StatusID key.</param>
	''' <remarks>
	''' Processing is done via straight SQL statements.
	''' </remarks>
	Friend Overloads Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngStatusID As Long)

		Try
			Dim strSQL As String = "DELETE FROM [xStatus] WHERE [StatusID] = @StatusID"

			' No transaction is passed. The connection must already be open, and ADO.NET rejects
			' this command if the connection has a pending local transaction.
			Using cmSqlCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				cmSqlCommand.CommandTimeout = 30
				cmSqlCommand.Parameters.AddWithValue("@StatusID", lngStatusID)
				cmSqlCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbxStatus.Delete: Error deleting data from table ""xStatus"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Deletes one record from table "xStatus".
	''' </summary>
	''' <param name="scConnection">SqlConnection to the database.</param>
	''' <param name="aspParams">Variable length SqlParameter list: each parameter defines a field for one position and/or filter condition.</param>
	''' <remarks>
	''' Processing is done via straight SQL statements.
	''' </remarks>
	Friend Overloads Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		Try
			' *** Build the WHERE clause.
			Dim strSQL As String
			Dim listClause As New System.Collections.Generic.List(Of String)

			' With no parameters no WHERE clause is added, so every row in xStatus is deleted.
			strSQL = "DELETE FROM [xStatus]"

			' *** Parse the parameters received.
			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					listClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' *** Add where clauses, if any.
			If listClause.Count > 0 Then
				strSQL &= " WHERE " & Join(listClause.ToArray(), " AND ")
			End If

			' No transaction is passed. The connection must already be open, and ADO.NET rejects
			' this command if the connection has a pending local transaction.
			Using cmSqlCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
				cmSqlCommand.CommandTimeout = 30
				cmSqlCommand.Parameters.AddRange(aspParams)
				cmSqlCommand.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbxStatus.Delete: Error deleting data from table ""xStatus"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Deletes one record from table "xStatus".
	''' </summary>
	''' <param name="scConnection">SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction for this database access.</param>
	''' <param name="lngStatusID">StatusID key.</param>
	''' <remarks>
	''' Processing is done via straight SQL statements.
	''' </remarks>
	Friend Overloads Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	  ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngStatusID As Long)

		Try
			Dim strSQL As String = "DELETE FROM [xStatus] WHERE [StatusID] = @StatusID"

			Using cmSqlCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmSqlCommand.CommandTimeout = 30
				cmSqlCommand.Parameters.AddWithValue("@StatusID", lngStatusID)
				cmSqlCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbxStatus.Delete: Error deleting data from table ""xStatus"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Deletes one record from table "xStatus".
	''' </summary>
	''' <param name="scConnection">SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction for this database access.</param>
	''' <param name="aspParams">Variable length SqlParameter list: each parameter defines a field for one position and/or filter condition.</param>
	''' <remarks>
	''' Processing is done via straight SQL statements.
	''' </remarks>
	Friend Overloads Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	  ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

		Try
			' *** Build the WHERE clause.
			Dim strSQL As String
			Dim listClause As New System.Collections.Generic.List(Of String)

			' With no parameters no WHERE clause is added, so every row in xStatus is deleted.
			strSQL = "DELETE FROM [xStatus]"

			' *** Parse the parameters received.
			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					listClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' *** Add where clauses, if any.
			If listClause.Count > 0 Then
				strSQL &= " WHERE " & Join(listClause.ToArray(), " AND ")
			End If

			Using cmSqlCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmSqlCommand.CommandTimeout = 30
				cmSqlCommand.Parameters.AddRange(aspParams)
				cmSqlCommand.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbxStatus.Delete: Error deleting data from table ""xStatus"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Filter"
	''' <summary>
	''' Looks up and returns one DataRow from a DataTable based on the provided SqlParameter filters.
	''' </summary>
	''' <param name="dtTable">DataTable to look up data.</param>
	''' <param name="aspParams">Variable length SqlParameter list: each parameter defines a field for one position and/or filter condition.</param>
	''' <returns>
	''' A clsDrxStatus.
	''' </returns>
	''' <remarks>
	''' Processing is done via DataTable.Select().
	''' </remarks>
	Friend Overloads Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtxStatus, _
	 ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrxStatus

		Try
			Dim arypdrRows() As clsDrxStatus
			Dim listClause As New Generic.List(Of String)

			' *** Parse the parameters received.
			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf TypeOf spParam.Value Is String Then
					' Substring(1) drops only the first character, unlike the Trim used for SQL
					' text. Single quotes are doubled so the value stays one literal in the
					' DataTable.Select expression.
					listClause.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					listClause.Add(spParam.ParameterName.Substring(1) & " = " & CType(CType(spParam.Value, Boolean), String))
				ElseIf TypeOf spParam.Value Is DateTime Then
					' The invariant format writes the value as MM/dd/yyyy HH:mm:ss inside #...#,
					' so the filter does not change with the user's regional settings.
					listClause.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' The invariant number format keeps "." as the decimal separator. For example,
					' 1.5 is written as "1.5" and not "1,5".
					listClause.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is System.Guid Then
					listClause.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
				Else
					' A DBNull value lands here and throws. A Nothing value fails on GetType, and
					' the outer handler wraps that too.
					Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' With no parameters the filter is empty and Select returns every row, so the first
			' row of the table is returned.
			arypdrRows = CType(dtTable.Select(String.Join(" AND ", listClause.ToArray())), clsDrxStatus())

			If arypdrRows Is Nothing OrElse arypdrRows.Length = 0 Then
				Return Nothing
			Else
				' Only the first matching row is returned. No match gives Nothing rather than an
				' exception.
				Return arypdrRows(0)
			End If

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbxStatus.LookupDataRowFromTable: Error filtering data in table ""xStatus"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Looks up and returns one new clsDtxStatus from a DataTable based on the provided SqlParameter filters.
	''' </summary>
	''' <param name="dtTable">DataTable to look up data.</param>
	''' <param name="aspParams">Variable length SqlParameter list: each parameter defines a field for filter condition.</param>
	''' <returns>
	''' A clsDtxStatus.
	''' </returns>
	''' <remarks>
	''' Processing is done via DataTable.Select(); and ImportRow().
	''' </remarks>
	Friend Overloads Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtxStatus, _
	 ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtxStatus

		Try
			Dim listClause As New Generic.List(Of String)

			' *** Parse the parameters received.
			For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf TypeOf spParam.Value Is String Then
					listClause.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					listClause.Add(spParam.ParameterName.Substring(1) & " = " & CType(CType(spParam.Value, Boolean), String))
				ElseIf TypeOf spParam.Value Is DateTime Then
					listClause.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					listClause.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is System.Guid Then
					listClause.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
				Else
					Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			Dim drSelect As clsDbxStatus.clsDrxStatus() = CType(dtTable.Select(String.Join(" AND ", listClause.ToArray())), clsDbxStatus.clsDrxStatus())

			Dim dtNew As New clsDbxStatus.clsDtxStatus
			If Not drSelect Is Nothing Then
				Dim row As clsDbxStatus.clsDrxStatus
				For Each row In drSelect
					' ImportRow copies each row with its values and RowState into the new table.
					' The source table keeps its rows.
					dtNew.ImportRow(row)
				Next row
			End If

			Return dtNew
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbxStatus.LookupDataTableFromTable: Error filtering data in table ""xStatus"": " & ex.Message, ex)
		End Try
	End Function
#End Region

#Region "Utility"
	''' <summary>
	''' Rebuilds an "ORDER BY" list from the columns of table "xStatus" and their sort directions.
	''' </summary>
	''' <param name="strOrderBy">Comma separated list of column names, each optionally followed by ASC or DESC.</param>
	''' <returns>
	''' The sort list with bracketed column names.
	''' </returns>
	Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String

		Dim listTerms As New System.Collections.Generic.List(Of String)

		' Every comma-separated term must hold a column and at most one direction word. An empty
		' or Nothing strOrderBy, or a trailing comma, produces an empty term and throws instead of
		' emitting a bare ORDER BY.
		For Each strTerm As String In strOrderBy.Split(","c)
			Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, System.StringSplitOptions.RemoveEmptyEntries)
			If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
				Throw New System.ApplicationException("Invalid sort term: " & strTerm)
			End If

			Dim strColumn As String = astrParts(0)
			' The table prefix is removed before the brackets, so "[xStatus].[StatusName]",
			' "xStatus.StatusName" and "[StatusName]" all resolve to the same column. The length
			' check leaves "[]" unchanged, so it fails the name lookup.
			If strColumn.StartsWith("[xStatus].", System.StringComparison.OrdinalIgnoreCase) Then
				strColumn = strColumn.Substring("[xStatus].".Length)
			ElseIf strColumn.StartsWith("xStatus.", System.StringComparison.OrdinalIgnoreCase) Then
				strColumn = strColumn.Substring("xStatus.".Length)
			End If
			' Only the canonical spelling from the known-column list reaches the SQL text, never
			' the caller's own characters. For example, "xStatus.statusname desc, [StatusID]"
			' becomes "[StatusName] DESC, [StatusID] ASC".
			If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then
				strColumn = strColumn.Substring(1, strColumn.Length - 2)
			End If

			Dim strName As String = Nothing
			' Matching ignores case. The list names are distinct, so at most one match is found
			' even without an early exit.
			For Each strKnown As String In New String() {"StatusID", "StatusName"}
				If String.Equals(strKnown, strColumn, System.StringComparison.OrdinalIgnoreCase) Then
					strName = strKnown
				End If
			Next
			If strName Is Nothing Then
				Throw New System.ApplicationException("Invalid sort column: " & astrParts(0))
			End If

			' A term with no direction sorts ascending. Any word other than ASC or DESC, in any
			' case, throws.
			Dim strDirection As String = "ASC"
			If astrParts.Length = 2 Then
				If String.Equals(astrParts(1), "DESC", System.StringComparison.OrdinalIgnoreCase) Then
					strDirection = "DESC"
				ElseIf Not String.Equals(astrParts(1), "ASC", System.StringComparison.OrdinalIgnoreCase) Then
					Throw New System.ApplicationException("Invalid sort direction: " & astrParts(1))
				End If
			End If

			listTerms.Add("[" & strName & "] " & strDirection)
		Next

		Return String.Join(", ", listTerms.ToArray())
	End Function

	''' <summary>
	''' Returns a System.Data.SqlClient.SqlParameter to be used as a SqlParameter value.
	''' </summary>
	''' <param name="lngStatusID">Long to be StatusID field.</param>
	''' <returns>
	''' Argument value in a System.Data.SqlClient.SqlParameter.
	''' </returns>
	''' <remarks>
	''' Processing is done via returning a populated System.Data.SqlClient.SqlParameter.
	''' </remarks>
	Friend Shared Function ParamStatusID(ByVal lngStatusID As Long) As System.Data.SqlClient.SqlParameter

		' *** Create and return parameter.
		Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@StatusID", .SqlDbType = Data.SqlDbType.BigInt, .Value = lngStatusID}
	End Function

	''' <summary>
	''' Returns a System.Data.SqlClient.SqlParameter to be used as a SqlParameter value.
	''' </summary>
	''' <param name="strStatusName">String to be StatusName field.</param>
	''' <returns>
	''' Argument value in a System.Data.SqlClient.SqlParameter.
	''' </returns>
	''' <remarks>
	''' Processing is done via returning a populated System.Data.SqlClient.SqlParameter.
	''' </remarks>
	Friend Shared Function ParamStatusName(ByVal strStatusName As String) As System.Data.SqlClient.SqlParameter

		' *** Create and return parameter.
		Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@StatusName", .SqlDbType = Data.SqlDbType.VarChar, .Value = strStatusName}
	End Function

	''' <summary>
	''' Returns a System.Data.SqlClient.SqlParameter to be used as a SqlParameter value.
	''' </summary>
	''' <param name="strStatusName">String to be StatusName field.</param>
	''' <returns>
	''' Argument value in a System.Data.SqlClient.SqlParameter.
	''' </returns>
	''' <remarks>
	''' Processing is done via returning a populated System.Data.SqlClient.SqlParameter.
	''' The parameter will use a SQL "LIKE" clause. The value is matched as literal text
	''' anywhere within the field.
	''' </remarks>
	Friend Shared Function LikeParamStatusName(ByVal strStatusName As String) As System.Data.SqlClient.SqlParameter

		' *** Create and return parameter.
		Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@StatusName", .SqlDbType = Data.SqlDbType.VarChar, .Value = "%" + strStatusName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") + "%"}
	End Function
#End Region

#Region "clsDataRowXxxx"
	''' <summary>
	''' Represents a strongly typed in-memory cache of data.
	''' </summary>
	Partial Friend Class clsDtxStatus
		Inherits System.Data.TypedTableBase(Of clsDrxStatus)

		' *** Constructors

		Public Sub New()
			MyBase.New()
			Me.TableName = "xStatus"
			' Setup between BeginInit and EndInit lets the table defer initialization work until
			' EndInit.
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' The source table must belong to a DataSet, since table.DataSet is read without a check.
		''' Case sensitivity, locale and namespace are copied only when they differ from the
		''' DataSet's, so otherwise they keep following it.
		''' </summary>
		Friend Sub New(ByVal table As System.Data.DataTable)
			MyBase.New()
			Me.TableName = table.TableName
			' Copying only differing values leaves the property unset and still inherited from the
			' DataSet.
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
				Me.Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub

		''' <summary>
		''' The serialization infrastructure uses this constructor. The base restores the table, and
		''' InitVars then sets the column fields that the base does not.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)
			Me.InitVars()
		End Sub

		''' <summary>
		''' InitClass and InitVars are not called by the constructor that copies a table, so after
		''' it this property and StatusNameColumn return Nothing.
		''' </summary>
		Public ReadOnly Property StatusIDColumn() As System.Data.DataColumn
			Get
				Return Me.m_dcStatusID
			End Get
		End Property

		Public ReadOnly Property StatusNameColumn() As System.Data.DataColumn
			Get
				Return Me.m_dcStatusName
			End Get
		End Property

		''' <summary>
		''' Gets the number of rows in this table.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		''' <summary>
		''' An index outside 0 to Count - 1 throws from the Rows collection.
		''' </summary>
		Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrxStatus
			Get
				Return CType(Me.Rows(index), clsDrxStatus)
			End Get
		End Property

		Public Event xStatusRowChanging As xStatusRowChangeEventHandler
		Public Event xStatusRowChanged As xStatusRowChangeEventHandler
	End Class
#End Region

End Class
#End Region
