' Reads, deletes and looks up rows of the xConfigurations table, whose columns are
' ConfigurationKey, ConfigurationPC and ConfigurationValue. Read methods build a SELECT and may
' add a WHERE, built either from a key/PC pair or from SqlParameter objects whose names, minus
' '@', serve as column names. They may also add an ORDER BY that CheckOrderBy7 must approve, and a
' SqlDataAdapter then loads the rows into the DataSet table named xConfigurations. Delete methods
' build the same kind of WHERE and run a DELETE, either on a connection they open themselves or on
' the caller's connection and transaction. LookupDataRowFromTable searches rows already held in
' memory instead of the database.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxConfigurations

	'' <summary>
	'' Populates the specified data-set's "xConfigurations" DataTable, executing a SQL like sort and using the 
	'' specified SQL query.
	'' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
            ' Holds one predicate per parameter; they are joined with AND, so each parameter
            ' narrows the result further.
            Dim lstrCriteria As New List(Of String)

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

            ' Each parameter name, minus its '@', becomes the bracketed column name, and the name
            ' itself stays in the text as the placeholder its value binds to. Example:
            ' @ConfigurationKey holding "A%" and @ConfigurationPC holding 5 give WHERE
            ' [ConfigurationKey] LIKE @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC.
            For Each lspParam As SqlParameter In aspParams
                ' A name without '@' would leave a placeholder that matches no parameter, so it is
                ' rejected before any SQL is sent.
                If Not (lspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                ' Only String values use LIKE, so the caller can put % or _ wildcards in them; any
                ' other value type, including Nothing, is compared with =.
                If TypeOf (lspParam.Value) Is String Then
                    lstrCriteria.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                Else
                    lstrCriteria.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next
            ' With no parameters the WHERE is left out and every row is read.
            If lstrCriteria.Count > 0 Then
                strSQL = strSQL & " WHERE " & String.Join(" AND ", lstrCriteria.ToArray())
            End If
            ' The sort text is appended verbatim, so CheckOrderBy7 must approve it first; it
            ' throws on anything but a column list, and that exception is wrapped like any other.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy7(strOrderBy)

            ' This overload gives the command no transaction, so SqlClient rejects it on a
            ' connection that has a pending local transaction; the transaction overloads below
            ' cover that case.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                ' Query timeout in seconds.
                cmdCommand.CommandTimeout = 30
                ' Attaches the same SqlParameter objects that the WHERE text names, which supplies
                ' their values.
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdSqlDataAdapter As New SqlDataAdapter(cmdCommand)
                    ' Fill opens the connection if it is closed and closes it again afterwards. It
                    ' adds rows to the DataSet's xConfigurations table, creating the table if
                    ' needed, and does not clear rows already there.
                    sdSqlDataAdapter.Fill(dsDataSet, "xConfigurations")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not hidden inside an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Other errors, including a failed '@' check or a rejected sort, are wrapped with the
            ' table name and the original message, and the original is kept as InnerException.
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
	End Sub

	'' <summary>
	'' Populates the specified data-set's "xConfigurations" DataTable, using the 
	'' specified SQL query.
	'' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal strConfigurationKey As System.String, ByVal strConfigurationPC As System.String)
		Try

			' Matches one exact key/PC pair with =. Both values are bound as parameters, so they
			' need no quoting.
			Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"


			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				cmdCommand.CommandTimeout = 30
				' AddWithValue takes the SQL type from the .NET value. A Nothing string leaves the
				' parameter without a value, which SqlClient reports as not supplied when the
				' command runs.
				cmdCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
				cmdCommand.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)

				Using sdSqlDataAdapter As New SqlDataAdapter(cmdCommand)
					sdSqlDataAdapter.Fill(dsDataSet, "xConfigurations")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try
	End Sub

	'' <summary>
	'' Populates the specified data-set's "xConfigurations" DataTable, executing a SQL sort and using the 
	'' specified SQL query.
	'' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strConfigurationKey As System.String, ByVal strConfigurationPC As System.String)
		Try

			' The ORDER BY follows the fixed WHERE, and the sort text is checked while the string
			' is built, before any command exists.
			Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC ORDER BY " & CheckOrderBy7(strOrderBy)


			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
				cmdCommand.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)

				Using sdSqlDataAdapter As New SqlDataAdapter(cmdCommand)
					sdSqlDataAdapter.Fill(dsDataSet, "xConfigurations")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try
	End Sub

	'' <summary>
	'' Populates the specified data-set's "xConfigurations" DataTable, using the 
	'' specified SQL query & transaction.
	'' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try

			' There is no WHERE, so the whole table is read.
			Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"


			' Passing the transaction enlists the command in it, which SqlClient requires while
			' the connection has a pending local transaction; the read then also sees that
			' transaction's uncommitted changes.
			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30

				Using sdSqlDataAdapter As New SqlDataAdapter(cmdCommand)
					' Fill neither commits nor rolls back; the caller owns both the transaction
					' and the connection.
					sdSqlDataAdapter.Fill(dsDataSet, "xConfigurations")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try
	End Sub

	'' <summary>
	'' Populates the specified data-set's "xConfigurations" DataTable, executing a SQL sort and using the 
	'' specified SQL query & transaction.
	'' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try

			' Reads the whole table sorted; for example, "ConfigurationPC, ConfigurationKey DESC"
			' passes the check and is appended as is.
			Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] ORDER BY " & CheckOrderBy7(strOrderBy)


			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30

				Using sdSqlDataAdapter As New SqlDataAdapter(cmdCommand)
					sdSqlDataAdapter.Fill(dsDataSet, "xConfigurations")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try
	End Sub

	'' <summary>
	'' Populates the specified data-set's "xConfigurations" DataTable, using the 
	'' specified SQL query & transaction.
	'' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
            Dim lstrCriteria As New List(Of String)

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

            For Each lspParam As SqlParameter In aspParams
                If Not (lspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                ' Unlike FillLike, every value here is compared with =, strings included, so a %
                ' in a string is matched literally.
                lstrCriteria.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
            Next
            ' An empty ParamArray reads every row.
            If lstrCriteria.Count > 0 Then
                strSQL = strSQL & " WHERE " & String.Join(" AND ", lstrCriteria.ToArray())
            End If

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdSqlDataAdapter As New SqlDataAdapter(cmdCommand)
                    sdSqlDataAdapter.Fill(dsDataSet, "xConfigurations")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
	End Sub

	'' <summary>
	'' Populates the specified data-set's "xConfigurations" DataTable, executing a SQL sort and using the 
	'' specified SQL query & transaction.
	'' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
            Dim lstrCriteria As New List(Of String)

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

            For Each lspParam As SqlParameter In aspParams
                If Not (lspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                ' Equality only, then ORDER BY; with no parameters this is the whole table,
                ' sorted.
                lstrCriteria.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
            Next
            If lstrCriteria.Count > 0 Then
                strSQL = strSQL & " WHERE " & String.Join(" AND ", lstrCriteria.ToArray())
            End If
            ' Checked after the WHERE is built, so a bad parameter name is reported before a bad
            ' sort.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy7(strOrderBy)

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdSqlDataAdapter As New SqlDataAdapter(cmdCommand)
                    sdSqlDataAdapter.Fill(dsDataSet, "xConfigurations")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
	End Sub

	'' <summary>
	'' Populates the specified data-set's "xConfigurations" DataTable, executing a SQL like query and using the 
	'' specified SQL query & transaction.
	'' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
            Dim lstrCriteria As New List(Of String)

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

            For Each lspParam As SqlParameter In aspParams
                If Not (lspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                ' String values use LIKE and others use =, as in FillLikeSort. No ORDER BY is
                ' added, so row order is whatever the server returns.
                If TypeOf (lspParam.Value) Is String Then
                    lstrCriteria.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                Else
                    lstrCriteria.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next
            If lstrCriteria.Count > 0 Then
                strSQL = strSQL & " WHERE " & String.Join(" AND ", lstrCriteria.ToArray())
            End If

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                ' Attaches the parameters that supply the values the placeholders name.
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdSqlDataAdapter As New SqlDataAdapter(cmdCommand)
                    sdSqlDataAdapter.Fill(dsDataSet, "xConfigurations")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
	End Sub

	'' <summary>
	'' Populates the specified data-set's "xConfigurations" DataTable, executing a SQL like sort and using the 
	'' specified SQL query & transaction.
	'' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
            Dim lstrCriteria As New List(Of String)

            Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations]"

            For Each lspParam As SqlParameter In aspParams
                If Not (lspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                ' Same LIKE-or-= choice per value; the sort below applies to the filtered rows.
                If TypeOf (lspParam.Value) Is String Then
                    lstrCriteria.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                Else
                    lstrCriteria.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next
            If lstrCriteria.Count > 0 Then
                strSQL = strSQL & " WHERE " & String.Join(" AND ", lstrCriteria.ToArray())
            End If
            ' The transaction does not affect the sort check; an invalid sort throws before the
            ' command is created.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy7(strOrderBy)

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdSqlDataAdapter As New SqlDataAdapter(cmdCommand)
                    sdSqlDataAdapter.Fill(dsDataSet, "xConfigurations")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
	End Sub

	'' <summary>
	'' Populates the specified data-set's "xConfigurations" DataTable, using the 
	'' specified SQL query & transaction.
	'' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strConfigurationKey As System.String, ByVal strConfigurationPC As System.String)
		Try

			' The same exact-pair query as the overload without a transaction, run inside the
			' caller's transaction.
			Dim strSQL As String = "SELECT [ConfigurationKey], [ConfigurationPC], [ConfigurationValue] FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"


			Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
				cmdCommand.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)

				Using sdSqlDataAdapter As New SqlDataAdapter(cmdCommand)
					sdSqlDataAdapter.Fill(dsDataSet, "xConfigurations")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.Fill: Error retrieving data from table ""xConfigurations"": " & ex.Message, ex)
		End Try
	End Sub

	'' <summary>
	'' Deletes the data from table "xConfigurations"
	'' </summary>
	Friend Shared Sub Delete(ByVal strConfigurationKey As System.String, ByVal strConfigurationPC As System.String)
		Try

			' Removes the rows matching both values. Matching nothing is not an error, because the
			' row count from ExecuteNonQuery is not checked.
			Dim strSQL As String = "DELETE FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"

			' using connection
			Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				' Opens its own connection from mdlDeclarations.g_strConnectionString, so this
				' delete runs outside any transaction the caller holds and takes effect at once.
				scConnection.Open()

				Using cmd As New SqlCommand(strSQL, scConnection)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
					cmd.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)

					cmd.ExecuteNonQuery()
				End Using

				' Closed here on success; disposal at End Using also closes the connection when
				' ExecuteNonQuery throws.
				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.Delete: Error deleting data from table ""xConfigurations"": " & ex.Message, ex)
		End Try
	End Sub

	'' <summary>
	'' Deletes the data from table "xConfigurations"
	'' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
		Try

            Dim lstrCriteria As New List(Of String)

            ' If no parameters are given, no WHERE is added and every row of the table is deleted.
            Dim strSQL As String = "DELETE FROM [xConfigurations]"

			' using connection
			Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
				' Opened before the criteria are built; the Using still closes it if the '@' check
				' throws.
				scConnection.Open()

                For Each lspParam As SqlParameter In aspParams
                    If Not (lspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                    ' Equality only; for example, @ConfigurationPC alone deletes every row for
                    ' that PC, whatever its key.
                    lstrCriteria.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                Next
                If lstrCriteria.Count > 0 Then
                    strSQL = strSQL & " WHERE " & String.Join(" AND ", lstrCriteria.ToArray())
                End If

                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    ' Runs outside any transaction on the connection opened above.
                    cmdCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.Delete: Error deleting data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
	End Sub

	'' <summary>
	'' Deletes the data from table "xConfigurations"
	'' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal strConfigurationKey As System.String, ByVal strConfigurationPC As System.String)
		Try

			Dim strSQL As String = "DELETE FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"


			' Runs on the caller's connection, which must already be open because ExecuteNonQuery
			' does not open it; the connection stays open afterwards.
			Using cmd As New SqlCommand(strSQL, scConnection)
				cmd.CommandTimeout = 30
				cmd.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
				cmd.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)

				' The number of affected rows is discarded, so deleting nothing succeeds silently.
				cmd.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.Delete: Error deleting data from table ""xConfigurations"": " & ex.Message, ex)
		End Try
	End Sub

	'' <summary>
	'' Deletes the data from table "xConfigurations"
	'' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try

            Dim lstrCriteria As New List(Of String)

            ' An empty ParamArray deletes all rows, as in the overload that opens its own
            ' connection.
            Dim strSQL As String = "DELETE FROM [xConfigurations]"

            For Each lspParam As SqlParameter In aspParams
                If Not (lspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                lstrCriteria.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
            Next
            If lstrCriteria.Count > 0 Then
                strSQL = strSQL & " WHERE " & String.Join(" AND ", lstrCriteria.ToArray())
            End If

            ' There is no transaction argument, so this fails on a connection with a pending local
            ' transaction; use the overload below there.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                cmdCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.Delete: Error deleting data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
	End Sub

	'' <summary>
	'' Deletes the data from table "xConfigurations"
	'' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strConfigurationKey As System.String, ByVal strConfigurationPC As System.String)
		Try

			Dim strSQL As String = "DELETE FROM [xConfigurations] WHERE [ConfigurationKey] = @ConfigurationKey AND [ConfigurationPC] = @ConfigurationPC"


			' Runs inside the caller's transaction, so the delete is undone if the caller rolls
			' back.
			Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				cmd.Parameters.AddWithValue("@ConfigurationKey", strConfigurationKey)
				cmd.Parameters.AddWithValue("@ConfigurationPC", strConfigurationPC)

				cmd.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxConfigurations.Delete: Error deleting data from table ""xConfigurations"": " & ex.Message, ex)
		End Try
	End Sub

	'' <summary>
	'' Deletes the data from table "xConfigurations"
	'' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try

            Dim lstrCriteria As New List(Of String)

            Dim strSQL As String = "DELETE FROM [xConfigurations]"

            ' Same rule as the other deletes: each name must start with '@', and its remainder is
            ' the column name.
            For Each lspParam As SqlParameter In aspParams
                If Not (lspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                lstrCriteria.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
            Next
            If lstrCriteria.Count > 0 Then
                strSQL = strSQL & " WHERE " & String.Join(" AND ", lstrCriteria.ToArray())
            End If

            ' Enlisted in the caller's transaction; the connection must be open and belong to that
            ' transaction.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                cmdCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxConfigurations.Delete: Error deleting data from table ""xConfigurations"": " & ex.Message, ex)
        End Try
	End Sub

	'' <summary>
	'' Returns the first DataRow matching the specified parameter values.
	'' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbxConfigurations.clsDtxConfigurations, ByVal ParamArray aspParams() As SqlParameter) As clsDbxConfigurations.clsDrxConfigurations
        ' Builds a DataTable.Select filter string rather than SQL, so values are written as
        ' literals; Select takes no parameters.
        Dim lstrCriteria As New List(Of String)
		Try

			' Only the name and value of each parameter are used. Substring(1) strips the single
			' leading '@' to give the column name.
			For Each lspParam As SqlParameter In aspParams
				If Not (lspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				' String is tested before IsNumeric, so a numeric-looking string such as "42" is
				' still quoted. Embedded quotes are doubled, so it's becomes 'it''s'.
				If TypeOf (lspParam.Value) Is String Then
                    lstrCriteria.Add(lspParam.ParameterName.Substring(1) & " = '" & DirectCast(lspParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf (lspParam.Value) Is Boolean Then
                    ' The Boolean is concatenated as True or False, words that the filter syntax
                    ' accepts.
                    lstrCriteria.Add(lspParam.ParameterName.Substring(1) & " = " & CBool(lspParam.Value))
                ElseIf TypeOf (lspParam.Value) Is Date Then
                    ' Dates go between # signs and use the invariant culture, so the filter is
                    ' written the same way in every locale.
                    lstrCriteria.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, lspParam.ParameterName.Substring(1) & " = #{0}#", lspParam.Value))
                ElseIf IsNumeric(lspParam.Value) Then
                    ' The invariant culture keeps the decimal point a dot, so 1.5 is written as
                    ' 1.5 even where the current culture uses a comma.
                    lstrCriteria.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, lspParam.ParameterName.Substring(1) & " = {0}", lspParam.Value))
                ElseIf TypeOf (lspParam.Value) Is Guid Then
                    ' Guids are written in their standard hyphenated text form between quotes.
                    lstrCriteria.Add(lspParam.ParameterName.Substring(1) & " = '" & DirectCast(lspParam.Value, Guid).ToString() & "'")
                Else
                    ' Any other type is refused, DBNull included. A Nothing value matches no
                    ' branch, also fails at this line, and ends in the wrapped exception.
                    Throw New ApplicationException("Cannot select by data type '" & lspParam.Value.GetType().ToString() & "' on field [" & lspParam.ParameterName.Substring(1) & "]")
                End If
			Next

			' Criteria are joined with AND. With no parameters the filter is empty, Select returns
			' all rows, and so the table's first row comes back. The DirectCast needs Select to
			' return an array of the typed row class.
			Dim drxFound As clsDbxConfigurations.clsDrxConfigurations() = DirectCast(dtTable.Select(String.Join(" AND ", lstrCriteria.ToArray())), clsDbxConfigurations.clsDrxConfigurations())
			' When nothing matches, Nothing is returned instead of an exception being thrown, so
			' callers must check the result.
			If drxFound Is Nothing OrElse drxFound.Length = 0 Then Return Nothing

			' Only the first match is returned, in Select's order, because no sort expression is
			' given.
			Return drxFound(0)

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Wrapping covers a rejected type, a bad filter and a failed cast alike.
			Throw New ApplicationException("clsDbxConfigurations.LookupDataRowFromTable: Error filtering data in table ""xConfigurations"": " & ex.Message, ex)
		End Try

	End Function

	'' <summary>
	'' Accepts only a list of column names, each optionally followed by ASC or DESC.
	'' </summary>
	Private Shared Function CheckOrderBy7(ByVal strOrderBy As String) As String
		' Accepts one or more comma-separated names made of letters, digits or underscores, each
		' optionally in square brackets and optionally followed by ASC or DESC in any case, with
		' spaces allowed around them. Example: "ConfigurationKey desc, [ConfigurationPC]" passes,
		' while "ConfigurationKey + 1", an empty string and Nothing throw.
		If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
			Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
		End If
		' Returned unchanged, surrounding spaces included, so callers append exactly the text that
		' was checked.
		Return strOrderBy
	End Function

End Class
