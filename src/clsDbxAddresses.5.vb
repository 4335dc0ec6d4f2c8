' Reads rows from the xAddresses table and returns them as a typed table, a typed data set or a
' single typed row. Every query selects the same nine columns. The variants differ only in their
' filter, whether string parameter values match with LIKE or =, and whether a caller-supplied
' ORDER BY is appended after ValidateAddressOrderBy accepts it. The filter is either none, a Long
' AddressID, or caller-supplied SqlParameters whose names become column names. Each method builds
' the SQL text, runs it through a SqlDataAdapter with a 30-second timeout, and wraps any failure
' except a thread abort in an ApplicationException that keeps the original as its inner exception.
Option Strict On
Option Explicit On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxAddresses

    ''' <summary>
    ''' Matches one ORDER BY item: one of the nine selected column names, optionally in square
    ''' brackets, optionally followed by whitespace and ASC or DESC, with surrounding whitespace
    ''' allowed. IgnoreCase makes 'suburbid desc' acceptable too. Because ^ and $ anchor the whole
    ''' item, an expression, a function call or any extra text after the name makes the match fail.
    ''' </summary>
    Private Shared ReadOnly mrxAddressOrderBy As New Regex("^\s*\[?(AddressID|AddressLine1|AddressLine2|SuburbID|StateID|AddressTypeID|PostcodeID|CountryID|CompanyID)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase)

    ''' <summary>
    ''' Checks a caller-supplied ORDER BY list before it is concatenated into SQL text, because
    ''' ORDER BY cannot be passed as a SqlParameter. It returns the input unchanged when it passes
    ''' and throws otherwise; it never rewrites the text.
    ''' </summary>
    Private Shared Function ValidateAddressOrderBy(ByVal strOrderBy As String) As String
        ' Nothing, empty or all-whitespace input comes back as is. Every caller below tests
        ' IsNullOrWhiteSpace before calling, so for them this branch is not reached.
        If strOrderBy Is Nothing OrElse strOrderBy.Trim() = "" Then Return strOrderBy
        ' Each comma-separated item is checked on its own. Example: 'SuburbID DESC,
        ' [AddressLine1]' splits into 'SuburbID DESC' and ' [AddressLine1]', and both match. A
        ' trailing comma, as in 'AddressID,', leaves an empty last item, which has no column name,
        ' fails the regex and throws.
        For Each strPart As String In strOrderBy.Split(","c)
            ' One bad item rejects the whole clause, and the message quotes the full input. The
            ' throw happens inside the caller's Try, so the caller rewraps it as a retrieval
            ' error.
            If Not mrxAddressOrderBy.IsMatch(strPart) Then _
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        Next
        ' The caller's own text is returned rather than a rebuilt list, so its spacing and
        ' brackets reach the SQL exactly as typed.
        Return strOrderBy
    End Function

#Region "Fill DataTable"

    ''' <summary>
    ''' Returns a clsDtxAddresses holding the xAddresses rows that match every supplied parameter.
    ''' Each parameter name, minus its '@', is used as the column name, so parameters must be named
    ''' after real columns. String values are compared with LIKE, so % or _ in them act as
    ''' wildcards; other values use =. With no parameters there is no WHERE, and the whole table
    ''' comes back.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDtxAddresses
        Dim strSQL As String
        Try
            ' Holds one condition per parameter. They are later joined with AND, so each added
            ' parameter narrows the result rather than widening it.
            Dim aslWhere As New List(Of String)
            '   Build SQL string
            strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " & _
            "[PostcodeID], [CountryID], [CompanyID] " & _
            "FROM [xAddresses]"
            '   Add parameters to SQL string
            For Each spParam In aspParams
                ' The leading '@' is required because the same name serves both as the SQL
                ' placeholder and, once trimmed, as the column name. This check runs before any
                ' command is created, so a bad name fails before the database is queried.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice follows the runtime type of Value: a String gets LIKE, while a
                ' number, DBNull or a Value of Nothing falls to the = branch.
                If TypeOf spParam.Value Is String Then
                    ' Example: ParameterName '@AddressLine1' with Value 'Unit 4%' gives
                    ' '[AddressLine1] LIKE @AddressLine1'. Trim('@'c) removes '@' from both ends
                    ' of the name, not only the front.
                    aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Example: '@CompanyID' with Value 5 gives '[CompanyID] = @CompanyID'.
                    aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Two parameters give, for example, ' WHERE [AddressLine1] LIKE @AddressLine1 AND
            ' [CompanyID] = @CompanyID'. The leading space matters because 'FROM [xAddresses]' has
            ' no trailing space.
            If aslWhere.Count > 0 Then strSQL += " WHERE " & Join(aslWhere.ToArray(), " AND ")
            '   Setup command object
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' the catch below wraps.
                scmCommand.CommandTimeout = 30
                '   Add parameters to command object
                scmCommand.Parameters.AddRange(aspParams)
                '   Setup data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    '   Fill the dataset
                    GetDataTableLike = New clsDtxAddresses
                    ' Fill opens the connection itself if it is closed and closes it again
                    ' afterwards; an already open connection is left open. The new table is
                    ' assigned to the function result before Fill, so the filled instance is what
                    ' the caller receives.
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch threx As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that the general catch below does not turn
            ' it into an ordinary ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is appended so the
            ' caller sees the cause without unwrapping.
            Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filtering as GetDataTableLike, with an optional ORDER BY appended after the
    ''' WHERE clause. strOrderBy comes first because a ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlConnection, _
                                                ByVal ParamArray aspParams() As SqlParameter) As clsDtxAddresses
        Dim strSQL As String
        Try
            Dim aslWhere As New List(Of String)
            '   Build SQL string
            strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " & _
            "[PostcodeID], [CountryID], [CompanyID] " & _
            "FROM [xAddresses]"
            '   Add parameters to SQL string
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' The WHERE clause must be appended before the ORDER BY that follows, since SQL
            ' requires that order. A blank strOrderBy adds nothing, leaving the row order to the
            ' server. Example: strOrderBy 'CompanyID, AddressLine1 DESC' with one @CompanyID
            ' parameter ends the SQL with ' WHERE [CompanyID] = @CompanyID ORDER BY CompanyID,
            ' AddressLine1 DESC'.
            If aslWhere.Count > 0 Then strSQL += " WHERE " & Join(aslWhere.ToArray(), " AND ")
            '   Add ORDER BY clause
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " & ValidateAddressOrderBy(strOrderBy)
            '   Setup command object
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                '   Add parameters to command object
                scmCommand.Parameters.AddRange(aspParams)
                '   Setup data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    '   Fill the dataset
                    GetDataTableLikeSort = New clsDtxAddresses
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch threx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose AddressID equals lngAddressID. If no row has that ID, the table is
    ''' empty rather than Nothing. The ID is bound as a parameter and never concatenated into the
    ''' text.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal lngAddressID As Long) As clsDtxAddresses
        Dim strSQL As String
        Try
            '   Build SQL string
            strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " & _
            "[PostcodeID], [CountryID], [CompanyID] " & _
            "FROM [xAddresses] " & _
            "WHERE [AddressID] = @AddressID"
            '   Setup command object
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                ' The Long passed to AddWithValue below is sent as a bigint parameter.
                scmCommand.CommandTimeout = 30
                '   Add parameters to command object
                scmCommand.Parameters.AddWithValue("@AddressID", lngAddressID)
                '   Setup data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    '   Fill the dataset
                    GetDataTable = New clsDtxAddresses
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch threx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Does the same AddressID lookup as GetDataTable, with an optional ORDER BY. With a single-ID
    ''' filter, the order only matters when several rows share that ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal lngAddressID As Long) As clsDtxAddresses
        Dim strSQL As String
        ' The WHERE text ends with a space so 'ORDER BY' can follow directly; when strOrderBy is
        ' blank, the If operator adds an empty string and the trailing space does no harm.
        ' ValidateAddressOrderBy runs while the string is being built, so an invalid clause throws
        ' before any command is created.
        Try
            '   Build SQL string
            strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " & _
            "[PostcodeID], [CountryID], [CompanyID] " & _
            "FROM [xAddresses] " & _
            "WHERE [AddressID] = @AddressID " & _
            If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & ValidateAddressOrderBy(strOrderBy))
            '   Setup command object
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                '   Add parameters to command object
                scmCommand.Parameters.AddWithValue("@AddressID", lngAddressID)
                '   Setup data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    '   Fill the dataset
                    GetDataTableSort = New clsDtxAddresses
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch threx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Fill DataSet"

    ''' <summary>
    ''' Returns the whole xAddresses table, unfiltered and in server order, inside a new
    ''' clsDsxAddresses data set.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsxAddresses
        Dim strSQL As String
        Try
            '   Build SQL string
            strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " & _
            "[PostcodeID], [CountryID], [CompanyID] " & _
            "FROM [xAddresses]"
            '   Setup command object
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                '   Setup data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    '   Fill the dataset
                    GetDataSet = New clsDsxAddresses
                    ' The rows go into the data set table named 'xAddresses'. Fill with a table
                    ' name maps the result to that table and creates it if the data set has none
                    ' of that name.
                    sdaAdapter.Fill(GetDataSet, "xAddresses")
                End Using
            End Using
        Catch threx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the whole table with an optional ORDER BY. With a blank strOrderBy it returns the
    ''' same rows as GetDataSet(scConnection).
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection) As clsDsxAddresses
        Dim strSQL As String
        ' Here the FROM text ends in a space, so the result of the If operator can be joined on
        ' directly.
        Try
            '   Build SQL string
            strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " & _
            "[PostcodeID], [CountryID], [CompanyID] " & _
            "FROM [xAddresses] " & _
            If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & ValidateAddressOrderBy(strOrderBy))
            '   Setup command object
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                '   Setup data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    '   Fill the dataset
                    GetDataSetSort = New clsDsxAddresses
                    sdaAdapter.Fill(GetDataSetSort, "xAddresses")
                End Using
            End Using
        Catch threx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set counterpart of the parameter filter, but every condition uses = whatever the
    ''' value's type. String values must therefore match exactly, and % is compared literally. A
    ''' call with a single Long argument matches the AddressID overload below exactly and does not
    ''' come here.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddresses
        Dim strSQL As String
        Try
            '   Build SQL string
            strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " & _
            "[PostcodeID], [CountryID], [CompanyID] " & _
            "FROM [xAddresses]"
            '   Add parameters to SQL string
            Dim aslWhere As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: '@AddressLine1' with Value 'Unit 4%' gives '[AddressLine1] =
                ' @AddressLine1', so only rows whose value is literally 'Unit 4%' are returned.
                aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aslWhere.Count > 0 Then strSQL += " WHERE " & Join(aslWhere.ToArray(), " AND ")
            '   Setup command object
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                '   Add parameters to command object
                scmCommand.Parameters.AddRange(aspParams)
                '   Setup data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    '   Fill the dataset
                    GetDataSet = New clsDsxAddresses
                    sdaAdapter.Fill(GetDataSet, "xAddresses")
                End Using
            End Using
        Catch threx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the exact-match parameter filter plus an optional validated ORDER BY and returns a data
    ''' set.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddresses
        Dim strSQL As String
        Try
            '   Build SQL string
            strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " & _
            "[PostcodeID], [CountryID], [CompanyID] " & _
            "FROM [xAddresses]"
            '   Add parameters to SQL string
            Dim aslWhere As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' As in the other sorted variants, the WHERE clause goes first and the validated ORDER
            ' BY is appended after it.
            If aslWhere.Count > 0 Then strSQL += " WHERE " & Join(aslWhere.ToArray(), " AND ")
            '   Add ORDER BY clause
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " & ValidateAddressOrderBy(strOrderBy)
            '   Setup command object
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                '   Add parameters to command object
                scmCommand.Parameters.AddRange(aspParams)
                '   Setup data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    '   Fill the dataset
                    GetDataSetSort = New clsDsxAddresses
                    sdaAdapter.Fill(GetDataSetSort, "xAddresses")
                End Using
            End Using
        Catch threx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set version of GetDataTableLike: string values use LIKE, others use =, and the result
    ''' lands in the 'xAddresses' table of a new clsDsxAddresses.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddresses
        Dim strSQL As String
        Try
            '   Build SQL string
            strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " & _
            "[PostcodeID], [CountryID], [CompanyID] " & _
            "FROM [xAddresses]"
            '   Add parameters to SQL string
            Dim aslWhere As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String value always takes LIKE here. A string without % or _ then behaves as
                ' an exact match, so no separate equality path is needed.
                If TypeOf spParam.Value Is String Then
                    aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aslWhere.Count > 0 Then strSQL += " WHERE " & Join(aslWhere.ToArray(), " AND ")
            '   Setup command object
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                '   Add parameters to command object
                scmCommand.Parameters.AddRange(aspParams)
                '   Setup data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    '   Fill the dataset
                    GetDataSetLike = New clsDsxAddresses
                    sdaAdapter.Fill(GetDataSetLike, "xAddresses")
                End Using
            End Using
        Catch threx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filter of GetDataSetLike with an optional validated ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddresses
        Dim strSQL As String
        Try
            '   Build SQL string
            strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " & _
            "[PostcodeID], [CountryID], [CompanyID] " & _
            "FROM [xAddresses]"
            '   Add parameters to SQL string
            Dim aslWhere As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' An invalid ORDER BY item throws from ValidateAddressOrderBy after the parameter-name
            ' checks but before the command exists, so in that case the parameters are never
            ' attached to a command.
            If aslWhere.Count > 0 Then strSQL += " WHERE " & Join(aslWhere.ToArray(), " AND ")
            '   Add ORDER BY clause
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " & ValidateAddressOrderBy(strOrderBy)
            '   Setup command object
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                '   Add parameters to command object
                scmCommand.Parameters.AddRange(aspParams)
                '   Setup data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    '   Fill the dataset
                    GetDataSetLikeSort = New clsDsxAddresses
                    sdaAdapter.Fill(GetDataSetLikeSort, "xAddresses")
                End Using
            End Using
        Catch threx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose AddressID equals lngAddressID, in a data set. An unknown ID yields an
    ''' empty 'xAddresses' table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal lngAddressID As Long) As clsDsxAddresses
        Dim strSQL As String
        Try
            '   Build SQL string
            strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " & _
            "[PostcodeID], [CountryID], [CompanyID] " & _
            "FROM [xAddresses] " & _
            "WHERE [AddressID] = @AddressID"
            '   Setup command object
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                '   Add parameters to command object
                scmCommand.Parameters.AddWithValue("@AddressID", lngAddressID)
                '   Setup data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    '   Fill the dataset
                    GetDataSet = New clsDsxAddresses
                    sdaAdapter.Fill(GetDataSet, "xAddresses")
                End Using
            End Using
        Catch threx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Does the AddressID lookup with an optional validated ORDER BY and returns a data set.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal lngAddressID As Long) As clsDsxAddresses
        Dim strSQL As String
        Try
            '   Build SQL string
            strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " & _
            "[PostcodeID], [CountryID], [CompanyID] " & _
            "FROM [xAddresses] " & _
            "WHERE [AddressID] = @AddressID " & _
            If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & ValidateAddressOrderBy(strOrderBy))
            '   Setup command object
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                '   Add parameters to command object
                scmCommand.Parameters.AddWithValue("@AddressID", lngAddressID)
                '   Setup data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    '   Fill the dataset
                    GetDataSetSort = New clsDsxAddresses
                    sdaAdapter.Fill(GetDataSetSort, "xAddresses")
                End Using
            End Using
        Catch threx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Fill DataRecord"

    ''' <summary>
    ''' Builds the same AddressID query as GetDataSet(scConnection, lngAddressID) and returns the
    ''' same type; only the error message prefix differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal lngAddressID As Long) As clsDsxAddresses
        Dim strSQL As String
        Try
            '   Build SQL string
            strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " & _
            "[PostcodeID], [CountryID], [CompanyID] " & _
            "FROM [xAddresses] " & _
            "WHERE [AddressID] = @AddressID"
            '   Setup command object
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                '   Add parameters to command object
                scmCommand.Parameters.AddWithValue("@AddressID", lngAddressID)
                '   Setup data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    '   Fill the dataset
                    GetRecord = New clsDsxAddresses
                    ' Nothing checks how many rows came back: zero, one or several matching rows
                    ' all end up in the table.
                    sdaAdapter.Fill(GetRecord, "xAddresses")
                End Using
            End Using
        Catch threx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetRecord: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match parameter filter that returns a data set, with the same SQL as GetDataSet with
    ''' parameters. A single Long argument binds to the AddressID overload above instead.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddresses
        Dim strSQL As String
        Try
            '   Build SQL string
            strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " & _
            "[PostcodeID], [CountryID], [CompanyID] " & _
            "FROM [xAddresses]"
            '   Add parameters to SQL string
            Dim aslWhere As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Every condition uses =, so each value should have its column's type; a string
                ' parameter is not turned into LIKE here.
                aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aslWhere.Count > 0 Then strSQL += " WHERE " & Join(aslWhere.ToArray(), " AND ")
            '   Setup command object
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                '   Add parameters to command object
                scmCommand.Parameters.AddRange(aspParams)
                '   Setup data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    '   Fill the dataset
                    GetRecord = New clsDsxAddresses
                    sdaAdapter.Fill(GetRecord, "xAddresses")
                End Using
            End Using
        Catch threx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetRecord: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE variant of GetRecord: string values match as patterns, and all others match with =.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddresses
        Dim strSQL As String
        Try
            '   Build SQL string
            strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " & _
            "[PostcodeID], [CountryID], [CompanyID] " & _
            "FROM [xAddresses]"
            '   Add parameters to SQL string
            Dim aslWhere As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aslWhere.Count > 0 Then strSQL += " WHERE " & Join(aslWhere.ToArray(), " AND ")
            '   Setup command object
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                '   Add parameters to command object
                scmCommand.Parameters.AddRange(aspParams)
                '   Setup data adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    '   Fill the dataset
                    GetRecordLike = New clsDsxAddresses
                    sdaAdapter.Fill(GetRecordLike, "xAddresses")
                End Using
            End Using
        Catch threx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxAddresses.GetRecord: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Reads the xAddresses table inside the caller's transaction and returns only its first row,
    ''' or Nothing when the table is empty. The query has no WHERE and no ORDER BY, so which row
    ''' comes first is up to the server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction) As clsDrxAddresses
        ' Makes the empty-table case return Nothing explicitly.
        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], [AddressTypeID], " & _
            "[PostcodeID], [CountryID], [CompanyID] " & _
            "FROM [xAddresses]"
            ' Passing stTransaction enlists the command in the caller's transaction, which must
            ' belong to scConnection. SqlClient refuses a command that omits the pending
            ' transaction of its connection.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' A temporary typed table receives every row, and the Using disposes it when
                    ' the block ends, after the first row has been taken.
                    Using Table As New clsDbxAddresses.clsDtxAddresses()
                        sdaAdapter.Fill(Table)
                        If Table.Rows.Count > 0 Then
                            ' DirectCast requires the row to be a clsDrxAddresses, which depends
                            ' on the typed table creating rows of that class. A mismatch raises
                            ' InvalidCastException, which is wrapped below.
                            GetDataRow = DirectCast(Table.Rows(0), clsDbxAddresses.clsDrxAddresses)
                        End If
                    End Using
                End Using
            End Using
        Catch threx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Uses the same wrapping as the other methods, prefixed with this method's name.
            Throw New ApplicationException("clsDbxAddresses.GetDataRow: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
        End Try
    End Function

End Class
