' Reads rows of the [xAttachment] table with ADO.NET and hands them back as data sets. Every
' method selects the same four columns. Most methods also add a WHERE clause built from the names
' of the SqlParameters passed in, and some add a caller-supplied ORDER BY text. The GetDataSet and
' GetRecord functions run on the caller's connection and transaction and return a new
' clsDsxAttachment. Most Fill subs load into a caller's DataSet over their own connection, opened
' from mdlDeclarations.g_strConnectionString with no transaction; one overload uses a caller's
' connection instead. Every failure except a thread abort comes out as an ApplicationException
' that names the method and keeps the original exception as InnerException.
Option Explicit On
Option Strict On

Imports Infragistics.Win.UltraWinGrid


Partial Friend NotInheritable Class clsDbxAttachment


#Region " Public Subroutines "







	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxAttachment
		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim strParams As New Generic.List(Of String)
			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

			' Each parameter name must also be a real column of xAttachment, because it becomes
			' the bracketed column name. An unknown name fails only when SQL Server runs the
			' statement, and the Catch below then wraps that error.
			For Each spParam In aspParams
				' This check runs inside the Try, so this ApplicationException reaches the caller
				' wrapped inside the outer one raised by the Catch.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Trim strips '@' from both ends of the name, so "@AttachmentID" yields the column
				' text "[AttachmentID] = @AttachmentID".
				strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If strParams.Count > 0 Then
				' All conditions are joined with AND; these overloads offer no way to OR two
				' filters.
				strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")
			End If


			' stTransaction may be Nothing. When it is given, it must belong to scConnection,
			' otherwise executing the command throws.
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				' The timeout is in seconds. A query still running after 30 seconds raises a
				' SqlException, which the Catch wraps like any other failure.
				scCommand.CommandTimeout = 30
				' The same parameter objects that named the columns also supply the values. A
				' SqlParameter can sit in only one SqlParameterCollection at a time, so callers
				' should build fresh parameter objects for each call.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsxAttachment
					' Rows go into the data set's "xAttachment" table. A filter that matches
					' nothing still returns a data set, just with zero rows in that table.
					sdaAdapter.Fill(dsDataSet, "xAttachment")

					Return dsDataSet
				End Using

			End Using


		Catch ex As Threading.ThreadAbortException
			' A ThreadAbortException is passed on unchanged rather than wrapped, so the abort
			' keeps its own type.
			Throw
		Catch ex As Exception
			' The message prefix plus the original message gives one readable line, and the
			' original exception stays reachable through InnerException.
			Throw New ApplicationException("clsDbxAttachment.GetDataSet: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Uses the same equality filter as the ParamArray GetDataSet, with the caller's ORDER BY text
	''' appended after the WHERE clause.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxAttachment
		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim strParams As New Generic.List(Of String)
			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If strParams.Count > 0 Then
				strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")
			End If
			' strOrderBy goes into the SQL as text, not as a parameter, so it must be a valid
			' ORDER BY list such as "[AttachmentFileName], [AttachmentID] DESC". An empty string
			' leaves out ORDER BY.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy


			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsxAttachment
					sdaAdapter.Fill(dsDataSet, "xAttachment")

					Return dsDataSet
				End Using

			End Using


		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataSet: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Function
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxAttachment
		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim strParams As New Generic.List(Of String)
			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' The test checks the runtime type of Value, not the parameter's SqlDbType. A
				' Value of Nothing or DBNull is not a String, so it keeps "=".
				If TypeOf (spParam.Value) Is String Then
					strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If strParams.Count > 0 Then
				strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")
			End If


			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsxAttachment
					sdaAdapter.Fill(dsDataSet, "xAttachment")

					Return dsDataSet
				End Using

			End Using


		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataSet: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Combines the LIKE-or-equals filter of GetDataSetLike with the ORDER BY handling of
	''' GetDataSetSort.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxAttachment
		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim strParams As New Generic.List(Of String)
			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf (spParam.Value) Is String Then
					strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If strParams.Count > 0 Then
				strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")
			End If
			' A strOrderBy that is Nothing or only whitespace is treated the same way as an empty
			' one.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy


			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsxAttachment
					sdaAdapter.Fill(dsDataSet, "xAttachment")

					Return dsDataSet
				End Using

			End Using


		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataSet: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Function

#End Region


#Region " Public Function Prototypes "




	''' <summary>
	''' Returns the rows whose [AttachmentID] equals the given value. An ID with no matching row
	''' gives an empty xAttachment table rather than an error.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngAttachmentID As Long) As clsDsxAttachment
		Try

			Dim strSQL As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID"


			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
				scCommand.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsxAttachment
					sdaAdapter.Fill(dsDataSet, "xAttachment")

					Return dsDataSet
				End Using

			End Using


		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.GetDataSet: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Runs the same query as the Long overload of GetDataSet; only the method name in the error
	''' message differs.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngAttachmentID As Long) As clsDsxAttachment
		Try

			Dim strSQL As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID"


			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsxAttachment
					sdaAdapter.Fill(dsDataSet, "xAttachment")

					Return dsDataSet
				End Using

			End Using


		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.GetRecord: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Builds the same equality filter as the ParamArray GetDataSet. Nothing limits the result to
	''' one row, so a filter that matches several rows returns all of them.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxAttachment
		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim strParams As New Generic.List(Of String)
			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If strParams.Count > 0 Then
				strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")
			End If


			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsxAttachment
					sdaAdapter.Fill(dsDataSet, "xAttachment")

					Return dsDataSet
				End Using

			End Using


		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.GetRecord: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Uses the same LIKE-for-strings, equals-for-everything-else rule as GetDataSetLike, with
	''' GetRecord in the error text.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsxAttachment
		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim strParams As New Generic.List(Of String)
			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf (spParam.Value) Is String Then
					strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If strParams.Count > 0 Then
				strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")
			End If


			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsxAttachment
					sdaAdapter.Fill(dsDataSet, "xAttachment")

					Return dsDataSet
				End Using

			End Using


		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.GetRecord: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Function

#End Region


#Region " Public Overloaded Subroutine Prototypes "


	''' <summary>
	''' Loads the whole table into the caller's DataSet over a private connection with no
	''' transaction. Rows are added to any existing "xAttachment" table. If that table has a primary
	''' key, incoming rows with a matching key overwrite the existing ones; without a key, each
	''' repeated call appends duplicates.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As Data.DataSet)
		Try

			Dim strSQL As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

			Using conConnection As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
				' The connection is opened here and closed explicitly below. If Fill throws, the
				' Using block still closes and disposes the connection.
				conConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, conConnection)

					scCommand.CommandTimeout = 30

					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaAdapter.Fill(dsDataSet, "xAttachment")
					End Using

				End Using

				conConnection.Close()
			End Using


		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Loads the whole table with an optional ORDER BY; the If operator adds nothing when
	''' strOrderBy is Nothing or blank.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As Data.DataSet, ByVal strOrderBy As String)
		Try

			Dim strSQL As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using conConnection As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
				conConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, conConnection)

					scCommand.CommandTimeout = 30

					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaAdapter.Fill(dsDataSet, "xAttachment")
					End Using

				End Using

				conConnection.Close()
			End Using


		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Builds the WHERE clause the same way as the ParamArray GetDataSet, but runs it on a
	''' connection this method opens itself.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As Data.DataSet, ByVal ParamArray aspParams As SqlClient.SqlParameter())
		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim strParams As New Generic.List(Of String)
			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If strParams.Count > 0 Then
				strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")
			End If

			Using conConnection As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
				conConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, conConnection)

					scCommand.CommandTimeout = 30
					' This command is disposed at the end of the Using, but the parameters it
					' received cannot be added to another command's collection.
					scCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaAdapter.Fill(dsDataSet, "xAttachment")
					End Using

				End Using

				conConnection.Close()
			End Using


		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Applies the equality filter first and then the optional ORDER BY, on a private connection.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As Data.DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter())
		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim strParams As New Generic.List(Of String)
			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If strParams.Count > 0 Then
				strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")
			End If
			' ORDER BY must follow the WHERE clause in SQL, so this append has to come after the
			' filter is joined on.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			Using conConnection As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
				conConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, conConnection)

					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaAdapter.Fill(dsDataSet, "xAttachment")
					End Using

				End Using

				conConnection.Close()
			End Using


		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Applies the LIKE rule for String values from GetDataSetLike and loads the rows into the
	''' caller's DataSet over its own connection.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As Data.DataSet, ByVal ParamArray aspParams As SqlClient.SqlParameter())
		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim strParams As New Generic.List(Of String)
			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf (spParam.Value) Is String Then
					strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If strParams.Count > 0 Then
				strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")
			End If

			Using conConnection As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
				conConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, conConnection)

					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaAdapter.Fill(dsDataSet, "xAttachment")
					End Using

				End Using

				conConnection.Close()
			End Using


		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Applies the LIKE filter and the optional ORDER BY, then loads the rows into the caller's
	''' DataSet over a private connection.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As Data.DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter())
		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim strParams As New Generic.List(Of String)
			strSQL = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf (spParam.Value) Is String Then
					strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If strParams.Count > 0 Then
				strSQL &= " WHERE " & Join(strParams.ToArray, " AND ")
			End If
			' The order text is appended after the WHERE clause, so a sort on a column such as
			' [AttachmentFileName] applies only to the rows that passed the filter.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

			Using conConnection As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
				conConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, conConnection)

					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaAdapter.Fill(dsDataSet, "xAttachment")
					End Using

				End Using

				conConnection.Close()
			End Using


		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Sub

#End Region


#Region " Public Overloaded Function Prototypes "


	''' <summary>
	''' Loads the rows for a single AttachmentID over a private connection. Calling it again for the
	''' same ID follows the primary-key or duplicate rule described for Fill above.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As Data.DataSet, ByVal lngAttachmentID As Long)
		Try

			Dim strSQL As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID"

			Using conConnection As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
				conConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, conConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)

					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaAdapter.Fill(dsDataSet, "xAttachment")
					End Using

				End Using

				conConnection.Close()
			End Using


		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Puts the ORDER BY after the WHERE on [AttachmentID]. The sort only changes the result when
	''' more than one row carries that ID.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As Data.DataSet, ByVal strOrderBy As String, ByVal lngAttachmentID As Long)
		Try

			Dim strSQL As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

			Using conConnection As New SqlClient.SqlConnection(mdlDeclarations.g_strConnectionString)
				conConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, conConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)

					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaAdapter.Fill(dsDataSet, "xAttachment")
					End Using

				End Using

				conConnection.Close()
			End Using


		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Sub


#End Region


#Region " Public Overloaded Subroutines "


	''' <summary>
	''' Uses the caller's connection without a transaction and leaves the connection in the state it
	''' was in. If the connection has a pending local transaction, SqlCommand refuses to run a
	''' command whose Transaction is not set, so this overload cannot be used on such a connection.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As Data.DataSet, ByVal scConnection As SqlClient.SqlConnection)
		Try

			Dim strSQL As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' No parameters are added here, so the unfiltered SELECT runs and the whole
					' table is loaded.
					sdaAdapter.Fill(dsDataSet, "xAttachment")
				End Using

			End Using


		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.Fill: Error retrieving data from table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Sub

#End Region


End Class
