' Reads the xSalutation table's SalutationID and SalutationName columns into the typed containers
' clsDtxSalutation, clsDsxSalutation or clsDrxSalutation. Each query function builds one SELECT,
' runs it on the caller's connection through a SqlDataAdapter and returns the filled result. Where
' there is a filter, it comes either from a Long key bound as @SalutationID or from a ParamArray
' of SqlParameter objects whose names, minus the '@', become column names joined with AND; the
' Like variants compare String values with LIKE and every other value with =. Any sort text passes
' through FormatOrderBy, which rebuilds it from the two known column names and ASC or DESC. Every
' query function allows 30 seconds, rethrows a thread abort unchanged, and wraps any other error
' in an ApplicationException that keeps the original as InnerException.
Partial Friend NotInheritable Class clsDbxSalutation

#Region " Public Get Methods "

#Region " Get DataTableLike List by SortOrder and Parameter "

	Friend Shared Function GetDataTableLikeSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlClient.SqlConnection, _
		ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxSalutation

		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
				" FROM [xSalutation]"

			For Each spParam In aspParams
				' Each name must start with '@' because the same text serves as the SQL
				' placeholder and, once stripped, as the column name. The exception thrown here
				' falls into the general Catch below and reaches the caller wrapped.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Only String values are compared with LIKE, so any wildcard such as % or _ must
				' already be in the value. Numbers, dates, Nothing and DBNull all take the =
				' branch.
				If TypeOf spParam.Value Is String Then
					' Trim removes every leading and trailing '@', so "@SalutationName" becomes
					' the column [SalutationName] while the placeholder keeps its '@'.
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			' Without parameters no WHERE is added and every row is read. With several parameters
			' the conditions are joined by AND, so a row must satisfy all of them.
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' FormatOrderBy runs inside the Try, so a bad sort clause surfaces as the wrapped
			' ApplicationException, with its own message appended.
			strSQL &= " ORDER BY " & FormatOrderBy(strOrderBy)

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				' Thirty seconds, the same as SqlCommand's default, set explicitly on every query
				' in this class.
				scCommand.CommandTimeout = 30
				' The caller's SqlParameter objects themselves are attached. ADO.NET rejects a
				' parameter that already belongs to another command's collection, so each call
				' needs its own parameter instances.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' The new table is assigned to the function name before Fill, so Fill loads
					' rows into the very object that is returned; if Fill throws, the caller gets
					' the wrapped exception instead.
					GetDataTableLikeSort = New clsDtxSalutation
					sdaAdapter.Fill(GetDataTableLikeSort)
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			' The original exception is kept as InnerException and its message is appended, so the
			' server's error text is visible at the top level.
			Throw New ApplicationException("clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " Get DataTable "

	''' <summary>Retrieve data from table "xSalutation"</summary>
	''' <param name="scConnection">Must be an open and usable connection for the calling routine.</param>
	''' <returns>Table</returns>
	''' <remarks>Primary Key(s):
	''' <para>Integer - <see cref="SalutationID"/></para>
	''' </remarks>
	Friend Shared Function GetDataTable( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal lngSalutationID As Long) As clsDtxSalutation

		' Loads the rows whose SalutationID equals lngSalutationID into a new clsDtxSalutation.
		' When no row matches, the table comes back empty rather than Nothing.
		Try
			Dim strSQL As String

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
			  " FROM [xSalutation]" & _
			  " WHERE [SalutationID] = @SalutationID"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the .NET Long, so @SalutationID is sent as
				' a bigint.
				scCommand.Parameters.AddWithValue("@SalutationID", lngSalutationID)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					GetDataTable = New clsDtxSalutation
					sdaAdapter.Fill(GetDataTable)
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " Get DataTable by SortOrder "

	' Sort clause should refer to columns as [<column name>]

	''' <summary>Retrieve data from table "xSalutation"</summary>
	''' <param name="strOrderBy">Order by clause ("[Column1] [Ascending/Descending], [Column2] [Ascending/Descending]...)</param>
	''' <param name="scConnection">Must be an open and usable connection for the calling routine.</param>
	''' <returns>Table</returns>
	''' <remarks>Primary Key(s):
	''' <para>Integer - <see cref="SalutationID"/></para>
	''' </remarks>
	Friend Shared Function GetDataTableSort( _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal lngSalutationID As Long) As clsDtxSalutation

		' Performs the same key lookup as the unsorted table version, with the FormatOrderBy
		' clause placed after the WHERE; an invalid clause fails before any query is sent.
		Try
			Dim strSQL As String

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
			  " FROM [xSalutation]" & _
			  " WHERE [SalutationID] = @SalutationID" & _
			  " ORDER BY " & FormatOrderBy(strOrderBy)

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@SalutationID", lngSalutationID)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					GetDataTableSort = New clsDtxSalutation
					sdaAdapter.Fill(GetDataTableSort)
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxSalutation.GetDataTable: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " Get DataSet, All Records, Unsorted, No Parameters "

	''' <summary>Retrieve data from table "xSalutation"</summary>
	''' <param name="scConnection">Must be an open and usable connection for the calling routine.</param>
	''' <returns>Dataset</returns>
	''' <remarks>Primary Key(s):
	''' <para>Integer - <see cref="SalutationID"/></para>
	''' </remarks>
	Friend Shared Function GetDataSet( _
	  ByVal scConnection As SqlClient.SqlConnection) As clsDsxSalutation

		' Reads the entire table with neither WHERE nor ORDER BY, so the row order is whatever the
		' server returns.
		Try
			Dim strSQL As String

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
			  " FROM [xSalutation]"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				' If the connection is closed, Fill opens it for the query and closes it again; an
				' open connection is left open.
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					GetDataSet = New clsDsxSalutation
					' Naming the source table "xSalutation" makes Fill load the rows into the
					' DataSet table of that name, creating the table if the dataset does not
					' already hold one.
					sdaAdapter.Fill(GetDataSet, "xSalutation")
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " Get DataSet, All Records, Sorted, No Parameters "

	' Sort clause should refer to columns as [<column name>]

	''' <summary>Retrieve data from table "xSalutation"</summary>
	''' <param name="strOrderBy">Order by clause ("[Column1] [Ascending/Descending], [Column2] [Ascending/Descending]...)</param>
	''' <param name="scConnection">Must be an open and usable connection for the calling routine.</param>
	''' <returns>Dataset</returns>
	''' <remarks>Primary Key(s):
	''' <para>Integer - <see cref="SalutationID"/></para>
	''' </remarks>
	Friend Shared Function GetDataSetSort( _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As SqlClient.SqlConnection) As clsDsxSalutation

		' Reads the whole table sorted. For example, strOrderBy "[SalutationName]" gives ORDER BY
		' [SalutationName], which is ascending by SQL default.
		Try
			Dim strSQL As String

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
			  " FROM [xSalutation]" & _
			  " ORDER BY " & FormatOrderBy(strOrderBy)

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					GetDataSetSort = New clsDsxSalutation
					sdaAdapter.Fill(GetDataSetSort, "xSalutation")
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " Get DataSet, Multiple Records with Parameters "

	''' <summary>Retrieve data from table "xSalutation"</summary>
	''' <param name="scConnection">Must be an open and usable connection for the calling routine.</param>
	''' <returns>Dataset</returns>
	''' <remarks>Primary Key(s):
	''' <para>Integer - <see cref="SalutationID"/></para>
	''' </remarks>
	Friend Shared Function GetDataSet( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxSalutation

		' Filters by equality only: each parameter becomes [column] = @name whatever its value
		' type, so String values must match exactly, unlike in the Like variants.
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
			  " FROM [xSalutation]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' For example, @SalutationID = 3 and @SalutationName = "Mrs" give WHERE
				' [SalutationID] = @SalutationID AND [SalutationName] = @SalutationName.
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					GetDataSet = New clsDsxSalutation
					sdaAdapter.Fill(GetDataSet, "xSalutation")
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " Get DataSet, Multiple Records, Sorted, with Parameters "

	' Sort clause should refer to columns as [<column name>]

	''' <summary>Retrieve data from table "xSalutation"</summary>
	''' <param name="strOrderBy">Order by clause ("[Column1] [Ascending/Descending], [Column2] [Ascending/Descending]...)</param>
	''' <param name="scConnection">Must be an open and usable connection for the calling routine.</param>
	''' <returns>Dataset</returns>
	''' <remarks>Primary Key(s):
	''' <para>Integer - <see cref="SalutationID"/></para>
	''' </remarks>
	Friend Shared Function GetDataSetSort( _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxSalutation

		' Combines the equality filter with an ORDER BY. The parameters are checked before the
		' sort clause, so a bad parameter name is reported first.
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
			  " FROM [xSalutation]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			strSQL &= " ORDER BY " & FormatOrderBy(strOrderBy)

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					GetDataSetSort = New clsDsxSalutation
					sdaAdapter.Fill(GetDataSetSort, "xSalutation")
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " Get DataSet including SearchKey(s), with Parameters "

	''' <summary>Retrieve data from table "xSalutation"</summary>
	''' <param name="scConnection">Must be an open and usable connection for the calling routine.</param>
	''' <returns>Dataset</returns>
	''' <remarks>Primary Key(s):
	''' <para>Integer - <see cref="SalutationID"/></para>
	''' </remarks>
	Friend Shared Function GetDataSetLike( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxSalutation

		' String values become LIKE patterns, so a value such as "M%" returns every row whose name
		' starts with M, while non-String values still need an exact match.
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
			  " FROM [xSalutation]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					GetDataSetLike = New clsDsxSalutation
					sdaAdapter.Fill(GetDataSetLike, "xSalutation")
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " Get DataSet including SearchKey(s), Sorted, with Parameters "

	' Sort clause should refer to columns as [<column name>]

	''' <summary>Retrieve data from table "xSalutation"</summary>
	''' <param name="strOrderBy">Order by clause ("[Column1] [Ascending/Descending], [Column2] [Ascending/Descending]...)</param>
	''' <param name="scConnection">Must be an open and usable connection for the calling routine.</param>
	''' <returns>Dataset</returns>
	''' <remarks>Primary Key(s):
	''' <para>Integer - <see cref="SalutationID"/></para>
	''' </remarks>
	Friend Shared Function GetDataSetLikeSort( _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxSalutation

		' Applies the LIKE-capable filter and then the validated ORDER BY; with no parameters it
		' sends the same SQL as the unfiltered sorted dataset query.
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
			  " FROM [xSalutation]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			strSQL &= " ORDER BY " & FormatOrderBy(strOrderBy)

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					GetDataSetLikeSort = New clsDsxSalutation
					sdaAdapter.Fill(GetDataSetLikeSort, "xSalutation")
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " Get DataSet, Single Record, Unsorted "

	''' <summary>Retrieve data from table "xSalutation"</summary>
	''' <param name="scConnection">Must be an open and usable connection for the calling routine.</param>
	''' <returns>Dataset</returns>
	''' <remarks>Primary Key(s):
	''' <para>Integer - <see cref="SalutationID"/></para>
	''' </remarks>
	Friend Shared Function GetDataSet( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal lngSalutationID As Long) As clsDsxSalutation

		' Fetches the rows for one SalutationID into the dataset table named xSalutation. A
		' missing key yields an empty table, not an exception.
		Try
			Dim strSQL As String

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
			  " FROM [xSalutation]" & _
			  " WHERE [SalutationID] = @SalutationID"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@SalutationID", lngSalutationID)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					GetDataSet = New clsDsxSalutation
					sdaAdapter.Fill(GetDataSet, "xSalutation")
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " Get DataSet, Single Record, Sorted with Parameters "

	' Sort clause should refer to columns as [<column name>]

	''' <summary>Retrieve data from table "xSalutation"</summary>
	''' <param name="strOrderBy">Order by clause ("[Column1] [Ascending/Descending], [Column2] [Ascending/Descending]...)</param>
	''' <param name="scConnection">Must be an open and usable connection for the calling routine.</param>
	''' <returns>Dataset</returns>
	''' <remarks>Primary Key(s):
	''' <para>Integer - <see cref="SalutationID"/></para>
	''' </remarks>
	Friend Shared Function GetDataSetSort( _
	  ByVal strOrderBy As String, _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal lngSalutationID As Long) As clsDsxSalutation

		' The sort clause is still required and validated here, even though the WHERE makes every
		' returned row share the same SalutationID.
		Try
			Dim strSQL As String

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
			  " FROM [xSalutation]" & _
			  " WHERE [SalutationID] = @SalutationID" & _
			  " ORDER BY " & FormatOrderBy(strOrderBy)

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@SalutationID", lngSalutationID)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					GetDataSetSort = New clsDsxSalutation
					sdaAdapter.Fill(GetDataSetSort, "xSalutation")
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxSalutation.GetDataSet: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " Get DataSet Single Record, with primary key(s) as Parameter(s) "

	''' <summary>Retrieve data from table "xSalutation"</summary>
	''' <param name="scConnection">Must be an open and usable connection for the calling routine.</param>
	''' <returns>Dataset</returns>
	''' <remarks>Primary Key(s):
	''' <para>Integer - <see cref="SalutationID"/></para>
	''' </remarks>
	Friend Shared Function GetRecord( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal lngSalutationID As Long) As clsDsxSalutation

		' Sends the same SQL and key parameter as the single-key dataset query and returns the
		' rows in a new clsDsxSalutation.
		Try
			Dim strSQL As String

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
			  " FROM [xSalutation]" & _
			  " WHERE [SalutationID] = @SalutationID"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@SalutationID", lngSalutationID)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					GetRecord = New clsDsxSalutation
					sdaAdapter.Fill(GetRecord, "xSalutation")
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxSalutation.GetRecord: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " Get DataSet, Multiple Records with Parameters "

	''' <summary>Retrieve data from table "xSalutation"</summary>
	''' <param name="scConnection">Must be an open and usable connection for the calling routine.</param>
	''' <returns>Dataset</returns>
	''' <remarks>Primary Key(s):
	''' <para>Integer - <see cref="SalutationID"/></para>
	''' </remarks>
	Friend Shared Function GetRecord( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxSalutation

		' Uses the equality filter of the parameterised dataset query; nothing limits the result
		' to one row, so every matching row is loaded.
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
			  " FROM [xSalutation]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					GetRecord = New clsDsxSalutation
					sdaAdapter.Fill(GetRecord, "xSalutation")
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxSalutation.GetRecord: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " Get DataSet including SearchKey(s), with Parameters "

	''' <summary>Retrieve data from table "xSalutation"</summary>
	''' <param name="scConnection">Must be an open and usable connection for the calling routine.</param>
	''' <returns>Dataset</returns>
	''' <remarks>Primary Key(s):
	''' <para>Integer - <see cref="SalutationID"/></para>
	''' </remarks>
	Friend Shared Function GetRecordLike( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxSalutation

		' Compares String parameters with LIKE and all others with =, and loads every matching
		' row, not only the first.
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
			  " FROM [xSalutation]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					GetRecordLike = New clsDsxSalutation
					sdaAdapter.Fill(GetRecordLike, "xSalutation")
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxSalutation.GetRecord: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#End Region

#Region " Friend Get Methods "

#Region " Get DataRow "

	''' <summary>Retrieve data from table "xSalutation"</summary>
	''' <param name="scConnection">Must be an open and usable connection for the calling routine.</param>
	''' <param name="stTransaction">Must be a usable transaction for the calling routine, or Nothing.</param>
	''' <returns>DataRow</returns>
	''' <remarks>Primary Key(s):
	''' <para>Integer - <see cref="SalutationID"/></para>
	''' </remarks>
	Friend Shared Function GetDataRow( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction) As clsDrxSalutation

		' Starting from Nothing means an empty result returns Nothing, so callers must test for it
		' before reading fields.
		GetDataRow = Nothing
		Try
			Dim strSQL As String

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
				" FROM [xSalutation]"

			' The transaction, which may be Nothing, is attached to the command. SqlClient refuses
			' to run a command on a connection with a pending local transaction unless the command
			' carries that transaction, so callers inside one must pass it.
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' The typed table only receives the rows. With no WHERE and no ORDER BY, which
					' row ends up first is not fixed by the query.
					Using dtbTable As New clsDtxSalutation
						sdaAdapter.Fill(dtbTable)
						If dtbTable.Rows.Count > 0 Then
							' The CType expects clsDtxSalutation to hold clsDrxSalutation rows; a
							' cast failure is caught and wrapped like a query error.
							GetDataRow = CType(dtbTable.Rows(0), clsDrxSalutation)
						End If
					End Using
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxSalutation.GetDataRow: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " Get DataRow, with Parameters "

	''' <summary>Retrieve data from table "xSalutation"</summary>
	''' <param name="scConnection">Must be an open and usable connection for the calling routine.</param>
	''' <param name="stTransaction">Must be a usable transaction for the calling routine, or Nothing.</param>
	''' <returns>DataRow</returns>
	''' <remarks>Primary Key(s):
	''' <para>Integer - <see cref="SalutationID"/></para>
	''' </remarks>
	Friend Shared Function GetDataRow( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxSalutation

		' Returns the first matching row, or Nothing. Further matches are read and discarded, and
		' without ORDER BY the server decides which match comes first.
		GetDataRow = Nothing
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
				" FROM [xSalutation]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Unlike the dataset functions, the row functions take a transaction and hand it to
			' the command.
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

					Using dtbTable As New clsDtxSalutation
						sdaAdapter.Fill(dtbTable)
						If dtbTable.Rows.Count > 0 Then
							GetDataRow = CType(dtbTable.Rows(0), clsDrxSalutation)
						End If
					End Using
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxSalutation.GetDataRow: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#Region " Get DataRow including SearchKey(s), with Parameters "

	''' <summary>Retrieve data from table "xSalutation"</summary>
	''' <param name="scConnection">Must be an open and usable connection for the calling routine.</param>
	''' <param name="stTransaction">Must be a usable transaction for the calling routine, or Nothing.</param>
	''' <returns>DataRow</returns>
	''' <remarks>Primary Key(s):
	''' <para>Integer - <see cref="SalutationID"/></para>
	''' </remarks>
	Friend Shared Function GetDataRowLike( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxSalutation

		' Uses the same first-row logic with String parameters compared by LIKE. For example,
		' @SalutationName = "Pro%" returns one row whose name starts with "Pro", or Nothing.
		GetDataRowLike = Nothing
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [SalutationID], [SalutationName]" & _
				" FROM [xSalutation]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

					Using dtbTable As New clsDtxSalutation
						sdaAdapter.Fill(dtbTable)
						If dtbTable.Rows.Count > 0 Then
							GetDataRowLike = CType(dtbTable.Rows(0), clsDrxSalutation)
						End If
					End Using
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbxSalutation.GetDataRow: Error retrieving data from table ""xSalutation"": " & exError.Message, exError)
		End Try

	End Function

#End Region

#End Region

	''' <summary>
	''' Rebuilds a caller's sort text into a clause that names only the two columns, in brackets,
	''' each with an optional ASC or DESC, and throws ApplicationException for anything else. Every
	''' caller invokes it inside its Try, so these errors arrive wrapped. For example, "
	''' salutationname desc ,[SalutationID]" becomes "[SalutationName] DESC, [SalutationID]".
	''' </summary>
	Private Shared Function FormatOrderBy(ByVal strOrderBy As String) As String

		' These are the only sortable columns, and their spellings, not the caller's, are written
		' into the SQL. A column added to the SELECT needs an entry here before it can be sorted
		' on.
		Dim astrColumns() As String = {"SalutationID", "SalutationName"}
		Dim lstTerms As New List(Of String)

		' Nothing is rejected here. An empty or blank string passes this check but fails below,
		' because its single term has no parts.
		If strOrderBy Is Nothing Then Throw New ApplicationException("Sort clause missing.")

		' Commas separate terms, so a trailing comma, as in "SalutationID,", leaves an empty term
		' and the whole clause is rejected.
		For Each strTerm As String In strOrderBy.Split(","c)
			' Spaces, tabs, CR and LF all separate words, and empty entries are dropped, so
			' "SalutationName   DESC" has two parts. A third word makes the term invalid.
			Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid sort clause: " & strOrderBy)

			Dim strColumn As String = astrParts(0)
			' One pair of outer brackets is removed. A bracketed name containing a space, such as
			' "[Salutation Name]", has already been split in two above, so "[Salutation" stays
			' unmatched.
			If strColumn.Length > 1 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)

			Dim strMatch As String = Nothing
			For Each strName As String In astrColumns
				' The comparison ignores case, and the canonical spelling from astrColumns is
				' kept. The names differ, so at most one can match.
				If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then strMatch = strName
			Next
			' The error quotes the column exactly as the caller wrote it, brackets included.
			If strMatch Is Nothing Then Throw New ApplicationException("Invalid sort column: " & astrParts(0))

			Dim strTermSQL As String = "[" & strMatch & "]"
			' The direction is optional; when it is omitted, SQL Server sorts ascending. "desc"
			' and "Desc" are accepted and written in upper case, while any other word, such as
			' DESCENDING, is rejected.
			If astrParts.Length = 2 Then
				Select Case astrParts(1).ToUpperInvariant()
					Case "ASC", "DESC"
						strTermSQL &= " " & astrParts(1).ToUpperInvariant()
					Case Else
						Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
				End Select
			End If
			' Terms keep the caller's order. A repeated column is not filtered out here; SQL
			' Server then refuses the ORDER BY, and the calling function reports that as a wrapped
			' error.
			lstTerms.Add(strTermSQL)
		Next

		' Terms are joined with ", ". Because every term must name a column, the result is never
		' empty.
		Return Join(lstTerms.ToArray, ", ")

	End Function

End Class
