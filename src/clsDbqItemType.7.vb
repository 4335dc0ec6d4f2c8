' Reads, deletes and filters rows of qItemType through ADO.NET, and defines the typed table that
' holds them in memory. Callers build SqlParameter objects with the Param helpers, and the
' parameter-taking methods strip the leading "@" from each name to get the column for an
' AND-joined WHERE clause or DataTable filter. Sort text always passes through BuildOrderBy, which
' admits only the two known columns and ASC or DESC. Reads fill the "qItemType" table of the
' caller's DataSet. Deletes either open their own connection from g_strConnectionString or run on
' the caller's connection and transaction. Every failure except a thread abort is rethrown as an
' ApplicationException that wraps the original.
Option Strict On
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbqItemType

	''+ Starting Fill'ItemType' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	''+++ Query template: FillSort+++
	Friend Shared Sub FillSort( _
			ByVal dsDataSet As DataSet, _
			ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
			ByVal lngItemTypeID As Long)

		 ' Loads the rows whose ItemTypeID equals the given value, sorted by the caller's text,
		 ' outside any transaction. The adapter opens a closed connection and closes it again
		 ' afterwards, and it leaves an already open one open, so either state works here.
		 Try
			Const SQL As String = "SELECT [ItemTypeID], [ItemTypeName] " & _
				"FROM [qItemType] " & _
				"WHERE [ItemTypeID] = @ItemTypeID " & _
				"ORDER BY "
			' The constant ends with "ORDER BY ", so the validated list is appended as is; for
			' example "ItemTypeName desc" yields "... ORDER BY [ItemTypeName] DESC". BuildOrderBy
			' runs inside the Try, so a bad sort string comes out as the wrapped
			' ApplicationException.
			Dim strSQL As String = SQL & BuildOrderBy(strOrderBy)

            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
				' The client raises a timeout after 30 seconds, and that error is wrapped like any
				' other failure.
				cmCommand.CommandTimeout = 30
				' Add query parameters and values.
				cmCommand.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)

                Using adapter_qItemType As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
					' Fill adds the result rows to the DataSet table named "qItemType" and creates
					' that table when it is absent. A second call on the same set adds the rows
					' again, unless the table has a primary key, in which case matching rows are
					' refreshed instead.
					adapter_qItemType.Fill(dsDataSet, "qItemType")
				End Using
			End Using
		 Catch ex As Threading.ThreadAbortException
			 ' Thread aborts pass through unwrapped. Every other failure becomes an
			 ' ApplicationException with the table name in its message and the original error as
			 ' its inner exception.
			 Throw
		 Catch ex As Exception
			 Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		 End Try

	End Sub

	''+++ Query template: Fill +++
	Friend Shared Sub Fill( _
                ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction)
		 ' Loads every row of qItemType, with no filter and no sort. When stTransaction is not
		 ' Nothing it must belong to scConnection, and a connection with a pending transaction
		 ' accepts only commands enlisted in it.
		 Try
			 Const SQL As String = "SELECT [ItemTypeID], [ItemTypeName] " & _
				 "FROM [qItemType]"

            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30

                Using adapter_qItemType As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
					adapter_qItemType.Fill(dsDataSet, "qItemType")
				End Using
			End Using
		 Catch ex As Threading.ThreadAbortException
			 Throw
		 Catch ex As Exception
			 Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		 End Try

	End Sub


	''+++ Query template: FillSort+++
	Friend Shared Sub FillSort( _
                ByVal dsDataSet As DataSet, _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction)
		 ' Runs the same unfiltered read with the rows ordered by BuildOrderBy. A Nothing or empty
		 ' strOrderBy throws before any command is created.
		 Try
			 Const SQL As String = "SELECT [ItemTypeID], [ItemTypeName] " & _
				 "FROM [qItemType] " & _
				 "ORDER BY "
			 Dim strSQL As String = SQL & BuildOrderBy(strOrderBy)

            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30

                Using adapter_qItemType As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
					adapter_qItemType.Fill(dsDataSet, "qItemType")
				End Using
			End Using
		 Catch ex As Threading.ThreadAbortException
			 Throw
		 Catch ex As Exception
			 Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		 End Try

	End Sub

	''+++ Query template: Fill +++
	Friend Shared Sub Fill( _
                ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		 ' Builds the WHERE clause from the parameters themselves. Each name without its "@"
		 ' serves as the column name, and the terms are joined with AND.
		 Try
			Dim asColList As New List(Of String)()
			Dim spParam As SqlClient.SqlParameter
			Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] " & _
					"FROM [qItemType]"

			For Each spParam In aspParams
				' The names are checked before any SQL is built, so a name such as "ItemTypeID"
				' without the "@" fails here without reaching the server.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim removes "@" from both ends of the name. For example, ParamItemTypeID(5)
				' together with ParamItemTypeName("Box") gives "[ItemTypeID] = @ItemTypeID AND
				' [ItemTypeName] = @ItemTypeName".
				asColList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' With no parameters the clause is skipped and the whole table is returned, exactly as
			' with the three-argument Fill.
			If asColList.Count > 0 Then
				strSQL &= " WHERE " & Join(asColList.ToArray, " AND ")
			End If
            ' The same parameter objects that named the columns also supply the values, through
            ' AddRange. ADO.NET lets a parameter belong to only one command's collection at a
            ' time, so each call needs fresh parameter objects.
            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				' Add query parameters and values.
				cmCommand.Parameters.AddRange(aspParams)
                Using adapter_qItemType As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
					adapter_qItemType.Fill(dsDataSet, "qItemType")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		 Catch ex As Exception
			 Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		 End Try
	 End Sub

	''+++ Query template: FillSort+++
	Friend Shared Sub FillSort( _
                ByVal dsDataSet As DataSet, _
                ByVal strOrderBy As String, _
                 ByVal scConnection As SqlClient.SqlConnection, _
                 ByVal stTransaction As SqlClient.SqlTransaction, _
                 ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		 ' Joins the parameter-built WHERE clause with the validated sort. The WHERE text is built
		 ' first, so it always comes before the ORDER BY.
		 Try
			Dim asColList As New List(Of String)()
			Dim spParam As SqlClient.SqlParameter
			Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] " & _
					"FROM [qItemType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				asColList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If asColList.Count > 0 Then
				strSQL &= " WHERE " & Join(asColList.ToArray, " AND ")
			End If

			' For example, one ID parameter and the sort text "ItemTypeName" give "... WHERE
			' [ItemTypeID] = @ItemTypeID ORDER BY [ItemTypeName]".
			strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				' Add query parameters and values.
				cmCommand.Parameters.AddRange(aspParams)
                Using adapter_qItemType As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
					adapter_qItemType.Fill(dsDataSet, "qItemType")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		 Catch ex As Exception
			 Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		 End Try
	 End Sub

	''+++ Query template: FillLike +++
	Friend Shared Sub FillLike( _
                ByVal dsDataSet As DataSet, _
                 ByVal scConnection As SqlClient.SqlConnection, _
                 ByVal stTransaction As SqlClient.SqlTransaction, _
                 ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		 ' Works like the parameter Fill but picks the operator by the type of each value: string
		 ' values are compared with LIKE and all other values with =.
		 Try
			Dim asColList As New List(Of String)()
			Dim spParam As SqlClient.SqlParameter
			Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] " & _
					"FROM [qItemType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The choice depends on the runtime type of Value. A string parameter made by
				' ParamItemTypeName therefore also uses LIKE, and it matches only the whole name
				' unless its text contains %, _ or [ patterns. LikeParamItemTypeName supplies the
				' wrapped pattern needed for a contains search.
				If TypeOf spParam.Value Is String Then
					asColList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					asColList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If asColList.Count > 0 Then
				strSQL &= " WHERE " & Join(asColList.ToArray, " AND ")
			End If
            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				' Add query parameters and values.
				cmCommand.Parameters.AddRange(aspParams)
                Using adapter_qItemType As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
					adapter_qItemType.Fill(dsDataSet, "qItemType")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		 Catch ex As Exception
			 Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		 End Try
	 End Sub

	''+++ Query template: FillLikeSort +++
	Friend Shared Sub FillLikeSort( _
			 ByVal dsDataSet As DataSet, _
			 ByVal strOrderBy As String, _
             ByVal scConnection As SqlClient.SqlConnection, _
             ByVal stTransaction As SqlClient.SqlTransaction, _
             ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		 ' Combines FillLike's choice of operator with the sort from BuildOrderBy. For example,
		 ' LikeParamItemTypeName("box") with the sort text "ItemTypeName" gives "... WHERE
		 ' [ItemTypeName] LIKE @ItemTypeName ORDER BY [ItemTypeName]", with the parameter value
		 ' "%box%".
		 Try
			Dim asColList As New List(Of String)()
			Dim spParam As SqlClient.SqlParameter
			Dim strSQL As String = "SELECT [ItemTypeID], [ItemTypeName] " & _
					"FROM [qItemType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					asColList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					asColList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If asColList.Count > 0 Then
				strSQL &= " WHERE " & Join(asColList.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				' Add query parameters and values.
				cmCommand.Parameters.AddRange(aspParams)
                Using adapter_qItemType As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
					adapter_qItemType.Fill(dsDataSet, "qItemType")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		 Catch ex As Exception
			 Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		 End Try
	 End Sub

	''+++ Query template: Fill+++
	Friend Shared Sub Fill( _
			 ByVal dsDataSet As DataSet, _
             ByVal scConnection As SqlClient.SqlConnection, _
             ByVal stTransaction As SqlClient.SqlTransaction, _
			 ByVal lngItemTypeID As Long)

		 ' Reads a single row by its key inside the caller's transaction, and AddWithValue infers
		 ' BigInt from the Long argument. If no row has that ID, Fill adds nothing and no error is
		 ' raised.
		 Try
			Const SQL As String = "SELECT [ItemTypeID], [ItemTypeName] " & _
				"FROM [qItemType] " & _
				"WHERE [ItemTypeID] = @ItemTypeID"

            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				' Add query parameters and values.
				cmCommand.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)

                Using adapter_qItemType As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmCommand)
					adapter_qItemType.Fill(dsDataSet, "qItemType")
				End Using
			End Using
		 Catch ex As Threading.ThreadAbortException
			 Throw
		 Catch ex As Exception
			 Throw New ApplicationException("clsDbqItemType.Fill: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
		 End Try

	End Sub

	''' <summary>
	''' Turns comma-separated sort text into ORDER BY terms. The output contains only the column
	''' names listed here and the words ASC or DESC, never the caller's raw text. For example,
	''' "itemtypename desc, [ItemTypeID]" becomes "[ItemTypeName] DESC, [ItemTypeID]".
	''' </summary>
	Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
		Dim asColumns() As String = {"ItemTypeID", "ItemTypeName"}
		Dim asTerms As New List(Of String)()
		' Nothing is rejected here. An empty string fails further down, because splitting ""
		' yields one empty term with no parts.
		If strOrderBy Is Nothing Then Throw New ApplicationException("Sort order missing.")
		For Each strTerm As String In strOrderBy.Split(","c)
			' Any run of spaces, tabs or line breaks separates the column from the direction. A
			' term with no parts, as after a trailing comma, is rejected, and so is a term with
			' three parts such as "ItemTypeID DESC x".
			Dim asParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			If asParts.Length < 1 OrElse asParts.Length > 2 Then Throw New ApplicationException("Invalid sort term: " & strTerm)
			Dim strColumn As String = asParts(0)
			' Brackets are removed only when something lies between them, so "[]" is kept as it is
			' and then fails the column check.
			If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
				strColumn = strColumn.Substring(1, strColumn.Length - 2)
			End If
			Dim strMatch As String = Nothing
			For Each strKnown As String In asColumns
				' The match ignores case, and the emitted name takes its spelling from asColumns,
				' so "itemtypeid" is written as "[ItemTypeID]".
				If String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase) Then strMatch = strKnown
			Next
			If strMatch Is Nothing Then Throw New ApplicationException("Invalid sort column: " & asParts(0))
			Dim strTermSQL As String = "[" & strMatch & "]"
			If asParts.Length = 2 Then
				' The direction is compared in upper case, so "desc" is accepted and written as
				' "DESC". A term with no direction gets none, and SQL Server then sorts it
				' ascending.
				Dim strDirection As String = asParts(1).ToUpperInvariant()
				If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New ApplicationException("Invalid sort direction: " & asParts(1))
				strTermSQL &= " " & strDirection
			End If
			asTerms.Add(strTermSQL)
		Next
		' The terms keep the caller's order and are joined with ", ".
		Return String.Join(", ", asTerms.ToArray())
	End Function

	''- End Fill'ItemType' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	''+ Starting Delete'ItemType' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	''+++ Query Template: Delete +++
	Friend Shared Sub Delete( _
			 ByVal lngItemTypeID As Long)

		 ' Deletes the row with the given key on a connection of its own, built from
		 ' g_strConnectionString. The Using block closes that connection even when the command
		 ' fails. Deleting a key that does not exist affects zero rows and raises no error.
		 Try
			Const SQL As String = "DELETE FROM [qItemType] " & _
			 "WHERE [ItemTypeID] = @ItemTypeID"

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)

				scConnection.Open()
                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQL, scConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)
					cmCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		 Catch ex As Threading.ThreadAbortException
			 Throw
		 Catch ex As Exception
			 Throw New ApplicationException("clsDbqItemType.Delete: Error deleting data from table ""qItemType"": " & ex.Message, ex)
		 End Try

	End Sub

	''+++ Query Template: Delete+++
	Friend Shared Sub Delete( _
			 ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		 ' Deletes the rows that match all the given column = value pairs, on a connection of its
		 ' own. The WHERE clause is built the same way as in the parameter Fill.
		 Try
			Dim asColList As New List(Of String)()
			Dim spParam As SqlClient.SqlParameter
			Dim strSQL As String = "DELETE FROM [qItemType]"

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(g_strConnectionString)

				scConnection.Open()

				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					asColList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				Next

				' With no parameters no WHERE clause is added, and the statement removes every row
				' of qItemType.
				If asColList.Count > 0 Then
					strSQL &= " WHERE " & Join(asColList.ToArray, " AND ")
				End If

                Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)
					cmCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		 Catch ex As Threading.ThreadAbortException
			 Throw
		 Catch ex As Exception
			 Throw New ApplicationException("clsDbqItemType.Delete: Error deleting data from table ""qItemType"": " & ex.Message, ex)
		 End Try
	 End Sub

	''+++ Query Template: Delete ++ 
	Friend Shared Sub Delete( _
             ByVal scConnection As SqlClient.SqlConnection, _
             ByVal lngItemTypeID As Long)

		 ' Uses the caller's connection, which must already be open because ExecuteNonQuery does
		 ' not open it. The connection stays open afterwards.
		 Try

			Const SQL As String = "DELETE FROM [qItemType] " & _
			 "WHERE [ItemTypeID] = @ItemTypeID"

            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQL, scConnection)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)
				cmCommand.ExecuteNonQuery()
			End Using
		 Catch ex As Threading.ThreadAbortException
			 Throw
		 Catch ex As Exception
			 Throw New ApplicationException("clsDbqItemType.Delete: Error deleting data from table ""qItemType"": " & ex.Message, ex)
		 End Try

	End Sub

	''+++ Query Template: Delete++
	Friend Shared Sub Delete( _
			 ByVal scConnection As SqlClient.SqlConnection, _
			 ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		 ' Runs the parameter-built delete on the caller's open connection. As with the other
		 ' parameter delete, an empty parameter list removes every row.
		 Try
			Dim asColList As New List(Of String)()
			Dim spParam As SqlClient.SqlParameter
			Dim strSQL As String = "DELETE FROM [qItemType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				asColList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If asColList.Count > 0 Then
				strSQL &= " WHERE " & Join(asColList.ToArray, " AND ")
			End If

            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				cmCommand.ExecuteNonQuery()
			End Using
		 Catch ex As Threading.ThreadAbortException
			 Throw
		 Catch ex As Exception
			 Throw New ApplicationException("clsDbqItemType.Delete: Error deleting data from table ""qItemType"": " & ex.Message, ex)
		 End Try
	 End Sub


	''+++ Query Template: Delete ++ 
	Friend Shared Sub Delete( _
             ByVal scConnection As SqlClient.SqlConnection, _
             ByVal stTransaction As SqlClient.SqlTransaction, _
             ByVal lngItemTypeID As Long)

		 ' Runs the key delete inside the caller's transaction, so the removal is undone if that
		 ' transaction rolls back. stTransaction must belong to scConnection.
		 Try

			Const SQL As String = "DELETE FROM [qItemType] " & _
			 "WHERE [ItemTypeID] = @ItemTypeID"

            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)
				cmCommand.ExecuteNonQuery()
			End Using
		 Catch ex As Threading.ThreadAbortException
			 Throw
		 Catch ex As Exception
			 Throw New ApplicationException("clsDbqItemType.Delete: Error deleting data from table ""qItemType"": " & ex.Message, ex)
		 End Try

	End Sub

	''+++ Query Template: Delete++
	Friend Shared Sub Delete( _
			 ByVal scConnection As SqlClient.SqlConnection, _
             ByVal stTransaction As SqlClient.SqlTransaction, _
			 ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		 ' Runs the parameter-built delete inside the caller's transaction, with the same rules
		 ' for parameter names and for an empty list.
		 Try
			Dim asColList As New List(Of String)()
			Dim spParam As SqlClient.SqlParameter
			Dim strSQL As String = "DELETE FROM [qItemType]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				asColList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If asColList.Count > 0 Then
				strSQL &= " WHERE " & Join(asColList.ToArray, " AND ")
			End If

            Using cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				cmCommand.ExecuteNonQuery()
			End Using
		 Catch ex As Threading.ThreadAbortException
			 Throw
		 Catch ex As Exception
			 Throw New ApplicationException("clsDbqItemType.Delete: Error deleting data from table ""qItemType"": " & ex.Message, ex)
		 End Try
	 End Sub

	''- End Delete'ItemType' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	''+ Starting Filter'ItemType' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

	Friend Shared Function LookupDataRowFromTable( _
			ByVal dtTable As clsDtqItemType, _
			ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrqItemType

		' Searches a table already loaded in memory instead of the database. Each parameter
		' becomes one DataTable expression term, and the method returns the first matching row, or
		' Nothing when no row matches.
		Dim aasColList As New List(Of String)()

		Try
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The order of the type tests matters. Strings are tested before IsNumeric so that
				' text such as "12" stays quoted, and Boolean is tested first because IsNumeric
				' also accepts Boolean values.
				If TypeOf (spParam.Value) Is String Then
					' Single quotes are doubled to fit the expression syntax; for example, the
					' value it's becomes ItemTypeName = 'it''s'.
					aasColList.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf (spParam.Value) Is Boolean Then
					aasColList.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CType(spParam.Value, Boolean)))
				ElseIf TypeOf (spParam.Value) Is DateTime Then
					' Dates are written between # marks in the invariant month-first form, so the
					' expression parses the same way under any thread culture.
					aasColList.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' The invariant number format keeps "." as the decimal separator, so 1.5 is
					' written as 1.5 and never as 1,5.
					aasColList.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf (spParam.Value) Is Guid Then
					aasColList.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, Guid).ToString & "'")
				Else
					' Any other value type stops the lookup with this error, and the Catch below
					' then wraps it.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next
			' The terms are joined with AND. With no parameters the filter is empty, Select
			' returns every row, and the first of those rows comes back.
			Dim adrEntries() As clsDrqItemType = CType(dtTable.Select(String.Join(" AND ", aasColList.ToArray)), clsDrqItemType())
			If (adrEntries IsNot Nothing) AndAlso (adrEntries.Length > 0) Then
				Return adrEntries(0)
			End If
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.LookupDataRowFromTable: Error filtering data in table ""qItemType"": " & ex.Message, ex)
		End Try
		Return Nothing
	End Function

	Friend Shared Function LookupDataTableFromTable( _
			ByVal dtTable As clsDtqItemType, _
			ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqItemType
		' Builds the same expression as LookupDataRowFromTable but copies every matching row into
		' a new clsDtqItemType, leaving the source table unchanged. When nothing matches, the new
		' table is returned empty.
		Dim adtValue As clsDtqItemType = Nothing
		Dim aasColList As New List(Of String)()

		Try
			adtValue = New clsDtqItemType()
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					aasColList.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf (spParam.Value) Is Boolean Then
					aasColList.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CType(spParam.Value, Boolean)))
				ElseIf TypeOf (spParam.Value) Is DateTime Then
					aasColList.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					aasColList.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf (spParam.Value) Is Guid Then
					aasColList.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, Guid).ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			Dim adrFiltered() As clsDrqItemType = CType(dtTable.Select(String.Join(" AND ", aasColList.ToArray)), clsDrqItemType())
			If (adrFiltered IsNot Nothing) Then
				For Each drEntry As clsDrqItemType In adrFiltered
					' ImportRow copies the row's values and row state into adtValue and does not
					' move the row, because a row can belong to only one table.
					adtValue.ImportRow(drEntry)
				Next
			End If
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqItemType.LookupDataTableFromTable: Error filtering data in table ""qItemType"": " & ex.Message, ex)
		End Try
		Return adtValue
	End Function

	''- End Filter'ItemType' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

	''+ Starting Prim Key Parameters'ItemType' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Friend Shared Function ParamItemTypeID(ByVal lngItemTypeID As Long) As SqlClient.SqlParameter
		' BigInt matches the Long key. The query methods strip the "@" from "@ItemTypeID" to get
		' the column [ItemTypeID], and the in-memory lookups strip it to get ItemTypeID.
		Return New SqlClient.SqlParameter() With {.ParameterName = "@ItemTypeID", .SqlDbType = SqlDbType.BigInt, .Value = lngItemTypeID}
	End Function
	''- End Prim Key Parameters'ItemType' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


	''+ Starting App Parameter Creation'ItemType' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

	Friend Shared Function ParamItemTypeName(ByVal strItemTypeName As String) As SqlClient.SqlParameter
		' VarChar is set with no Size, so the size is taken from the value. When passed to
		' FillLike, this value is used as a LIKE pattern unchanged.
		Return New SqlClient.SqlParameter() With {.ParameterName = "@ItemTypeName", .SqlDbType = SqlDbType.VarChar, .Value = strItemTypeName}
	End Function

	''- End App Parameter Creation'ItemType' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

	Friend Shared Function LikeParamItemTypeName(ByVal strItemTypeName As String) As SqlClient.SqlParameter
		' Wraps the text for a contains match and brackets each literal percent sign, underscore
		' and opening bracket. For example, "50%" becomes "%50[%]%".
		Return New SqlClient.SqlParameter() With {.ParameterName = "@ItemTypeName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strItemTypeName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function


	''+ Table Column Definitions for 'ItemType' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Partial Friend Class clsDtqItemType
		Inherits System.Data.TypedTableBase(Of clsDrqItemType)

		Private m_dcItemTypeID As DataColumn
		Private m_dcItemTypeName As DataColumn

		''' <summary>
		''' The table name "qItemType" is the same name the Fill methods give the adapter, so filled
		''' rows go into this table when a DataSet holds it. BeginInit and EndInit bracket InitClass
		''' so that the setup counts as a single initialization.
		''' </summary>
		Public Sub New()
			MyBase.New()
			Me.TableName = "qItemType"
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()

		End Sub

		''' <summary>
		''' Copies the settings of an untyped table. CaseSensitive, Locale and Namespace are set
		''' only when they differ from the source's DataSet, and the rest are left unset. The source
		''' must belong to a DataSet, because table.DataSet is read without a check.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New()
			Me.TableName = table.TableName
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
		''' The base constructor restores the table from serialized data, and InitVars then runs in
		''' place of InitClass.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub

		Public ReadOnly Property ItemTypeIDColumn() As DataColumn
			Get
				Return m_dcItemTypeID
			End Get
		End Property

		Public ReadOnly Property ItemTypeNameColumn() As DataColumn
			Get
				Return m_dcItemTypeName
			End Get
		End Property

		''' <summary>
		''' Counts all rows, including rows marked deleted, because Rows keeps them until the
		''' changes are accepted.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		''' <summary>
		''' Indexes Rows directly, so an index outside 0 to Count - 1 throws. The cast assumes that
		''' every row is a clsDrqItemType.
		''' </summary>
		Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrqItemType
			Get
				Return CType(Me.Rows(index), clsDrqItemType)
			End Get
		End Property

		Public Event qItemTypeRowChanging As qItemTypeRowChangeEventHandler

		Public Event qItemTypeRowChanged As qItemTypeRowChangeEventHandler

		Public Event qItemTypeRowDeleting As qItemTypeRowChangeEventHandler

		Public Event qItemTypeRowDeleted As qItemTypeRowChangeEventHandler

	End Class
	''- End Table Column Definitions for 'ItemType' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
 End Class
