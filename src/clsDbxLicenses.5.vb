' Reads rows of the xLicenses table from SQL Server into new clsDtxLicenses tables or
' clsDsxLicenses data sets. Overloads filter by one LicenseKey, by any number of caller-supplied
' parameters compared with equality, or by LIKE patterns, and can add a sort. Each method builds a
' SELECT of the three columns and turns each SqlParameter name into a condition, joining the
' conditions with AND. It appends an ORDER BY only after ValidateLicensesOrderBy has checked it,
' then fills the result through a SqlDataAdapter on the caller's connection and transaction. Every
' method is Shared and keeps no state between calls, and any failure other than a thread abort is
' rethrown as an ApplicationException that keeps the original as its inner exception.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports System.Management
Imports System.Deployment.Application
Imports System.Reflection
Imports System.Text.RegularExpressions

#Region "Table xLicenses"

Partial Friend NotInheritable Class clsDbxLicenses

    ''' <summary>
    ''' Checks a caller-supplied ORDER BY list before it is concatenated into SQL text. Every
    ''' comma-separated item must be one of the three column names, optionally in square brackets
    ''' and optionally followed by ASC or DESC, in any letter case. For example "LicenseDate DESC,
    ''' [licensekey]" passes, while "LicenseDate DESC LicenseKey" or "LicenseValue + 1" throws.
    ''' </summary>
    Private Shared Function ValidateLicensesOrderBy(strOrderBy As String) As String

        Dim strPart As String

        ' Split yields at least one item, so an empty order string gives one empty item, which the
        ' pattern rejects; a trailing comma such as "LicenseKey," fails the same way.
        For Each strPart In Split(strOrderBy, ",")
            ' The ^ and $ anchors make each item match as a whole, so extra words, expressions or
            ' a second column after a valid name cause a rejection, while leading and trailing
            ' spaces are allowed by the \s* ends.
            If Not Regex.IsMatch(strPart, "^\s*\[?(LicenseKey|LicenseValue|LicenseDate)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                ' The message carries the full list, not just the failing item; every caller runs
                ' this inside its Try, so it reaches the caller's caller wrapped in a second
                ' ApplicationException.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' Returns the original text rather than a rebuilt one, so the brackets, spacing and letter
        ' case the caller wrote go into the SQL as given.
        Return strOrderBy

    End Function

    ''' <summary>
    ''' Returns the rows of xLicenses whose columns equal the given parameters, each parameter
    ''' naming its column by its own name; with no parameters it returns the whole table. The caller
    ''' owns the connection and the transaction, which may be Nothing when no transaction is open.
    ''' </summary>
    Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtxLicenses

        Try

            Dim strSelect As String
            Dim Param As SqlClient.SqlParameter
            Dim astrWithClause As New List(Of String)

            strSelect = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each Param In aspParams
                ' Parameter names are checked before any SQL runs, so a name such as "LicenseKey"
                ' without the '@' fails here instead of at the server.
                If (Not Param.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' Turns "@LicenseKey" into "[LicenseKey] = @LicenseKey": Trim strips '@' from both
                ' ends of the name to get the column, and the full name stays as the placeholder
                ' bound to the parameter's value.
                astrWithClause.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
            Next
            If astrWithClause.Count > 0 Then
                ' With parameters @LicenseKey and @LicenseValue this gives "WHERE [LicenseKey] =
                ' @LicenseKey AND [LicenseValue] = @LicenseValue"; with none the SELECT stays
                ' unfiltered.
                strSelect = strSelect & " WHERE " & Join(astrWithClause.ToArray, " AND ")
            End If

            Using cmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                ' Timeout in seconds for running the query, the same value as the SqlCommand
                ' default.
                cmSelect.CommandTimeout = 30
                ' The caller's own SqlParameter objects join this command's collection, so their
                ' names line up with the placeholders built above. SqlClient refuses a parameter
                ' that already belongs to another command's collection, so callers pass new
                ' parameter objects for each call.
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)

                    GetDataTable = New clsDtxLicenses
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' while a connection that is already open is left open.
                    daAdapter.Fill(GetDataTable)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Caught first so a thread abort passes through as itself instead of being wrapped by
            ' the general handler below.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, including the '@' check and server errors, with the
            ' original kept as the inner exception.
            Throw New ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same filtering as the unsorted ParamArray overload, with an ORDER BY appended after the
    ''' WHERE clause so the sort applies to the filtered rows.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtxLicenses

        Try

            Dim strSelect As String
            Dim Param As SqlClient.SqlParameter
            Dim astrWithClause As New List(Of String)

            strSelect = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each Param In aspParams
                If (Not Param.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                astrWithClause.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
            Next
            If astrWithClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrWithClause.ToArray, " AND ")
            End If

            ' Validation happens after the WHERE is built but before any command exists. For
            ' example, strOrderBy "LicenseDate DESC" with one @LicenseKey parameter gives "...
            ' WHERE [LicenseKey] = @LicenseKey ORDER BY LicenseDate DESC".
            strSelect = strSelect & " ORDER BY " & ValidateLicensesOrderBy(strOrderBy)

            Using cmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)

                    GetDataTableSort = New clsDtxLicenses
                    daAdapter.Fill(GetDataTableSort)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Same wrapping as the unsorted overload, so an invalid sort order also surfaces here
            ' as the inner exception.
            Throw New ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Pattern-matching version of the ParamArray query: string-valued parameters are compared with
    ''' LIKE, all others with equality, and all conditions are joined with AND.
    ''' </summary>
    Friend Shared Function GetDataTableLike(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtxLicenses

        Try

            Dim strSelect As String
            Dim Param As SqlClient.SqlParameter
            Dim astrWithClause As New List(Of String)

            strSelect = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each Param In aspParams
                If (Not Param.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' The choice follows the runtime type of Value, not the parameter's SqlDbType, so
                ' a parameter whose Value is Nothing or DBNull.Value gets "=" even when it targets
                ' a text column.
                If (TypeOf Param.Value Is String) Then
                    ' The caller supplies any wildcards. With Value "AB%", "[LicenseKey] LIKE
                    ' @LicenseKey" matches keys starting with AB, while "AB" without wildcards
                    ' matches only that exact text.
                    astrWithClause.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & Param.ParameterName)
                Else
                    ' Non-string values, such as a Date for @LicenseDate, keep exact equality.
                    astrWithClause.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
                End If
            Next
            If astrWithClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrWithClause.ToArray, " AND ")
            End If

            Using cmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)

                    GetDataTableLike = New clsDtxLicenses
                    ' The result has the same three columns as the equality overloads; only the
                    ' filter differs.
                    daAdapter.Fill(GetDataTableLike)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtxLicenses

        Try

            Dim strSelect As String
            Dim Param As SqlClient.SqlParameter
            Dim astrWithClause As New List(Of String)

            strSelect = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each Param In aspParams
                If (Not Param.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' Decided separately for each parameter, so one call can mix LIKE and equality
                ' conditions, for example a key pattern together with an exact date.
                If (TypeOf Param.Value Is String) Then
                    astrWithClause.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & Param.ParameterName)
                Else
                    astrWithClause.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
                End If
            Next
            If astrWithClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrWithClause.ToArray, " AND ")
            End If

            ' The ORDER BY must come after the WHERE clause for valid SQL, which is why it is
            ' added only once all conditions are joined.
            strSelect = strSelect & " ORDER BY " & ValidateLicensesOrderBy(strOrderBy)

            Using cmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)

                    GetDataTableLikeSort = New clsDtxLicenses
                    daAdapter.Fill(GetDataTableLikeSort)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Single-key lookup returning the rows whose LicenseKey equals strLicenseKey. A call passing a
    ''' String as the third argument binds to this overload, while SqlParameter arguments bind to
    ''' the ParamArray one.
    ''' </summary>
    Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, strLicenseKey As String) As clsDtxLicenses

        Try

            Dim strSelect As String

            ' The column is fixed in the SQL text, so no '@'-name check is needed here.
            strSelect = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey"

            Using cmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value, here a Unicode string.
                cmSelect.Parameters.AddWithValue("@LicenseKey", strLicenseKey)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)

                    GetDataTable = New clsDtxLicenses
                    daAdapter.Fill(GetDataTable)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Single-key lookup with a validated sort. The fixed WHERE and the ORDER BY are built into the
    ''' same statement.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, strLicenseKey As String) As clsDtxLicenses

        Try

            Dim strSelect As String

            ' ValidateLicensesOrderBy runs while the string is built, so a bad order throws before
            ' the command is created.
            strSelect = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey ORDER BY " & ValidateLicensesOrderBy(strOrderBy)

            Using cmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddWithValue("@LicenseKey", strLicenseKey)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)

                    GetDataTableSort = New clsDtxLicenses
                    daAdapter.Fill(GetDataTableSort)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataTable: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads the whole table into a new clsDsxLicenses. A call with only a connection and a
    ''' transaction binds here rather than to the ParamArray overload, because VB prefers a
    ''' candidate that needs no ParamArray expansion; both send the same SQL.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction) As clsDsxLicenses

        Try

            Dim strSelect As String

            strSelect = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            Using cmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)

                    GetDataSet = New clsDsxLicenses
                    ' The table name argument sends the rows into the DataSet table called
                    ' xLicenses, which Fill creates if the DataSet has none by that name.
                    daAdapter.Fill(GetDataSet, "xLicenses")

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Whole table, sorted by a validated order list, loaded into the xLicenses table of a new
    ''' clsDsxLicenses.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction) As clsDsxLicenses

        Try

            Dim strSelect As String

            ' With no WHERE clause the ORDER BY follows the table name directly, for example "...
            ' FROM [xLicenses] ORDER BY LicenseKey ASC".
            strSelect = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses] ORDER BY " & ValidateLicensesOrderBy(strOrderBy)

            Using cmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)

                    GetDataSetSort = New clsDsxLicenses
                    daAdapter.Fill(GetDataSetSort, "xLicenses")

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' DataSet counterpart of the equality-filter ParamArray GetDataTable: the clause building is
    ''' the same, and the result goes into the xLicenses table of a new clsDsxLicenses.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsxLicenses

        Try

            Dim strSelect As String
            Dim Param As SqlClient.SqlParameter
            Dim astrWithClause As New List(Of String)

            strSelect = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each Param In aspParams
                If (Not Param.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' Each parameter name doubles as column and placeholder, so "@LicenseDate" filters
                ' on [LicenseDate].
                astrWithClause.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
            Next
            If astrWithClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrWithClause.ToArray, " AND ")
            End If

            Using cmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)

                    GetDataSet = New clsDsxLicenses
                    daAdapter.Fill(GetDataSet, "xLicenses")

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Equality filter plus validated sort, loaded into a clsDsxLicenses.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsxLicenses

        Try

            Dim strSelect As String
            Dim Param As SqlClient.SqlParameter
            Dim astrWithClause As New List(Of String)

            strSelect = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each Param In aspParams
                If (Not Param.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                astrWithClause.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
            Next
            If astrWithClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrWithClause.ToArray, " AND ")
            End If

            ' Added after the WHERE so the sort covers only the matching rows.
            strSelect = strSelect & " ORDER BY " & ValidateLicensesOrderBy(strOrderBy)

            Using cmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)

                    GetDataSetSort = New clsDsxLicenses
                    daAdapter.Fill(GetDataSetSort, "xLicenses")

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' DataSet counterpart of GetDataTableLike: string values become LIKE conditions, all others
    ''' equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsxLicenses

        Try

            Dim strSelect As String
            Dim Param As SqlClient.SqlParameter
            Dim astrWithClause As New List(Of String)

            strSelect = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each Param In aspParams
                If (Not Param.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' A String Value selects LIKE, so "%" and "_" inside it act as wildcards rather
                ' than literal characters.
                If (TypeOf Param.Value Is String) Then
                    astrWithClause.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & Param.ParameterName)
                Else
                    astrWithClause.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
                End If
            Next
            If astrWithClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrWithClause.ToArray, " AND ")
            End If

            Using cmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)

                    GetDataSetLike = New clsDsxLicenses
                    daAdapter.Fill(GetDataSetLike, "xLicenses")

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' DataSet counterpart of GetDataTableLikeSort, combining LIKE filters with a validated ORDER
    ''' BY.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsxLicenses

        Try

            Dim strSelect As String
            Dim Param As SqlClient.SqlParameter
            Dim astrWithClause As New List(Of String)

            strSelect = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each Param In aspParams
                If (Not Param.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' Same per-parameter rule as the other Like overloads; a value with no wildcards
                ' behaves like equality.
                If (TypeOf Param.Value Is String) Then
                    astrWithClause.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & Param.ParameterName)
                Else
                    astrWithClause.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
                End If
            Next
            If astrWithClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrWithClause.ToArray, " AND ")
            End If

            ' A rejected order list throws here, before any command or adapter is created.
            strSelect = strSelect & " ORDER BY " & ValidateLicensesOrderBy(strOrderBy)

            Using cmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)

                    GetDataSetLikeSort = New clsDsxLicenses
                    daAdapter.Fill(GetDataSetLikeSort, "xLicenses")

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, strLicenseKey As String) As clsDsxLicenses

        Try

            Dim strSelect As String

            strSelect = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey"

            Using cmSelect As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddWithValue("@LicenseKey", strLicenseKey)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)

                    GetDataSet = New clsDsxLicenses
                    daAdapter.Fill(GetDataSet, "xLicenses")

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetDataSet: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Sends the same SQL as the key overload of GetDataSet and returns every row with that key;
    ''' only the method name in the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(scConnection As SqlConnection, stTransaction As SqlTransaction, strLicenseKey As String) As clsDsxLicenses

        Try

            Dim strSelect As String

            strSelect = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey"

            Using cmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddWithValue("@LicenseKey", strLicenseKey)
                Using daAdapter As New SqlDataAdapter(cmSelect)

                    GetRecord = New clsDsxLicenses
                    ' An unknown key leaves the xLicenses table empty rather than raising an
                    ' error, so callers check its row count.
                    daAdapter.Fill(GetRecord, "xLicenses")

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetRecord: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Equality filter built from the given parameters into a clsDsxLicenses; with no parameters
    ''' the whole table is returned.
    ''' </summary>
    Friend Shared Function GetRecord(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsxLicenses

        Try

            Dim strSelect As String
            Dim Param As SqlParameter
            Dim astrWithClause As New List(Of String)

            strSelect = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each Param In aspParams
                If (Not Param.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' Builds "[Column] = @Column" from each name, so with @LicenseKey and @LicenseDate
                ' both must match for a row to be returned.
                astrWithClause.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
            Next
            If astrWithClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrWithClause.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)

                    GetRecord = New clsDsxLicenses
                    daAdapter.Fill(GetRecord, "xLicenses")

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.GetRecord: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' LIKE variant of GetRecord: string values are matched as patterns, all others with equality.
    ''' </summary>
    Friend Shared Function GetRecordLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsxLicenses

        Try

            Dim strSelect As String
            Dim Param As SqlParameter
            Dim astrWithClause As New List(Of String)

            strSelect = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each Param In aspParams
                If (Not Param.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' The type check looks at Value at call time, so a caller switches a condition
                ' between LIKE and equality only by the value's type.
                If (TypeOf Param.Value Is String) Then
                    astrWithClause.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & Param.ParameterName)
                Else
                    astrWithClause.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
                End If
            Next
            If astrWithClause.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrWithClause.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)

                    GetRecordLike = New clsDsxLicenses
                    ' Matching rows go into the xLicenses table of the new set; a pattern matching
                    ' nothing leaves that table empty.
                    daAdapter.Fill(GetRecordLike, "xLicenses")

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps failures with the GetRecord prefix and keeps the original error as the inner
            ' exception.
            Throw New ApplicationException("clsDbxLicenses.GetRecord: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try

    End Function

End Class

#End Region
