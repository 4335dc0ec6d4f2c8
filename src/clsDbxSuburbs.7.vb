' Reads and deletes rows of the xSuburbs table (SuburbID, SuburbName), and filters rows of that
' table that are already loaded in memory. The Fill variants load rows into the "xSuburbs" table
' of a caller's DataSet, and the Delete variants run DELETE statements. Both build WHERE clauses
' from SqlParameter names: the name minus its '@' is the column, so the Param* factories supply
' parameters that line up with the columns. Callers' ORDER BY text must pass IsValidOrderBy before
' it is joined into the SQL. Errors are wrapped in ApplicationException with the original as the
' inner exception, but ThreadAbortException passes through unchanged.
Option Explicit On
Option Strict On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxSuburbs

	''' <summary>
	''' Loads every row with no filter or order. The caller owns the connection and the optional
	''' transaction; SqlDataAdapter.Fill opens a closed connection and closes it again, and appends
	''' into the "xSuburbs" table of the DataSet, creating it if absent.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				' Each command in this class uses the same 30-second limit, so a slow query fails
				' here rather than waiting on the provider default.
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "xSuburbs")
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			' Rethrown as-is so the general handler below does not wrap a thread abort as a data
			' error.
			Throw
		Catch ex As Exception
			' Prefixes the method and table to the provider message and keeps the original
			' exception as InnerException for diagnosis.
			Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' ORDER BY cannot be sent as a parameter, so the text is checked by IsValidOrderBy and only
	''' then joined. For example, "SuburbName DESC, SuburbID" passes and yields "... FROM [xSuburbs]
	''' ORDER BY SuburbName DESC, SuburbID".
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try
			If Not IsValidOrderBy(strOrderBy) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] ORDER BY " & strOrderBy
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "xSuburbs")
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each spParam In aspParams
				' The column name is derived by stripping '@', so a name without it could not be
				' mapped to a column and is rejected before any SQL is built.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only the parameter name enters the SQL text, and the value travels as a
				' parameter. Trim removes '@' from both ends, and a name that is not a column
				' fails at the server.
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' The same parameter objects named in the WHERE text are attached, so each
				' placeholder has a matching value.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "xSuburbs")
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Combines the parameter WHERE clause with an ORDER BY. The WHERE text is built first, and the
	''' order text is validated before anything reaches the server.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			If Not IsValidOrderBy(strOrderBy) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			strSQL = strSQL & " ORDER BY " & strOrderBy
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "xSuburbs")
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only String values choose LIKE; Nothing or DBNull values fail this TypeOf test
				' and fall to equality.
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "xSuburbs")
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same LIKE/equality WHERE building as FillLike, followed by a validated ORDER BY appended
	''' after the WHERE clause.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			If Not IsValidOrderBy(strOrderBy) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			strSQL = strSQL & " ORDER BY " & strOrderBy
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "xSuburbs")
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Loads the rows whose SuburbID equals the given value. AddWithValue infers BigInt from the
	''' Long argument.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngSuburbID As Long)
		Try
			Dim strSQL As String = "SELECT [SuburbID], [SuburbName] FROM [xSuburbs] WHERE [SuburbID] = @SuburbID"
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@SuburbID", lngSuburbID)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "xSuburbs")
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxSuburbs.Fill: Error retrieving data from table ""xSuburbs"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Opens its own connection from mdlDeclarations.g_strConnectionString and runs outside any
	''' transaction. The Using block closes the connection even when ExecuteNonQuery throws.
	''' </summary>
	Friend Shared Sub Delete(ByVal lngSuburbID As Long)
		Try
			Dim strSQL As String = "DELETE FROM [xSuburbs] WHERE [SuburbID] = @SuburbID"
			Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@SuburbID", lngSuburbID)
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxSuburbs.Delete: Error deleting data from table ""xSuburbs"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' With an empty parameter array no WHERE is added, and the statement "DELETE FROM [xSuburbs]"
	''' removes every row. Otherwise the conditions are ANDed equality tests built like the Fill
	''' variants.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSQL = "DELETE FROM [xSuburbs]"
			Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				scConnection.Open()
				' The connection is already open here, so a bad parameter name throws after
				' opening; the enclosing Using still disposes the connection.
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next
				If lstWhere.Count > 0 Then
					strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
				End If
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxSuburbs.Delete: Error deleting data from table ""xSuburbs"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Runs on the caller's connection, which must already be open for ExecuteNonQuery. If that
	''' connection has an active local transaction, use the overload that takes a SqlTransaction,
	''' because a command without it is refused.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngSuburbID As Long)
		Try
			Dim strSQL As String = "DELETE FROM [xSuburbs] WHERE [SuburbID] = @SuburbID"
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@SuburbID", lngSuburbID)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxSuburbs.Delete: Error deleting data from table ""xSuburbs"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same as the self-connecting parameter Delete, but on the caller's open connection. An empty
	''' array still deletes all rows.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSQL = "DELETE FROM [xSuburbs]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxSuburbs.Delete: Error deleting data from table ""xSuburbs"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Deletes by SuburbID inside the caller's transaction, so the delete commits or rolls back
	''' with the rest of the caller's work.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngSuburbID As Long)
		Try
			Dim strSQL As String = "DELETE FROM [xSuburbs] WHERE [SuburbID] = @SuburbID"
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@SuburbID", lngSuburbID)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxSuburbs.Delete: Error deleting data from table ""xSuburbs"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Parameter-built delete enlisted in the caller's transaction. With no parameters it clears
	''' the whole table within that transaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSQL = "DELETE FROM [xSuburbs]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxSuburbs.Delete: Error deleting data from table ""xSuburbs"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Filters rows already in a typed table using DataTable.Select expression syntax, not SQL, and
	''' returns the first match or Nothing. The column names come from the parameter names, as in
	''' the SQL builders.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbxSuburbs.clsDtxSuburbs, ByVal ParamArray aspParams() As SqlParameter) As clsDbxSuburbs.clsDrxSuburbs
		Dim lstFilter As New List(Of String)
		Try
			Dim spParam As SqlParameter
			Dim adrRows() As clsDbxSuburbs.clsDrxSuburbs
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					' Substring(1) drops only the leading '@'. Quotes are doubled for the
					' expression parser: "@SuburbName" with O'Brien gives "SuburbName =
					' 'O''Brien'".
					lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' CStr of a Boolean gives "True" or "False", which the Select expression
					' parser reads as Boolean literals.
					lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is DateTime Then
					' Dates go between # delimiters, formatted with the invariant culture so the
					' text is the same whatever the current culture is.
					lstFilter.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					lstFilter.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					' A Guid is compared as its quoted string form.
					lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
				Else
					' Any other value type is refused. A Nothing or DBNull value also ends in an
					' ApplicationException, so this lookup cannot match null.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next
			' Conditions are joined with AND. With no parameters the filter is empty and Select
			' returns every row, so the first row of the table comes back.
			adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsDbxSuburbs.clsDrxSuburbs())
			If adrRows Is Nothing OrElse adrRows.Length = 0 Then
				Return Nothing
			End If
			Return adrRows(0)
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxSuburbs.LookupDataRowFromTable: Error filtering data in table ""xSuburbs"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Builds the same in-memory filter and copies every matching row into a new, separate typed
	''' table with ImportRow, which keeps the row values and state; the source table is left as it
	''' is. If nothing matches, the new table comes back empty rather than Nothing.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDbxSuburbs.clsDtxSuburbs, ByVal ParamArray aspParams() As SqlParameter) As clsDbxSuburbs.clsDtxSuburbs
		Dim lstFilter As New List(Of String)
		Dim spParam As SqlParameter
		Dim adrRows() As clsDbxSuburbs.clsDrxSuburbs
		Dim drRow As clsDbxSuburbs.clsDrxSuburbs
		Dim dtResult As clsDbxSuburbs.clsDtxSuburbs
		Try
			dtResult = New clsDbxSuburbs.clsDtxSuburbs()
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is DateTime Then
					lstFilter.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					lstFilter.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next
			adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsDbxSuburbs.clsDrxSuburbs())
			If adrRows IsNot Nothing Then
				For Each drRow In adrRows
					dtResult.ImportRow(drRow)
				Next
			End If
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxSuburbs.LookupDataTableFromTable: Error filtering data in table ""xSuburbs"": " & ex.Message, ex)
		End Try
		' Reached only when no exception was raised, so dtResult has always been assigned by this
		' point.
		Return dtResult
	End Function

	Friend Shared Function ParamSuburbID(ByVal lngSuburbID As Long) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@SuburbID", .SqlDbType = SqlDbType.BigInt, .Value = lngSuburbID}
	End Function

	''' <summary>
	''' Gives an exact match in Fill and Delete, but a LIKE pattern when it is passed to FillLike.
	''' </summary>
	Friend Shared Function ParamSuburbName(ByVal strSuburbName As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@SuburbName", .SqlDbType = SqlDbType.VarChar, .Value = strSuburbName}
	End Function

	Friend Shared Function LikeParamSuburbName(ByVal strSuburbName As String) As SqlParameter
		' '[' is escaped first so the brackets added for % and _ are not escaped again. The whole
		' value is wrapped in % for a contains search: "A_B" becomes "%A[_]B%".
		Return New SqlParameter() With {.ParameterName = "@SuburbName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strSuburbName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function

	''' <summary>
	''' Accepts only a comma-separated list of column references. Each reference is a dotted chain
	''' of bare words or bracketed names of word characters and spaces, optionally followed by ASC
	''' or DESC, in any letter case.
	''' </summary>
	Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean
		' A Nothing value is refused. An empty string also fails, because splitting it yields one
		' empty item that the pattern rejects.
		If strOrderBy Is Nothing Then Return False
		For Each strItem As String In strOrderBy.Split(","c)
			' An item containing anything outside the pattern fails the whole list. For example,
			' "[Suburb Name] desc" passes, but "SuburbID + 1" or a trailing comma fails.
			If Not Regex.IsMatch(strItem, "^\s*((\[[\w ]+\]|\w+)\.)*(\[[\w ]+\]|\w+)(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
				Return False
			End If
		Next
		Return True
	End Function

	Partial Friend Class clsDtxSuburbs : Inherits TypedTableBase(Of clsDrxSuburbs)

#Region "DataColumn Members"

		''' <summary>
		''' Column references returned by SuburbIDColumn and SuburbNameColumn.
		''' </summary>
		Private m_dcSuburbID As DataColumn
		Private m_dcSuburbName As DataColumn

#End Region

		Public Event xSuburbsRowChanging As xSuburbsRowChangeEventHandler
		Public Event xSuburbsRowChanged As xSuburbsRowChangeEventHandler
		Public Event xSuburbsRowDeleting As xSuburbsRowChangeEventHandler
		Public Event xSuburbsRowDeleted As xSuburbsRowChangeEventHandler

#Region "[ Constructors ]"

		''' <summary>
		''' The table name "xSuburbs" matches the name the Fill methods load into. BeginInit and
		''' EndInit bracket the column setup so it is applied as one initialisation.
		''' </summary>
		Public Sub New()
			MyBase.New()
			Me.TableName = "xSuburbs"
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' Copies only the table-level settings and not columns or rows. table must belong to a
		''' DataSet, because its DataSet is read; case sensitivity, locale and namespace are copied
		''' only where they differ from that DataSet, and otherwise the DataSet defaults apply.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New()
			Me.TableName = table.TableName
			If table.CaseSensitive <> table.DataSet.CaseSensitive Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			' Locales are compared by their culture name, not by object identity.
			If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
				Me.Locale = table.Locale
			End If
			If table.Namespace <> table.DataSet.Namespace Then
				Me.Namespace = table.Namespace
			End If
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub

		''' <summary>
		''' Deserialization constructor: the base class restores the table from the
		''' SerializationInfo, and InitVars is called in place of the InitClass used by the default
		''' constructor.
		''' </summary>
		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub

#End Region

#Region "Property Accessors"

		Public ReadOnly Property SuburbIDColumn() As DataColumn
			Get
				Return Me.m_dcSuburbID
			End Get
		End Property

		Public ReadOnly Property SuburbNameColumn() As DataColumn
			Get
				Return Me.m_dcSuburbName
			End Get
		End Property

		Public ReadOnly Property Count() As Integer
			Get
				' Counts every row in the Rows collection, including rows marked deleted but not
				' yet accepted.
				Return Me.Rows.Count()
			End Get
		End Property

		Default Public ReadOnly Property Item(ByVal index As Integer) As clsDbxSuburbs.clsDrxSuburbs
			Get
				' Casts the row at index to the typed row class. An index outside the range of
				' Rows throws from the collection.
				Return CType(Me.Rows(index), clsDbxSuburbs.clsDrxSuburbs)
			End Get
		End Property

#End Region

	End Class

End Class
