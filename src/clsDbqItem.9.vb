' Provides shared data-access routines for the qItem table: loading its thirteen columns into a
' DataSet, deleting rows, filtering rows already held in memory, and building typed SqlParameter
' objects. The Param and LikeParam factories name each parameter after a column with a leading @.
' The Fill, FillLike, Delete and Lookup overloads strip that @ back off and turn each parameter
' into one AND-joined condition, so callers pick rows just by passing parameters. Some overloads
' take a connection and transaction from the caller; others open their own connection. Each Fill,
' Delete and Lookup method rethrows failures as an ApplicationException wrapping the original,
' except a thread abort, which passes through unchanged.
Option Explicit On
Option Strict On

Imports System.Data.SqlTypes
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Data.Sql

Partial Friend Class clsDbqItem

#Region " Public Class Methods "

	''' <summary>
	''' Loads the rows whose ItemID equals lngItemID into the DataSet table named qItem, creating
	''' that table on first use; Fill adds to rows already there rather than clearing them. No
	''' transaction is attached, so this fails if scConnection has a pending local transaction. The
	''' connection may be closed, because SqlDataAdapter.Fill opens a closed connection and closes
	''' it again afterwards.
	''' </summary>
	Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, lngItemID As Long)

    ' ********************************************************************************
    ' Fill qItem table based on the given query
    ' ********************************************************************************
		Try

			' Get SQL query
			Dim strSQL As String =
					"SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], " &
							"[CompanyID], [WarrantyID], [LeadTimeID], " &
							"[ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] " &
					"FROM [qItem] " &
					"WHERE [ItemID] = @ItemID " &
					If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

			' Create Command
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

				' Set command timeout
				cmdToExecute.CommandTimeout = 30

				' Add parameters
				cmdToExecute.Parameters.AddWithValue("@ItemID", lngItemID)

				' Start using SqlDataAdapter to fill DataSet/DataTable
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					' Fill DataSet/DataTable
					daAdapter.Fill(dsDataSet, "qItem")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged so callers see the abort itself rather
			' than an ApplicationException; the same guard is repeated in every method below.
			Throw

		Catch ex As Exception
			' Any other error, including a timeout after the 30-second CommandTimeout, becomes an
			' ApplicationException naming the table, with the original kept as InnerException.
			Throw New ApplicationException("clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Loads every row of qItem with no filter and no ORDER BY, so row order is whatever the server
	''' returns. Passing stTransaction runs the read inside the caller's transaction, so it sees
	''' that transaction's uncommitted changes. It may be Nothing when the connection has no
	''' transaction.
	''' </summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction)

    ' ********************************************************************************
    ' Fill qItem table based on the given query
    ' ********************************************************************************
		Try

			' Get SQL query
			Dim strSQL As String =
					"SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], " &
							"[CompanyID], [WarrantyID], [LeadTimeID], " &
							"[ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] " &
					"FROM [qItem]"

			' Create Command
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout
				cmdToExecute.CommandTimeout = 30

				' Start using SqlDataAdapter to fill DataSet/DataTable
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					' Fill DataSet/DataTable
					daAdapter.Fill(dsDataSet, "qItem")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Works like the unfiltered Fill, but adds strOrderBy after ORDER BY as SQL text; a Nothing or
	''' blank value gives the same unsorted select. The sorted order is the order in which rows are
	''' added, so "[ItemCode] DESC" adds rows from the highest code to the lowest.
	''' </summary>
	Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction)

    ' ********************************************************************************
    ' Fill qItem table based on the given query
    ' ********************************************************************************
		Try

			' Get SQL query
			Dim strSQL As String =
					"SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], " &
							"[CompanyID], [WarrantyID], [LeadTimeID], " &
							"[ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] " &
					"FROM [qItem] " &
					If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)

			' Create Command
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout
				cmdToExecute.CommandTimeout = 30

				' Start using SqlDataAdapter to fill DataSet/DataTable
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					' Fill DataSet/DataTable
					daAdapter.Fill(dsDataSet, "qItem")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Loads the rows that match every passed parameter, each tested for equality against the
	''' column named after it; with no parameters the WHERE clause is left out and all rows are
	''' loaded. A SqlParameter can belong to only one command's collection, and disposing the
	''' command does not remove it, so each call needs freshly created parameters, such as those the
	''' Param factories below return.
	''' </summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter())

    ' ********************************************************************************
    ' Fill qItem table based on the given query
    ' ********************************************************************************
		Try

			' Get SQL query
			Dim strSQL As String,
					pParam As SqlParameter,
					lstWhere As New List(Of String)

			strSQL =
					"SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], " &
							"[CompanyID], [WarrantyID], [LeadTimeID], " &
							"[ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] " &
					"FROM [qItem]"

			' Each parameter becomes one condition. A name without the leading @ is refused before
			' any SQL is sent, because the name serves both as the column name and as the
			' placeholder in the statement.
			For Each pParam In aspParams
				If Not (pParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				' Trim strips @ from both ends, so "@ItemCode" yields "[ItemCode] = @ItemCode":
				' the column is bracketed, and the placeholder keeps its @ so it matches the
				' parameter added to the command.
				lstWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
			Next

			If lstWhere.Count > 0 Then

				' Conditions are ANDed, so ParamItemCode("A1") with ParamItemPrice(5) gives WHERE
				' [ItemCode] = @ItemCode AND [ItemPrice] = @ItemPrice.
				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")

			End If

			' Create Command
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout
				cmdToExecute.CommandTimeout = 30

				' Add the parameters
				cmdToExecute.Parameters.AddRange(aspParams)

				' Start using SqlDataAdapter To fill DataSet/DataTable
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					' Fill DataSet/DataTable
					daAdapter.Fill(dsDataSet, "qItem")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Filters exactly as the parameter Fill overload does and then sorts by strOrderBy. With no
	''' parameters and a blank strOrderBy it loads all rows unsorted.
	''' </summary>
	Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter())

    ' ********************************************************************************
    ' Fill qItem table based on the given query
    ' ********************************************************************************
		Try

			' Get SQL query
			Dim strSQL As String,
					pParam As SqlParameter,
					lstWhere As New List(Of String)

			strSQL =
					"SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], " &
							"[CompanyID], [WarrantyID], [LeadTimeID], " &
							"[ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] " &
					"FROM [qItem]"

			For Each pParam In aspParams
				If Not (pParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				lstWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
			Next

			If lstWhere.Count > 0 Then

				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")

			End If

			' ORDER BY must come after any WHERE. strOrderBy is inserted as SQL text rather than
			' as a parameter, so it must be a valid column list such as "[ItemCode]". For Nothing
			' or a blank value ORDER BY is left out.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

			' Create Command
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout
				cmdToExecute.CommandTimeout = 30

				' Add the parameters
				cmdToExecute.Parameters.AddRange(aspParams)

				' Start using SqlDataAdapter To fill DataSet/DataTable
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					' Fill DataSet/DataTable
					daAdapter.Fill(dsDataSet, "qItem")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Works like the parameter Fill overload, except that a parameter whose value is a String is
	''' compared with LIKE instead of =. This lets wildcard values from LikeParamItemCode or
	''' LikeParamItemDescription match substrings. Non-string values, Nothing and DBNull among them,
	''' still use =.
	''' </summary>
	Friend Shared Sub FillLike(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter())

    ' ********************************************************************************
    ' Fill qItem table based on the given query
    ' ********************************************************************************
		Try

			' Get SQL query
			Dim strSQL As String,
					pParam As SqlParameter,
					lstWhere As New List(Of String)

			strSQL =
					"SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], " &
							"[CompanyID], [WarrantyID], [LeadTimeID], " &
							"[ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] " &
					"FROM [qItem]"

			For Each pParam In aspParams
				If Not (pParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				' The test uses the value's runtime type, not its SqlDbType. A String from
				' ParamItemCode is therefore also compared with LIKE, which matches like equality
				' except that any %, _ or [ it contains acts as a pattern character.
				If TypeOf (pParam.Value) Is String Then
					lstWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
				Else
					lstWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then

				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")

			End If

			' Create Command
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout
				cmdToExecute.CommandTimeout = 30

				' Add the parameters
				cmdToExecute.Parameters.AddRange(aspParams)

				' Start using SqlDataAdapter To fill DataSet/DataTable
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					' Fill DataSet/DataTable
					daAdapter.Fill(dsDataSet, "qItem")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Applies the FillLike filter and then the same optional ORDER BY rule as FillSort, appended
	''' only once the WHERE clause is complete.
	''' </summary>
	Friend Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter())

    ' ********************************************************************************
    ' Fill qItem table based on the given query
    ' ********************************************************************************
		Try

			' Get SQL query
			Dim strSQL As String,
					pParam As SqlParameter,
					lstWhere As New List(Of String)

			strSQL =
					"SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], " &
							"[CompanyID], [WarrantyID], [LeadTimeID], " &
							"[ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] " &
					"FROM [qItem]"

			For Each pParam In aspParams
				If Not (pParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				If TypeOf (pParam.Value) Is String Then
					lstWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
				Else
					lstWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then

				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")

			End If

			' Nothing or whitespace leaves the query unsorted; any other text is copied verbatim
			' after ORDER BY.
			If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

			' Create Command
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout
				cmdToExecute.CommandTimeout = 30

				' Add the parameters
				cmdToExecute.Parameters.AddRange(aspParams)

				' Start using SqlDataAdapter To fill DataSet/DataTable
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					' Fill DataSet/DataTable
					daAdapter.Fill(dsDataSet, "qItem")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Transactional counterpart of the ItemID lookup: loads the rows whose ItemID equals
	''' lngItemID, adding nothing when there is no match. AddWithValue infers BigInt from the Long
	''' argument, the same type ParamItemID sets explicitly.
	''' </summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, lngItemID As Long)

    ' ********************************************************************************
    ' Fill qItem table based on the given query
    ' ********************************************************************************
		Try

			' Get SQL query
			Dim strSQL As String =
					"SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], " &
							"[CompanyID], [WarrantyID], [LeadTimeID], " &
							"[ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] " &
					"FROM [qItem] " &
					"WHERE [ItemID] = @ItemID"

			' Create Command
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout
				cmdToExecute.CommandTimeout = 30

				' Add parameters
				cmdToExecute.Parameters.AddWithValue("@ItemID", lngItemID)

				' Start using SqlDataAdapter to fill DataSet/DataTable
				Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

					' Fill DataSet/DataTable
					daAdapter.Fill(dsDataSet, "qItem")

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Deletes by ItemID using a connection opened here from g_strConnectionString, so the delete
	''' runs outside any caller transaction and commits on its own. Deleting an ID that does not
	''' exist is not an error, because the affected-row count from ExecuteNonQuery is discarded.
	''' </summary>
	Friend Shared Sub Delete(lngItemID As Long)

    ' ********************************************************************************
    ' Delete record from the qItem table based on primary key
    ' ********************************************************************************
		Try

			' Get SQL query
			Dim strSQL As String = "DELETE FROM [qItem] WHERE [ItemID] = @ItemID"

			' Create Connection
			Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)

				' Open the connection
				cnConnection.Open()

				' Create Command
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)

					' Set command timeout
					cmdToExecute.CommandTimeout = 30

					' Add the parameters
					cmdToExecute.Parameters.AddWithValue("@ItemID", lngItemID)

					' Run the command
					cmdToExecute.ExecuteNonQuery()

				End Using

				' Close the connection
				cnConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqItem.Delete: Error deleting data from table ""qItem"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Deletes, on its own connection, the rows that match every passed parameter by equality. With
	''' no parameters no WHERE clause is added, so the statement removes every row in qItem.
	''' </summary>
	Friend Shared Sub Delete(ParamArray aspParams As SqlParameter())

    ' ********************************************************************************
    ' Delete record from the qItem table based on the passed parameters
    ' ********************************************************************************

		Try

			' Get SQL query
			Dim strSQL As String,
					pParam As SqlParameter,
					lstWhere As New List(Of String)

			strSQL = "DELETE FROM [qItem]"

			' Create Connection
			Using cnConnection As New SqlConnection(g_strConnectionString)

				' Open the Connection
				cnConnection.Open()

				' Names are checked after the connection is opened. A bad name throws out of the
				' Using block, which closes the connection before the error is wrapped below.
				For Each pParam In aspParams
					If Not (pParam.ParameterName.StartsWith("@")) Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
					End If
					lstWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
				Next

				If lstWhere.Count > 0 Then

					strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")

				End If

				' Create Command
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)

					' Set command timeout
					cmdToExecute.CommandTimeout = 30

					' Add the parameters
					cmdToExecute.Parameters.AddRange(aspParams)

					' Run the command
					cmdToExecute.ExecuteNonQuery()

				End Using

				' Close the Connection
				cnConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqItem.Delete: Error deleting data from table ""qItem"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Deletes by ItemID on the caller's connection, which must already be open, because
	''' ExecuteNonQuery, unlike SqlDataAdapter.Fill, does not open it. No transaction is attached,
	''' so this fails if the connection has a pending local transaction; the connection is left
	''' open.
	''' </summary>
	Friend Shared Sub Delete(scConnection As SqlConnection, lngItemID As Long)

    ' ********************************************************************************
    ' Delete record from the qItem table based on primary key
    ' ********************************************************************************

		Try

			' Get SQL query
			Dim strSQL As String = "DELETE FROM [qItem] WHERE [ItemID] = @ItemID"

			' Create Command
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

				' Set command timeout
				cmdToExecute.CommandTimeout = 30

				' Add the parameters
				cmdToExecute.Parameters.AddWithValue("@ItemID", lngItemID)

				' Run the command
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqItem.Delete: Error deleting data from table ""qItem"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Caller-connection version of the parameter Delete. It builds the same AND-joined equality
	''' conditions, and an empty parameter list likewise deletes all rows.
	''' </summary>
	Friend Shared Sub Delete(scConnection As SqlConnection, ParamArray aspParams As SqlParameter())

    ' ********************************************************************************
    ' Delete records from the qItem table based on the passed parameters
    ' ********************************************************************************

		Try

			' Get SQL query
			Dim strSQL As String,
					pParam As SqlParameter,
					lstWhere As New List(Of String)

			strSQL = "DELETE FROM [qItem]"

			For Each pParam In aspParams
				If Not (pParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				lstWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
			Next

			If lstWhere.Count > 0 Then

				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")

			End If

			' Create Command
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

				' Set command timeout
				cmdToExecute.CommandTimeout = 30

				' Add the parameters
				cmdToExecute.Parameters.AddRange(aspParams)

				' Run the command
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqItem.Delete: Error deleting data from table ""qItem"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Same as the caller-connection ItemID delete, but enlisted in stTransaction, so the removal
	''' is undone if the caller rolls that transaction back.
	''' </summary>
	Friend Shared Sub Delete(scConnection As SqlConnection, stTransaction As SqlTransaction, lngItemID As Long)

    ' ********************************************************************************
    ' Delete record from the qItem table based on primary key
    ' ********************************************************************************

		Try

			' Get SQL query
			Dim strSQL As String = "DELETE FROM [qItem] WHERE [ItemID] = @ItemID"

			' Create Command
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout
				cmdToExecute.CommandTimeout = 30

				' Add the parameters
				cmdToExecute.Parameters.AddWithValue("@ItemID", lngItemID)

				' Run the command
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqItem.Delete: Error deleting data from table ""qItem"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Transactional parameter delete. Names are validated before the command runs, so a rejected
	''' name throws without sending anything inside the transaction.
	''' </summary>
	Friend Shared Sub Delete(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter())

    ' ********************************************************************************
    ' Delete records from the qItem table based on the passed parameters
    ' ********************************************************************************

		Try

			' Get SQL query
			Dim strSQL As String,
					pParam As SqlParameter,
					lstWhere As New List(Of String)

			strSQL = "DELETE FROM [qItem]"

			For Each pParam In aspParams
				If Not (pParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				lstWhere.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
			Next

			If lstWhere.Count > 0 Then

				strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")

			End If

			' Create Command
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout
				cmdToExecute.CommandTimeout = 30

				' Add the parameters
				cmdToExecute.Parameters.AddRange(aspParams)

				' Run the command
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqItem.Delete: Error deleting data from table ""qItem"": " & ex.Message, ex)

		End Try

	End Sub
	''' <summary>
	''' Searches rows already loaded in dtTable rather than the database, turning each parameter
	''' into a DataTable.Select filter term and returning the first match or Nothing. The
	''' SqlParameter objects serve only as name/value pairs and are never added to a command, so
	''' they can be reused afterwards.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(dtTable As clsDbqItem.clsDtqItem, ParamArray aspParams As SqlParameter()) As clsDbqItem.clsDrqItem

    ' ********************************************************************************
    ' Returns the first row of the given qItem table matching the passed parameters
    ' ********************************************************************************

		Dim pParam As SqlParameter,
				lstWhere As New List(Of String)

		Try

			For Each pParam In aspParams

				If Not (pParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)

				Else
					' String is tested before IsNumeric because IsNumeric("42") is True; checking
					' it first keeps a text value quoted as text instead of written as a bare
					' number.
					If TypeOf (pParam.Value) Is System.String Then

						' Single quotes are doubled for the filter syntax, so a value O'Neil on
						' @ItemCode gives ItemCode = 'O''Neil'. Substring(1) drops only the first
						' character, and the column name is not bracketed here.
						lstWhere.Add(pParam.ParameterName.Substring(1) & " = '" & CStr(pParam.Value).Replace("'", "''") & "'")

					ElseIf TypeOf (pParam.Value) Is System.Boolean Then

						' CStr of a Boolean gives True or False, which the filter syntax reads as
						' Boolean literals, for example ItemIsActive = True.
						lstWhere.Add(pParam.ParameterName.Substring(1) & " = " & CStr(CBool(pParam.Value)))

					ElseIf TypeOf (pParam.Value) Is System.DateTime Then

						' Dates go between # signs, formatted with the invariant culture, so the
						' filter parses the same under any regional settings.
						lstWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, pParam.ParameterName.Substring(1) & " = #{0}#", pParam.Value))

					ElseIf IsNumeric(pParam.Value) Then

						' Invariant number formatting writes a decimal point, so a price of 12.5
						' becomes ItemPrice = 12.5 even where the local culture uses a comma.
						lstWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, pParam.ParameterName.Substring(1) & " = {0}", pParam.Value))

					ElseIf TypeOf (pParam.Value) Is System.Guid Then

						' A Guid is written in its standard text form inside quotes.
						lstWhere.Add(pParam.ParameterName.Substring(1) & " = '" & pParam.Value.ToString() & "'")

					Else
						' Any other value type, such as a byte array, is refused, so filter terms
						' are built only for the types handled above.
						Throw New ApplicationException("Cannot select by data type '" & pParam.Value.GetType.ToString() & "' on field [" & pParam.ParameterName.Substring(1) & "]")

					End If

				End If

			Next

			' Terms are ANDed. With no parameters the filter is empty, Select returns every row,
			' and the table's first row is returned. The DirectCast needs Select to return an
			' array of the typed row class; a failed cast is wrapped like any other error.
			Dim drFoundRows As clsDbqItem.clsDrqItem() = DirectCast(dtTable.Select(String.Join(" AND ", lstWhere.ToArray)), clsDbqItem.clsDrqItem())

			If drFoundRows Is Nothing OrElse drFoundRows.Length = 0 Then
				Return Nothing

			Else
				' Only the first match is returned and other matches are ignored;
				' LookupDataTableFromTable returns all of them.
				Return drFoundRows(0)

			End If

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqItem.LookupDataRowFromTable: Error filtering data in table ""qItem"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Builds the filter the same way as LookupDataRowFromTable, but copies every match into a new
	''' typed table and returns it, so no match gives an empty table rather than Nothing.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(dtTable As clsDbqItem.clsDtqItem, ParamArray aspParams As SqlParameter()) As clsDbqItem.clsDtqItem

    ' ********************************************************************************
    ' Returns a new qItem table holding the rows matching the passed parameters
    ' ********************************************************************************

		Dim lstWhere As New List(Of String),
				pParam As SqlParameter,
				drFoundRows As clsDbqItem.clsDrqItem(),
				drFoundRow As clsDbqItem.clsDrqItem,
				dtReturn As clsDbqItem.clsDtqItem

		Try

			' The result table is created before filtering, so it exists to be returned even when
			' nothing matches.
			dtReturn = New clsDbqItem.clsDtqItem

			For Each pParam In aspParams

				If Not (pParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)

				Else
					If TypeOf (pParam.Value) Is System.String Then

						lstWhere.Add(pParam.ParameterName.Substring(1) & " = '" & CStr(pParam.Value).Replace("'", "''") & "'")

					ElseIf TypeOf (pParam.Value) Is System.Boolean Then

						lstWhere.Add(pParam.ParameterName.Substring(1) & " = " & CStr(CBool(pParam.Value)))

					ElseIf TypeOf (pParam.Value) Is System.DateTime Then

						lstWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, pParam.ParameterName.Substring(1) & " = #{0}#", pParam.Value))

					ElseIf IsNumeric(pParam.Value) Then

						lstWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, pParam.ParameterName.Substring(1) & " = {0}", pParam.Value))

					ElseIf TypeOf (pParam.Value) Is System.Guid Then

						lstWhere.Add(pParam.ParameterName.Substring(1) & " = '" & pParam.Value.ToString() & "'")

					Else
						Throw New ApplicationException("Cannot select by data type '" & pParam.Value.GetType.ToString() & "' on field [" & pParam.ParameterName.Substring(1) & "]")

					End If

				End If

			Next

			drFoundRows = DirectCast(dtTable.Select(String.Join(" AND ", lstWhere.ToArray)), clsDbqItem.clsDrqItem())

			If Not drFoundRows Is Nothing Then
				For Each drFoundRow In drFoundRows
					' ImportRow copies each row's values and row state into dtReturn. The returned
					' rows are copies, so editing them leaves dtTable unchanged.
					dtReturn.ImportRow(drFoundRow)
				Next
			End If

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbqItem.LookupDataTableFromTable: Error filtering data in table ""qItem"": " & ex.Message, ex)

		End Try

		' Reached only when no exception was raised, since every failure above leaves through a
		' Throw in a catch block.
		Return dtReturn

	End Function

	Friend Shared Function ParamItemID(lngItemID As Long) As SqlParameter

    ' ********************************************************************************
    ' Create a SqlParameter for the ItemID column
    ' ********************************************************************************
		Return New SqlParameter With {.ParameterName = "@ItemID", .SqlDbType = SqlDbType.BigInt, .Value = lngItemID}

	End Function

	''' <summary>
	''' Exact-match parameter. VarChar has no Size set, so SqlClient sizes it from the value.
	''' </summary>
	Friend Shared Function ParamItemCode(strItemCode As String) As SqlParameter

    ' ********************************************************************************
    ' Create a SqlParameter for the ItemCode column
    ' ********************************************************************************
		Return New SqlParameter With {.ParameterName = "@ItemCode", .SqlDbType = SqlDbType.VarChar, .Value = strItemCode}

	End Function

	''' <summary>
	''' Builds a contains pattern for LIKE. [ is escaped first so that the brackets added for % and
	''' _ are not escaped again: "5%_a" becomes "%5[%][_]a%", which matches any code containing the
	''' literal text 5%_a. It is meaningful only with FillLike or FillLikeSort, since Fill compares
	''' the whole pattern with =. A Nothing argument throws from Replace.
	''' </summary>
	Friend Shared Function LikeParamItemCode(strItemCode As String) As SqlParameter

    ' ********************************************************************************
    ' Create a SqlParameter for the ItemCode column
    ' ********************************************************************************
		Return New SqlParameter With {.ParameterName = "@ItemCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strItemCode.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}

	End Function

	Friend Shared Function ParamItemDescription(strItemDescription As String) As SqlParameter

    ' ********************************************************************************
    ' Create a SqlParameter for the ItemDescription column
    ' ********************************************************************************
		Return New SqlParameter With {.ParameterName = "@ItemDescription", .SqlDbType = SqlDbType.VarChar, .Value = strItemDescription}

	End Function

	''' <summary>
	''' Same escaping and wrapping as LikeParamItemCode, for descriptions; for example "50[x]"
	''' becomes "%50[[]x]%".
	''' </summary>
	Friend Shared Function LikeParamItemDescription(strItemDescription As String) As SqlParameter

    ' ********************************************************************************
    ' Create a SqlParameter for the ItemDescription column
    ' ********************************************************************************
		Return New SqlParameter With {.ParameterName = "@ItemDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strItemDescription.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}

	End Function

	''' <summary>
	''' Decimal is sent as SqlDbType.Money. The parameter-based Fill and Delete overloads compare it
	''' with =, while the Lookup functions write it as an invariant-culture number.
	''' </summary>
	Friend Shared Function ParamItemPrice(decItemPrice As Decimal) As SqlParameter

    ' ********************************************************************************
    ' Create a SqlParameter for the ItemPrice column
    ' ********************************************************************************
		Return New SqlParameter With {.ParameterName = "@ItemPrice", .SqlDbType = SqlDbType.Money, .Value = decItemPrice}

	End Function

	''' <summary>
	''' Equality parameter for ItemNote with no LIKE variant, though under FillLike its String value
	''' is still compared with LIKE.
	''' </summary>
	Friend Shared Function ParamItemNote(strItemNote As String) As SqlParameter

    ' ********************************************************************************
    ' Create a SqlParameter for the ItemNote column
    ' ********************************************************************************
		Return New SqlParameter With {.ParameterName = "@ItemNote", .SqlDbType = SqlDbType.VarChar, .Value = strItemNote}

	End Function

#End Region

End Class
