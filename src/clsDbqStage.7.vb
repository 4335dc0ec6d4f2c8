' Reads rows of the qStage table (StageID, StageDescription, StageIsActive) into a DataSet,
' deletes rows from it, and filters rows already held in memory. Fill, FillSort, FillLike and
' FillLikeSort all build a SELECT the same way: each SqlParameter's name, minus the "@", names a
' column, and the conditions are joined with AND. The sorted variants then add an ORDER BY that
' ValidateOrderBy checks first. The Param* helpers create parameters whose names follow this
' convention. The Delete overloads either open their own connection from g_strConnectionString or
' use the caller's connection and optional transaction, while the Lookup functions turn the same
' parameters into a DataTable.Select filter instead of SQL.
Imports System.Text.RegularExpressions
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Globalization

''' <summary>
''' Class used to retrieve/update/insert/delete rows in table [dbo].[qStage]
''' </summary>
Partial Friend NotInheritable Class clsDbqStage

#Region "Partial Class Methods"

    ''' <summary>
    ''' Fills the data set with rows from table [dbo].[qStage].
    ''' </summary>
    ''' <remarks>SELECT statement. Allows parameters to filter values by column.</remarks>
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)
        ' The caller owns the connection and may pass Nothing for the transaction.
        ' SqlDataAdapter.Fill opens a closed connection for the call and closes it again, but
        ' leaves an already open one open.
        Try

            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSelect = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]"

            ' Each parameter name doubles as both column and placeholder, so ParamStageID(5) adds
            ' "[StageID] = @StageID" with value 5. With no parameters the list stays empty, no
            ' WHERE is added and every row is selected.
            For Each spParam In aspParams
                ' The name is checked first because the same name is pasted into the SQL as the
                ' placeholder. A name without "@" would not bind to the parameter and would yield
                ' a broken condition.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create the command, assign parameters
            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                ' The parameter objects passed in are attached to the command only after the text
                ' is built, so their names must match the placeholders produced by the loop above.
                cmdCommand.Parameters.AddRange(aspParams)
                ' Create the adapter and fill the dataset
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    ' The rows go into the DataSet table named "qStage", which the adapter creates
                    ' if it does not exist yet. Calling Fill again on the same DataSet adds rows
                    ' to that table rather than replacing it.
                    daAdapter.Fill(dsDataSet, "qStage")

                End Using

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' ThreadAbortException is rethrown unchanged so it keeps its own type and is not
            ' wrapped by the general handler below.
            Throw

        Catch ex As Exception

            ' All other failures, including the missing "@" check, reach the caller as
            ' ApplicationException with the original exception kept as InnerException.
            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the data set with sorted rows from table [dbo].[qStage].
    ''' </summary>
    ''' <remarks>SELECT statement. Allows parameters to filter values by column.</remarks>
    Friend Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSelect = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' The sort text is concatenated into the SQL rather than bound as a parameter. It
            ' therefore has to pass ValidateOrderBy, whose exception is wrapped by the handler
            ' below like any other failure.
            strSelect &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Create the command, assign parameters
            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                ' Create the adapter and fill the dataset
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    daAdapter.Fill(dsDataSet, "qStage")

                End Using

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the data set with rows from table [dbo].[qStage], matching string values with LIKE.
    ''' </summary>
    ''' <remarks>SELECT statement. Allows parameters to filter values by column.</remarks>
    Friend Shared Sub FillLike( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSelect = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column test depends only on the value's runtime type. A String value from
                ' either ParamStageDescription or LikeParamStageDescription is compared with LIKE,
                ' so any "%", "_" or "[" it contains acts as a pattern. For example,
                ' LikeParamStageDescription("ab") sends "%ab%" and matches any description
                ' containing "ab".
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create the command, assign parameters
            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                ' Create the adapter and fill the dataset
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    daAdapter.Fill(dsDataSet, "qStage")

                End Using

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the data set with sorted rows from table [dbo].[qStage], matching string values with LIKE.
    ''' </summary>
    ''' <remarks>SELECT statement. Allows parameters to filter values by column.</remarks>
    Friend Shared Sub FillLikeSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSelect = "SELECT [StageID], [StageDescription], [StageIsActive]" & _
                " FROM [qStage]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same LIKE-or-equals choice as FillLike. Sorting is applied after the WHERE
                ' clause.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            strSelect &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Create the command, assign parameters
            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                ' Create the adapter and fill the dataset
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    daAdapter.Fill(dsDataSet, "qStage")

                End Using

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the data set with one row from table [dbo].[qStage].
    ''' </summary>
    ''' <remarks>Return a row for table [dbo].[qStage] given the row's primary key.</remarks>
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngStageID As Long)
        Try

            Dim strSelect As String

            ' This is a fixed primary-key query, so at most one row is added, and none when the id
            ' does not exist.
            strSelect = "SELECT [StageID], [StageDescription], [StageIsActive] FROM [qStage] WHERE [StageID] = @StageID"

            ' Create the command, assign parameters
            Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, which gives BigInt, the
                ' same type ParamStageID sets explicitly.
                cmdCommand.Parameters.AddWithValue("@StageID", lngStageID)
                ' Create the adapter and fill the dataset
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    daAdapter.Fill(dsDataSet, "qStage")

                End Using

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqStage.Fill: Error retrieving data from table ""qStage"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes a row from table [dbo].[qStage]
    ''' </summary>
    ''' <remarks>DELETE statement with WHERE clause selecting on the primary key.</remarks>
    Friend Shared Sub Delete( _
        ByVal lngStageID As Long)

        Try

            Dim strDelete As String

            strDelete = "DELETE FROM [qStage] WHERE [StageID] = @StageID"

            ' This overload opens its own connection, so the delete runs outside any transaction
            ' the caller holds and takes effect immediately.
            Using cnConnection As New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                ' Create the command, assign parameters
                Using cmdCommand As New SqlCommand(strDelete, cnConnection)

                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddWithValue("@StageID", lngStageID)

                    cmdCommand.ExecuteNonQuery()

                End Using

                ' The Using block would also close the connection. It is disposed even when
                ' ExecuteNonQuery throws.
                cnConnection.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqStage.Delete: Error deleting data from table ""qStage"": " & ex.Message, ex)

        End Try

    End Sub
    ''' <summary>
    ''' Deletes the rows matching every given column = value pair, on a private connection.
    ''' </summary>
    Friend Shared Sub Delete( _
        ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            Dim strDelete As String

            ' When no parameters are passed, no WHERE clause is added and the statement removes
            ' every row in qStage.
            strDelete = "DELETE FROM [qStage]"

            Using cnConnection As New SqlConnection(g_strConnectionString)

                cnConnection.Open()

                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next

                If lstWhere.Count > 0 Then strDelete &= " WHERE " & Join(lstWhere.ToArray, " AND ")

                ' Create the command, assign parameters
                Using cmdCommand As New SqlCommand(strDelete, cnConnection)

                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    cmdCommand.ExecuteNonQuery()

                End Using

                cnConnection.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqStage.Delete: Error deleting data from table ""qStage"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open because ExecuteNonQuery does not
    ''' open it. No transaction is assigned, so on a connection with a pending SqlTransaction,
    ''' ExecuteNonQuery raises InvalidOperationException.
    ''' </summary>
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal lngStageID As Long)

        Try

            Dim strDelete As String

            strDelete = "DELETE FROM [qStage] WHERE [StageID] = @StageID"

            ' Create the command, assign parameters
            Using cmdCommand As New SqlCommand(strDelete, scConnection)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@StageID", lngStageID)

                cmdCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqStage.Delete: Error deleting data from table ""qStage"": " & ex.Message, ex)

        End Try

    End Sub
    ''' <summary>
    ''' Parameter-filtered delete on the caller's open connection. As with the other filtered
    ''' overloads, an empty parameter list deletes all rows.
    ''' </summary>
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim strDelete As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strDelete = "DELETE FROM [qStage]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strDelete &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create the command, assign parameters
            Using cmdCommand As New SqlCommand(strDelete, scConnection)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                cmdCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqStage.Delete: Error deleting data from table ""qStage"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the key-based delete inside the caller's transaction, so it is undone if that
    ''' transaction is rolled back.
    ''' </summary>
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngStageID As Long)
        Try

            Dim strDelete As String

            strDelete = "DELETE FROM [qStage] WHERE [StageID] = @StageID"

            ' Create the command, assign parameters
            Using cmdCommand As New SqlCommand(strDelete, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@StageID", lngStageID)

                cmdCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqStage.Delete: Error deleting data from table ""qStage"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Filtered delete inside the caller's transaction, using the same name-to-column rule as Fill.
    ''' </summary>
    Friend Shared Sub Delete( _
    ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim strDelete As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strDelete = "DELETE FROM [qStage]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strDelete &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create the command, assign parameters
            Using cmdCommand As New SqlCommand(strDelete, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                cmdCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqStage.Delete: Error deleting data from table ""qStage"": " & ex.Message, ex)

        End Try

    End Sub


#End Region ' Partial Class Methods

#Region "Methods"

    ''' <summary>
    ''' Searches an in-memory typed table instead of the database. Parameters are rendered as a
    ''' DataTable.Select expression, and the first matching row is returned, or Nothing if none
    ''' match.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtqStage, ByVal ParamArray aspParams() As SqlParameter) As clsDrqStage

        Dim strSelect As New List(Of String)

        Try

            Dim spParam As SqlParameter

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Each value is written as a literal in DataTable expression syntax. A String is
                ' quoted with single quotes doubled, so "O'Neil" becomes StageDescription =
                ' 'O''Neil'. Strings are tested first so that numeric-looking text stays quoted,
                ' and Boolean comes before IsNumeric because VB's IsNumeric also returns True for
                ' a Boolean.
                If TypeOf spParam.Value Is String Then
                    strSelect.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    strSelect.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is Date Then
                    ' The invariant culture keeps the date inside #...# in a form the expression
                    ' parser reads, whatever the current culture is.
                    strSelect.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Numbers are also formatted with the invariant culture, so ParamStageID(5)
                    ' yields StageID = 5 and a decimal separator is always ".".
                    strSelect.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    strSelect.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    ' A DBNull value falls through every test and is rejected here. A value of
                    ' Nothing fails on GetType instead, and both cases are wrapped by the handler
                    ' below.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If

            Next

            ' Search for rows using filter
            Dim drFound() As clsDrqStage = dtTable.Select(String.Join(" AND ", strSelect.ToArray()))

            ' With no parameters the filter string is empty, and Select then returns all rows, so
            ' the first row of the table comes back.
            If drFound Is Nothing OrElse drFound.Length() = 0 Then
                Return Nothing
            Else
                Return drFound(0)
            End If

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbqStage.LookupDataRowFromTable: Error filtering data in table ""qStage"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Builds the same Select filter as LookupDataRowFromTable but returns every match, copied into
    ''' a new clsDtqStage. An empty parameter list copies all rows.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtqStage, ByVal ParamArray aspParams() As SqlParameter) As clsDtqStage

        Dim spParam As SqlParameter

        Dim strSelect As New List(Of String)

        Try

            Dim drFound() As clsDrqStage
            Dim drResult As clsDrqStage
            Dim tblResult As New clsDtqStage

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then
                    strSelect.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    strSelect.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is Date Then
                    strSelect.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    strSelect.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    strSelect.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If

            Next

            ' Search for rows using filter
            drFound = dtTable.Select(String.Join(" AND ", strSelect.ToArray()))

            If drFound IsNot Nothing Then
                ' Iterate over each found row and add to result table
                For Each drResult In drFound
                    ' ImportRow copies values and row state into the result table, leaving the
                    ' source row in dtTable; a DataRow cannot belong to two tables at once.
                    tblResult.ImportRow(drResult)
                Next
            End If

            ' With no matches, an empty table is returned, not Nothing.
            Return tblResult

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqStage.LookupDataTableFromTable: Error filtering data in table ""qStage"": " & ex.Message, ex)
        End Try

    End Function

    ' Accepts only a list of the table's columns, each optionally followed by ASC or DESC
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String

        ' One sort item is an optionally bracketed column name, optionally prefixed by qStage.,
        ' optionally followed by ASC or DESC, with spaces allowed around it. "StageDescription
        ' DESC, [qStage].[StageID]" passes, while anything with other words or punctuation does
        ' not.
        Dim strItem As String = "\s*(\[?qStage\]?\.)?\[?(StageID|StageDescription|StageIsActive)\]?(\s+(ASC|DESC))?\s*"

        ' The pattern is anchored at both ends and needs at least one item, so Nothing, an empty
        ' string or extra trailing text is rejected. IgnoreCase lets "stageid asc" through.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^" & strItem & "(," & strItem & ")*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If

        ' The accepted text is returned unchanged and is inserted into the SQL exactly as given.
        Return strOrderBy

    End Function

#End Region ' Methods 

#Region "Parameter Helper Functions"

    Friend Shared Function ParamStageID( _
        ByVal lngStageID As Long) As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@StageID"
        spParam.SqlDbType = SqlDbType.BigInt
        spParam.Value = lngStageID

        Return spParam

    End Function

    Friend Shared Function ParamStageDescription( _
        ByVal strStageDescription As String) As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@StageDescription"
        ' A plain String value still makes the FillLike variants use LIKE, without the wildcards
        ' added by LikeParamStageDescription.
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strStageDescription

        Return spParam

    End Function

    Friend Shared Function LikeParamStageDescription( _
        ByVal strStageDescription As String) As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@StageDescription"
        spParam.SqlDbType = SqlDbType.VarChar
        ' "[" is escaped before "%" and "_" because those replacements insert brackets of their
        ' own. The other order would turn "[%]" into "[[]%]". Example: "5%_a" becomes
        ' "%5[%][_]a%", which matches the literal text anywhere in the column. A Nothing argument
        ' throws.
        spParam.Value = "%" & strStageDescription.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"

        Return spParam

    End Function
    Friend Shared Function ParamStageIsActive( _
        ByVal blnStageIsActive As Boolean) As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@StageIsActive"
        spParam.SqlDbType = SqlDbType.Bit
        ' Bit maps to the Boolean value, and LookupDataRowFromTable renders this parameter as
        ' StageIsActive = True or False.
        spParam.Value = blnStageIsActive

        Return spParam

    End Function

#End Region ' Parameter Helper Functions 
#Region "Custom Table Class"

    Partial Friend Class clsDtqStage
        Inherits TypedTableBase(Of clsDrqStage)

#Region "Class Member Declarations"

        ''' <summary>
        ''' Backing fields for the column properties. They hold Nothing until InitClass or InitVars
        ''' runs.
        ''' </summary>
        Private m_dcStageID As DataColumn
        Private m_dcStageDescription As DataColumn
        Private m_dcStageIsActive As DataColumn

#End Region 'Class Member Declarations

#Region "Constructor"

        ''' <summary>
        ''' InitClass runs between BeginInit and EndInit, so the table's setup completes before it
        ''' is used. The table name "qStage" matches the name the Fill methods load into.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "qStage"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from an existing table. No columns are added and no
        ''' column fields are set here.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' The table must belong to a DataSet, because its DataSet's settings are read. Case
            ' sensitivity, locale and namespace are copied only where they differ from the
            ' DataSet, so otherwise they follow whichever DataSet this table joins.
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
        ''' Serialization constructor. The base class restores the table, and InitVars then runs on
        ''' the restored table.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

#End Region 'Constructor

#Region "Class Property Declarations"

        Public ReadOnly Property StageIDColumn() As DataColumn
            Get
                Return Me.m_dcStageID
            End Get
        End Property

        Public ReadOnly Property StageDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcStageDescription
            End Get
        End Property

        Public ReadOnly Property StageIsActiveColumn() As DataColumn
            Get
                Return Me.m_dcStageIsActive
            End Get
        End Property

        ''' <summary>
        ''' Gives the number of rows, read directly from Rows.Count.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the stored row to the typed row. This throws InvalidCastException if the row is
        ''' not a clsDrqStage, and the usual out-of-range error for a bad index.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrqStage
            Get
                Return CType(Me.Rows(index), clsDrqStage)
            End Get
        End Property

#End Region 'Class Property Declarations

#Region "Events"

        Public Event qStageRowChanging As qStageRowChangeEventHandler
        Public Event qStageRowChanged As qStageRowChangeEventHandler

#End Region 'Events

    End Class

#End Region 'Custom Table Class
End Class
