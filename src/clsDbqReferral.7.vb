' Shared routines for the qReferral table: they read rows into a DataSet table named "qReferral",
' delete rows, and filter an already loaded table in memory. The filtered routines turn each
' SqlParameter name, with its "@" removed, into a bracketed column condition and join the
' conditions with AND. They then attach the same parameter objects to the command, so values
' travel as parameters rather than as SQL text. The sorted variants pass the caller's sort text
' through ValidateReferralOrderBy7 before appending it. Apart from the two Delete overloads that
' open their own connection from g_strConnectionString, the caller supplies and owns the
' connection and any transaction. Failures other than ThreadAbortException come back as an
' ApplicationException that keeps the original as its inner exception.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Partial Friend NotInheritable Class clsDbqReferral

#Region " Methods "

	''' <summary>
	''' This method uses the supplied parameters to return the appropriate data into the given dataset object
	''' </summary>
	''' <remarks>Fills the dataset with records based on a specified WHERE clause search argument using LIKE</remarks>
	Friend Shared Sub FillLikeSort( _
			ByVal dsDataSet As DataSet, _
			ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSql As String
			' Collects one condition per parameter, in the order the parameters were passed; they
			' are joined with AND further down.
			Dim arlParams As New Generic.List(Of String)

			strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			For Each spParam As SqlParameter In aspParams

				' The name does double duty: it is the SQL placeholder, and with "@" trimmed it is
				' the column name. For example, "@ReferralDescription" yields
				' [ReferralDescription]. Trim strips "@" from both ends, so a name must match a
				' real column once stripped, or the server rejects the query.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
					 & spParam.ParameterName)
				End If

				' String values are compared with LIKE so that callers can embed % or _ wildcards,
				' while other types use equality. A value "Dr%" on @ReferralDescription gives
				' "[ReferralDescription] LIKE @ReferralDescription" and matches every description
				' that starts with "Dr".
				If TypeOf spParam.Value Is String Then
					arlParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
				Else
					arlParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
				End If

			Next

			' With no parameters there is no WHERE clause, and every row in the table is returned.
			If arlParams.Count > 0 Then
				strSql &= " WHERE " & Join(arlParams.ToArray, " AND ")
			End If
			' ORDER BY has to follow the WHERE clause. An invalid or empty sort text throws here
			' before any command exists, and the catch below wraps that error.
			strSql &= " ORDER BY " & ValidateReferralOrderBy7(strOrderBy)

			Using sqlcmdCommand As New SqlCommand(strSql, scConnection)
				' Thirty seconds, the same timeout every command in this class uses.
				sqlcmdCommand.CommandTimeout = 30
				' AddRange attaches the caller's own parameter objects. A SqlParameter still held
				' by another command's collection makes AddRange throw, so pass fresh parameter
				' objects on each call.
				sqlcmdCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(sqlcmdCommand)
					' Fill adds the result to the "qReferral" table inside dsDataSet and creates
					' that table if it is missing. It opens and closes scConnection itself if the
					' connection is closed, and it leaves an already open connection open.
					sdaDataAdapter.Fill(dsDataSet, "qReferral")
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			' The abort is rethrown unchanged so that it is not hidden inside the
			' ApplicationException built by the general catch below.
			Throw
		Catch ex As Exception
			' The message says "Fill" for every read variant, including the Sort and Like ones, so
			' the inner exception is the better guide to the actual cause.
			Throw (New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' This method uses the supplied parameters to return the appropriate data into the given dataset object
	''' </summary>
	''' <remarks>Returns data for a specific record</remarks>
	Friend Shared Sub Fill( _
			ByVal dsDataSet As DataSet, _
			ByVal scConnection As SqlConnection, _
			ByVal lngReferralID As Int64)

		Try

			Dim strSql As String

			strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]" _
				& " WHERE [ReferralID] = @ReferralID"

			Using sqlcmdCommand As New SqlCommand(strSql, scConnection)
				sqlcmdCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Int64 argument, which makes it a
				' bigint parameter.
				sqlcmdCommand.Parameters.AddWithValue("@ReferralID", lngReferralID)

				Using sdaDataAdapter As New SqlDataAdapter(sqlcmdCommand)
					sdaDataAdapter.Fill(dsDataSet, "qReferral")
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' This method uses the supplied parameters to return the appropriate data into the given dataset object
	''' </summary>
	''' <remarks>Returns data for a specific record (Sorted)</remarks>
	Friend Shared Sub FillSort( _
			ByVal dsDataSet As DataSet, _
			ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal lngReferralID As Int64)

		Try

			Dim strSql As String

			' Even though the filter is on a single ReferralID, a sort text is still required, and
			' a blank one throws.
			strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]" _
				& " WHERE [ReferralID] = @ReferralID" _
				& " ORDER BY " & ValidateReferralOrderBy7(strOrderBy)

			Using sqlcmdCommand As New SqlCommand(strSql, scConnection)
				sqlcmdCommand.CommandTimeout = 30
				sqlcmdCommand.Parameters.AddWithValue("@ReferralID", lngReferralID)

				Using sdaDataAdapter As New SqlDataAdapter(sqlcmdCommand)
					sdaDataAdapter.Fill(dsDataSet, "qReferral")
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' This method uses the supplied parameters to return the appropriate data into the given dataset object
	''' </summary>
	''' <remarks>Fill the dataset with all records</remarks>
	Friend Shared Sub Fill( _
			ByVal dsDataSet As DataSet, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction)

		Try

			Dim strSql As String

			strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			' If scConnection has an open local transaction, it must be passed here; SqlClient
			' refuses to run a command on that connection without it. Nothing may be passed when
			' no transaction is open.
			Using sqlcmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlcmdCommand.CommandTimeout = 30

				Using sdaDataAdapter As New SqlDataAdapter(sqlcmdCommand)
					sdaDataAdapter.Fill(dsDataSet, "qReferral")
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' This method uses the supplied parameters to return the appropriate data into the given dataset object
	''' </summary>
	''' <remarks>Fill the dataset with all records (Sorted)</remarks>
	Friend Shared Sub FillSort( _
			ByVal dsDataSet As DataSet, _
			ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction)

		Try

			Dim strSql As String

			strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]" _
				& " ORDER BY " & ValidateReferralOrderBy7(strOrderBy)

			Using sqlcmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlcmdCommand.CommandTimeout = 30

				Using sdaDataAdapter As New SqlDataAdapter(sqlcmdCommand)
					sdaDataAdapter.Fill(dsDataSet, "qReferral")
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' This method uses the supplied parameters to return the appropriate data into the given dataset object
	''' </summary>
	''' <remarks>Fills the dataset with records based on a specified WHERE clause search argument</remarks>
	Friend Shared Sub Fill( _
			ByVal dsDataSet As DataSet, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSql As String
			Dim arlParams As New Generic.List(Of String)

			strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
					 & spParam.ParameterName)
				End If

				' Every value is compared with equality here, strings included. A string holding
				' "%" therefore matches only that literal character, unlike FillLike.
				arlParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)

			Next

			If arlParams.Count > 0 Then
				strSql &= " WHERE " & Join(arlParams.ToArray, " AND ")
			End If
			Using sqlcmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlcmdCommand.CommandTimeout = 30
				sqlcmdCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(sqlcmdCommand)
					sdaDataAdapter.Fill(dsDataSet, "qReferral")
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' This method uses the supplied parameters to return the appropriate data into the given dataset object
	''' </summary>
	''' <remarks>Fills the dataset with records based on a specified WHERE clause search argument (Sorted)</remarks>
	Friend Shared Sub FillSort( _
			ByVal dsDataSet As DataSet, _
			ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSql As String
			Dim arlParams As New Generic.List(Of String)

			strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
					 & spParam.ParameterName)
				End If

				arlParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)

			Next

			If arlParams.Count > 0 Then
				strSql &= " WHERE " & Join(arlParams.ToArray, " AND ")
			End If
			' The sort is validated only after the parameter loop, so a parameter name without "@"
			' is reported before a bad sort text.
			strSql &= " ORDER BY " & ValidateReferralOrderBy7(strOrderBy)

			Using sqlcmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlcmdCommand.CommandTimeout = 30
				sqlcmdCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(sqlcmdCommand)
					sdaDataAdapter.Fill(dsDataSet, "qReferral")
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' This method uses the supplied parameters to return the appropriate data into the given dataset object
	''' </summary>
	''' <remarks>Fills the dataset with records based on a specified WHERE clause search argument using LIKE</remarks>
	Friend Shared Sub FillLike( _
			ByVal dsDataSet As DataSet, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSql As String
			Dim arlParams As New Generic.List(Of String)

			strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
					 & spParam.ParameterName)
				End If

				' String values use LIKE and all other values use equality, the same rule as
				' FillLikeSort.
				If TypeOf spParam.Value Is String Then
					arlParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
				Else
					arlParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
				End If

			Next

			If arlParams.Count > 0 Then
				strSql &= " WHERE " & Join(arlParams.ToArray, " AND ")
			End If
			Using sqlcmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlcmdCommand.CommandTimeout = 30
				sqlcmdCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(sqlcmdCommand)
					sdaDataAdapter.Fill(dsDataSet, "qReferral")
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' This method uses the supplied parameters to return the appropriate data into the given dataset object
	''' </summary>
	''' <remarks>Fills the dataset with records based on a specified WHERE clause search argument using LIKE (Sorted)</remarks>
	Friend Shared Sub FillLikeSort( _
			ByVal dsDataSet As DataSet, _
			ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSql As String
			Dim arlParams As New Generic.List(Of String)

			strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
					 & spParam.ParameterName)
				End If

				' The conditions are built the same way as in FillLike; only the ORDER BY appended
				' below differs.
				If TypeOf spParam.Value Is String Then
					arlParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
				Else
					arlParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
				End If

			Next

			If arlParams.Count > 0 Then
				strSql &= " WHERE " & Join(arlParams.ToArray, " AND ")
			End If
			strSql &= " ORDER BY " & ValidateReferralOrderBy7(strOrderBy)

			Using sqlcmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlcmdCommand.CommandTimeout = 30
				sqlcmdCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(sqlcmdCommand)
					sdaDataAdapter.Fill(dsDataSet, "qReferral")
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' This method uses the supplied parameters to return the appropriate data into the given dataset object
	''' </summary>
	''' <remarks>Returns data for a specific record</remarks>
	Friend Shared Sub Fill( _
			ByVal dsDataSet As DataSet, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal lngReferralID As Int64)

		Try

			Dim strSql As String

			strSql = "SELECT [ReferralID], [ReferralDescription], [ReferralIsActive] FROM [qReferral]" _
				& " WHERE [ReferralID] = @ReferralID"

			' Single-record read inside the caller's transaction, so it can see rows that
			' transaction has changed but not yet committed.
			Using sqlcmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlcmdCommand.CommandTimeout = 30
				sqlcmdCommand.Parameters.AddWithValue("@ReferralID", lngReferralID)

				Using sdaDataAdapter As New SqlDataAdapter(sqlcmdCommand)
					sdaDataAdapter.Fill(dsDataSet, "qReferral")
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New ApplicationException("clsDbqReferral.Fill: Error retrieving data from table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' This method immaterately deletes the appropriate data
	''' </summary>
	''' <remarks>Deletes specific record</remarks>
	Friend Shared Sub Delete( _
			ByVal lngReferralID As Int64)

		Try

			Dim strSql As String

			strSql = "DELETE FROM [qReferral] WHERE [ReferralID] = @ReferralID"

			' A private connection means this delete runs outside any transaction the caller holds
			' and takes effect as soon as it executes.
			Using sqlcnConn As New SqlConnection(g_strConnectionString)
				sqlcnConn.Open()

				Using sqlcmdCommand As New SqlCommand(strSql, sqlcnConn)
					sqlcmdCommand.CommandTimeout = 30
					sqlcmdCommand.Parameters.AddWithValue("@ReferralID", lngReferralID)
					sqlcmdCommand.ExecuteNonQuery()
				End Using

				' If an exception occurs before this line, leaving the Using block still disposes,
				' and so closes, the connection.
				sqlcnConn.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New ApplicationException("clsDbqReferral.Delete: Error deleting data from table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' This method immaterately deletes the appropriate data
	''' </summary>
	''' <remarks>Deletes specific record</remarks>
	Friend Shared Sub Delete( _
			ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSql As String
			Dim arlParams As New Generic.List(Of String)

			strSql = "DELETE FROM [qReferral]"

			' The connection is opened before the parameter names are checked, so a bad name fails
			' after the open; the Using block still releases the connection.
			Using sqlcnConn As New SqlConnection(g_strConnectionString)
				sqlcnConn.Open()

				For Each spParam As SqlParameter In aspParams

					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
						 & spParam.ParameterName)
					End If

					arlParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)

				Next

				' When no parameters are given, the statement stays "DELETE FROM [qReferral]" with
				' no WHERE clause and removes every row in the table.
				If arlParams.Count > 0 Then
					strSql &= " WHERE " & Join(arlParams.ToArray, " AND ")
				End If
				Using sqlcmdCommand As New SqlCommand(strSql, sqlcnConn)
					sqlcmdCommand.CommandTimeout = 30
					sqlcmdCommand.Parameters.AddRange(aspParams)
					sqlcmdCommand.ExecuteNonQuery()
				End Using

				sqlcnConn.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New ApplicationException("clsDbqReferral.Delete: Error deleting data from table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' This method immaterately deletes the appropriate data
	''' </summary>
	''' <remarks>Deletes specific record</remarks>
	Friend Shared Sub Delete( _
			ByVal scConnection As SqlConnection, _
			ByVal lngReferralID As Int64)

		Try

			Dim strSql As String

			strSql = "DELETE FROM [qReferral] WHERE [ReferralID] = @ReferralID"

			Using sqlcmdCommand As New SqlCommand(strSql, scConnection)
				sqlcmdCommand.CommandTimeout = 30
				sqlcmdCommand.Parameters.AddWithValue("@ReferralID", lngReferralID)
				' ExecuteNonQuery needs scConnection to be open already, because this overload
				' never opens it.
				sqlcmdCommand.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New ApplicationException("clsDbqReferral.Delete: Error deleting data from table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' This method immaterately deletes the appropriate data
	''' </summary>
	''' <remarks>Deletes specific record</remarks>
	Friend Shared Sub Delete( _
			ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSql As String
			Dim arlParams As New Generic.List(Of String)

			strSql = "DELETE FROM [qReferral]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
					 & spParam.ParameterName)
				End If

				arlParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)

			Next

			' As in the other parameter-based deletes, an empty parameter list leaves out the
			' WHERE clause and deletes all rows.
			If arlParams.Count > 0 Then
				strSql &= " WHERE " & Join(arlParams.ToArray, " AND ")
			End If
			Using sqlcmdCommand As New SqlCommand(strSql, scConnection)
				sqlcmdCommand.CommandTimeout = 30
				sqlcmdCommand.Parameters.AddRange(aspParams)
				sqlcmdCommand.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New ApplicationException("clsDbqReferral.Delete: Error deleting data from table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' This method immaterately deletes the appropriate data
	''' </summary>
	''' <remarks>Deletes specific record</remarks>
	Friend Shared Sub Delete( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal lngReferralID As Int64)

		Try

			Dim strSql As String

			strSql = "DELETE FROM [qReferral] WHERE [ReferralID] = @ReferralID"

			' The delete joins the caller's transaction, so it is only made permanent when the
			' caller commits.
			Using sqlcmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlcmdCommand.CommandTimeout = 30
				sqlcmdCommand.Parameters.AddWithValue("@ReferralID", lngReferralID)
				sqlcmdCommand.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New ApplicationException("clsDbqReferral.Delete: Error deleting data from table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' This method immaterately deletes the appropriate data
	''' </summary>
	''' <remarks>Deletes specific record</remarks>
	Friend Shared Sub Delete( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSql As String
			Dim arlParams As New Generic.List(Of String)

			strSql = "DELETE FROM [qReferral]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
					 & spParam.ParameterName)
				End If

				arlParams.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)

			Next

			' Conditions use equality only. With no parameters, every row goes, within the
			' caller's transaction.
			If arlParams.Count > 0 Then
				strSql &= " WHERE " & Join(arlParams.ToArray, " AND ")
			End If
			Using sqlcmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				sqlcmdCommand.CommandTimeout = 30
				sqlcmdCommand.Parameters.AddRange(aspParams)
				sqlcmdCommand.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New ApplicationException("clsDbqReferral.Delete: Error deleting data from table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' Filters a qReferral table already held in memory, with no database access, and returns the
	''' first matching row or Nothing. The parameters serve only as name and value pairs; each
	''' becomes a DataTable expression condition.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable( _
			ByVal dtTable As clsDtqReferral, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDrqReferral

		' parameters are ANDed together 

		Dim arlParams As New Generic.List(Of String)

		Try

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
					 & spParam.ParameterName)
				End If

				' Strings are tested before IsNumeric, so a numeric string such as "42" is
				' compared as quoted text. Embedded single quotes are doubled: a value O'Brien
				' becomes 'O''Brien'. This is equality, not LIKE, so wildcards have no special
				' meaning.
				If TypeOf spParam.Value Is String Then
					arlParams.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' CStr of a Boolean gives "True" or "False", which the DataTable expression
					' syntax reads as Boolean literals.
					arlParams.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CType(spParam.Value, Boolean)))
				ElseIf TypeOf spParam.Value Is Date Then
					' The expression syntax marks date literals with #. Formatting with the
					' invariant culture keeps the text independent of the machine's regional
					' settings.
					arlParams.Add(String.Format( _
					 Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
					 spParam.ParameterName.Substring(1) & " = #" & "{0}" & "#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' The invariant number format always uses "." as the decimal separator, so a
					' value of 1.5 produces "ReferralID = 1.5" on any locale.
					arlParams.Add(String.Format( _
					 Globalization.CultureInfo.InvariantCulture.NumberFormat, _
					 spParam.ParameterName.Substring(1) & " = " & "{0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					' A Guid is written as quoted text in its standard hyphenated form.
					arlParams.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					' Any other value type is refused rather than converted, so the filter never
					' gets an expression whose meaning is unclear.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If

			Next

			' If no parameters are given, the filter is an empty string, Select returns every row,
			' and the first row of the table is returned.
			Dim drqFilteredRows() As clsDrqReferral = _
			 CType(dtTable.Select(String.Join(" AND ", arlParams.ToArray)), clsDrqReferral())

			' No match yields Nothing rather than an exception, so callers must check for Nothing.
			If drqFilteredRows Is Nothing OrElse drqFilteredRows.Length = 0 Then Return Nothing

			' When several rows match, only the first row that Select returns is used and the rest
			' are ignored.
			Return drqFilteredRows(0)

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New ApplicationException("clsDbqReferral.LookupDataRowFromTable: Error filtering data in table """ & "qReferral" & """: " & ex.Message, ex))
		End Try

	End Function

	''' <summary>
	''' Checks that a sort clause names only the columns of the table, each optionally followed by ASC or DESC
	''' </summary>
	Private Shared Function ValidateReferralOrderBy7(ByVal strOrderBy As String) As String

		' The allowed sort columns are exactly the three columns that the SELECT statements in
		' this class read.
		Dim astrColumns() As String = {"ReferralID", "ReferralDescription", "ReferralIsActive"}

		' A missing or blank sort text is an error rather than being treated as "no sort", so
		' every sorted method requires a real sort.
		If strOrderBy Is Nothing OrElse strOrderBy.Trim.Length = 0 Then
			Throw New ApplicationException("Sort clause is empty.")
		End If

		' Each comma-separated item is checked on its own. A trailing comma, as in "ReferralID,",
		' leaves an empty item with zero words, and that item is rejected.
		For Each strItem As String In strOrderBy.Split(","c)

			' Words are split only on spaces. A tab between a column and its direction stays
			' inside one word, and that word then fails the column match.
			Dim astrWords() As String = strItem.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
			Dim blnColumnFound As Boolean = False

			' An item must be a column alone or a column plus one direction word. "ReferralID DESC
			' X" has three words and throws.
			If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
				Throw New ApplicationException("Invalid sort clause: " & strOrderBy)
			End If

			For Each strColumn As String In astrColumns
				' Column names match without regard to case, either bare or in square brackets, so
				' "referraldescription" and "[ReferralDescription]" both pass.
				If String.Equals(astrWords(0), strColumn, StringComparison.OrdinalIgnoreCase) _
				 OrElse String.Equals(astrWords(0), "[" & strColumn & "]", StringComparison.OrdinalIgnoreCase) Then
					blnColumnFound = True
				End If
			Next

			If Not blnColumnFound Then
				Throw New ApplicationException("Invalid sort clause: " & strOrderBy)
			End If

			' The optional second word must be ASC or DESC in any letter case. For example,
			' "ReferralID desc, [ReferralDescription]" is accepted.
			If astrWords.Length = 2 _
			 AndAlso Not String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) _
			 AndAlso Not String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
				Throw New ApplicationException("Invalid sort clause: " & strOrderBy)
			End If

		Next

		' The original text is returned untouched, spacing and case included, so the text appended
		' to the query is exactly the text that was checked.
		Return strOrderBy

	End Function

#End Region

End Class
