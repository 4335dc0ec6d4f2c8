' Reads, deletes and filters rows of the xLicenses table, both in SQL Server through SqlClient and
' in memory through a typed DataTable. The query methods build a SELECT or DELETE whose WHERE
' clause comes from the names of the SqlParameter objects passed in, and the Param and LikeParam
' factories at the end produce those parameters. A parameter named "@LicenseKey" both names the
' column and supplies the value. The Lookup methods turn the same parameters into a DataTable
' filter expression with the values written in as literals. Each failure except a thread abort is
' rethrown as an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxLicenses

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet,
                               ByVal strOrderBy As String,
                               ByVal scConnection As SqlConnection,
                               ByVal stTransaction As SqlTransaction,
                               ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim clsWhere As New List(Of String)

            strSQL = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each spParam In aspParams
                ' The "@" is required because the same name serves as the SQL placeholder and,
                ' once trimmed, as the column name; the check runs before any SQL is sent.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim removes "@" from both ends of the name, so "@LicenseKey" becomes the
                ' bracketed column [LicenseKey], compared with its own placeholder.
                clsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If clsWhere.Count > 0 Then
                ' The clauses are joined with AND, so a row must match every parameter to be
                ' returned.
                strSQL = strSQL & " WHERE " & Join(clsWhere.ToArray(), " AND ")
            End If

            ' strOrderBy is appended as raw SQL and must be a column list such as
            ' "[LicenseDate] DESC", or empty to leave out ORDER BY.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

            ' Fill opens scConnection itself when it is closed and returns it to that state
            ' afterwards, so callers may pass an open or a closed connection; an open one with a
            ' pending transaction needs that transaction passed in.
            Using spCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                spCommand.CommandTimeout = 30
                ' The parameter objects join this command's collection, and a SqlParameter can
                ' belong to only one such collection, so each call needs newly built parameters
                ' such as those the factories below return.
                spCommand.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(spCommand)
                    ' Rows go into the table named "xLicenses" in dsDataSet, which Fill creates if
                    ' the dataset lacks it.
                    daAdapter.Fill(dsDataSet, "xLicenses")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped so the general handler below does not turn
            ' it into an ApplicationException.
            Throw
        Catch ex As Exception
            ' The inner exception keeps the SqlException or the parameter-name error intact for
            ' callers that need the detail.
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like FillSort without ordering, but string values are matched with LIKE so they act as
    ''' patterns; the LikeParam factories supply "%...%" values for substring matches. Non-string
    ''' values such as a LicenseDate keep exact equality.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet,
                               ByVal scConnection As SqlConnection,
                               ByVal stTransaction As SqlTransaction,
                               ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim clsWhere As New List(Of String)

            strSQL = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The choice depends on the runtime value, not the SqlDbType: a value from
                ' ParamLicenseKey("abc") is also a string and goes through LIKE, matching exactly
                ' only while it holds no wildcard such as "_" or "%".
                If TypeOf (spParam.Value) Is String Then
                    clsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    clsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If clsWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(clsWhere.ToArray(), " AND ")
            End If

            Using spCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                spCommand.CommandTimeout = 30
                spCommand.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(spCommand)
                    daAdapter.Fill(dsDataSet, "xLicenses")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines FillLike's LIKE matching for string values with FillSort's ORDER BY; strOrderBy
    ''' follows the same raw-SQL rule as in FillSort.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet,
                                   ByVal strOrderBy As String,
                                   ByVal scConnection As SqlConnection,
                                   ByVal stTransaction As SqlTransaction,
                                   ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim clsWhere As New List(Of String)

            strSQL = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf (spParam.Value) Is String Then
                    clsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    clsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If clsWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(clsWhere.ToArray(), " AND ")
            End If

            ' ORDER BY has to follow WHERE, so it is added only after all clauses are joined.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

            Using spCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                spCommand.CommandTimeout = 30
                spCommand.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(spCommand)
                    daAdapter.Fill(dsDataSet, "xLicenses")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows whose key equals strLicenseKey into the "xLicenses" table of dsDataSet; a key
    ''' that is not present simply adds no rows.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet,
                           ByVal scConnection As SqlConnection,
                           ByVal stTransaction As SqlTransaction,
                           ByVal strLicenseKey As String)
        Try
            Dim strSQL As String

            strSQL = "SELECT [LicenseKey], [LicenseValue], [LicenseDate] FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey"

            Using spCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                spCommand.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the .NET value, which is nvarchar
                ' for a String, unlike the VarChar that ParamLicenseKey sets.
                spCommand.Parameters.AddWithValue("@LicenseKey", strLicenseKey)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(spCommand)
                    daAdapter.Fill(dsDataSet, "xLicenses")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Fill: Error retrieving data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the row keyed strLicenseKey on a connection of its own, built from
    ''' g_strConnectionString, so the delete commits by itself and is not part of any caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal strLicenseKey As String)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey"

            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using spCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    spCommand.CommandTimeout = 30
                    spCommand.Parameters.AddWithValue("@LicenseKey", strLicenseKey)
                    spCommand.ExecuteNonQuery()
                End Using
                ' The explicit Close happens before the Using disposes the connection; Dispose
                ' would also close it.
                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Delete: Error deleting data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows that equal every parameter, on a connection of its own. With no parameters
    ''' no WHERE clause is added, and every row of xLicenses is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim clsWhere As New List(Of String)

            strSQL = "DELETE FROM [xLicenses]"

            Using cnConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                ' The connection is opened before the parameter names are checked; if a check
                ' throws, the Using still closes the connection.
                cnConnection.Open()
                For Each spParam In aspParams
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If

                    clsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next
                If clsWhere.Count > 0 Then
                    strSQL = strSQL & " WHERE " & Join(clsWhere.ToArray(), " AND ")
                End If

                Using spCommand As SqlCommand = New SqlCommand(strSQL, cnConnection)
                    spCommand.CommandTimeout = 30
                    spCommand.Parameters.AddRange(aspParams)
                    spCommand.ExecuteNonQuery()
                End Using
                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Delete: Error deleting data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by key on a connection the caller owns, which must already be open because
    ''' ExecuteNonQuery does not open it. No transaction is set, so the call fails if scConnection
    ''' has a pending local transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection,
                             ByVal strLicenseKey As String)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey"

            Using spCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                spCommand.CommandTimeout = 30
                spCommand.Parameters.AddWithValue("@LicenseKey", strLicenseKey)
                spCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Delete: Error deleting data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by parameters on a caller-owned open connection without a transaction; as with the
    ''' other overloads, an empty parameter list removes all rows.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection,
                             ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim clsWhere As New List(Of String)

            strSQL = "DELETE FROM [xLicenses]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                clsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If clsWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(clsWhere.ToArray(), " AND ")
            End If

            Using spCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                spCommand.CommandTimeout = 30
                spCommand.Parameters.AddRange(aspParams)
                spCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Delete: Error deleting data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by key inside stTransaction, so the delete is undone if the caller rolls that
    ''' transaction back.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection,
                             ByVal stTransaction As SqlTransaction,
                             ByVal strLicenseKey As String)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [xLicenses] WHERE [LicenseKey] = @LicenseKey"

            Using spCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                spCommand.CommandTimeout = 30
                spCommand.Parameters.AddWithValue("@LicenseKey", strLicenseKey)
                spCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Delete: Error deleting data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by parameters inside the caller's transaction; the clauses are built as in the
    ''' SELECT methods, one equality per parameter.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection,
                             ByVal stTransaction As SqlTransaction,
                             ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim clsWhere As New List(Of String)

            strSQL = "DELETE FROM [xLicenses]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                clsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If clsWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(clsWhere.ToArray(), " AND ")
            End If

            Using spCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                spCommand.CommandTimeout = 30
                spCommand.Parameters.AddRange(aspParams)
                spCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.Delete: Error deleting data from table ""xLicenses"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row in the in-memory table that matches all parameters, or Nothing when
    ''' none does. DataTable.Select has no parameter binding, so values are written into the filter
    ''' as literals. The column name is the parameter name without its first character.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtxLicenses,
                                                  ByVal ParamArray aspParams() As SqlParameter) As clsDrxLicenses
        Dim drResult As clsDrxLicenses
        Dim clsWhere As New List(Of String)

        Try
            Dim spParam As SqlParameter

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    ' String is tested before IsNumeric, which would accept a string such as "42"
                    ' and write it unquoted. Single quotes are doubled for the filter syntax, so
                    ' the value O'Neil becomes LicenseKey = 'O''Neil'.
                    clsWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' Joining a Boolean into the string gives True or False, which the filter
                    ' expression reads as Boolean literals.
                    clsWhere.Add(spParam.ParameterName.Substring(1) & " = " & CType(spParam.Value, Boolean))

                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates are written in the invariant culture between # delimiters, a form that
                    ' DataColumn expressions parse whatever the machine's regional settings are.
                    clsWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant number format keeps "." as the decimal separator, so a value
                    ' of 1.5 is written as 1.5 even where the current culture uses a comma.
                    clsWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

                ElseIf TypeOf spParam.Value Is Guid Then
                    clsWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")

                Else
                    ' Any other type, such as a byte array, stops the lookup with this message,
                    ' which the outer handler then wraps again.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")

                End If
            Next

            Dim dtResult() As clsDrxLicenses

            ' An empty parameter list joins to an empty filter, which Select treats as no filter,
            ' so the first row Select yields is returned.
            dtResult = DirectCast(dtTable.Select(String.Join(" AND ", clsWhere.ToArray())), clsDrxLicenses())
            If dtResult Is Nothing OrElse dtResult.Length = 0 Then
                Return Nothing
            End If

            ' Only the first match is returned; any further matches are ignored.
            drResult = dtResult(0)

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.LookupDataRowFromTable: Error filtering data in table ""xLicenses"": " & ex.Message, ex)
        End Try

        Return drResult
    End Function

    ''' <summary>
    ''' Works like LookupDataRowFromTable but copies every matching row into a new clsDtxLicenses.
    ''' When nothing matches, the result is an empty table rather than Nothing. In both Lookup
    ''' methods, the "%" signs added by the LikeParam factories are matched literally because the
    ''' filter compares with "=".
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtxLicenses,
                                                    ByVal ParamArray aspParams() As SqlParameter) As clsDtxLicenses
        Dim dtResult() As clsDrxLicenses
        Dim drResult As clsDrxLicenses
        Dim dtTemp As clsDtxLicenses
        Dim spParam As SqlParameter
        Dim clsWhere As New List(Of String)

        Try
            ' The result table is created fresh, so rows of dtTable are never moved into it or
            ' shared with it.
            dtTemp = New clsDtxLicenses

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    clsWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf spParam.Value Is Boolean Then
                    clsWhere.Add(spParam.ParameterName.Substring(1) & " = " & CType(spParam.Value, Boolean))

                ElseIf TypeOf spParam.Value Is Date Then
                    clsWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then
                    clsWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

                ElseIf TypeOf spParam.Value Is Guid Then
                    clsWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")

                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")

                End If
            Next

            dtResult = DirectCast(dtTable.Select(String.Join(" AND ", clsWhere.ToArray())), clsDrxLicenses())

            If dtResult IsNot Nothing Then
                For Each drResult In dtResult
                    ' ImportRow copies the values and row state into dtTemp and leaves dtTable
                    ' unchanged, so edits to the returned rows do not reach the source table.
                    dtTemp.ImportRow(drResult)
                Next
            End If

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxLicenses.LookupDataTableFromTable: Error filtering data in table ""xLicenses"": " & ex.Message, ex)
        End Try

        Return dtTemp
    End Function

    Friend Shared Function ParamLicenseKey(ByVal strLicenseKey As String) As SqlParameter
        ' Parameter for exact matches on LicenseKey; its name also serves as the column name for
        ' the query and lookup methods above.
        Return New SqlParameter With {.ParameterName = "@LicenseKey", .SqlDbType = SqlDbType.VarChar, .Value = strLicenseKey}
    End Function

    Friend Shared Function LikeParamLicenseKey(ByVal strLicenseKey As String) As SqlParameter
        ' Wraps the key in "%" for a substring match under LIKE and escapes literal percent signs
        ' as "[%]", so "ab%c" becomes "%ab[%]c%". Underscores and square brackets are not escaped
        ' and keep their LIKE meaning. A Nothing key makes Replace throw.
        Return New SqlParameter With {.ParameterName = "@LicenseKey", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strLicenseKey.Replace("%", "[%]") & "%"}
    End Function

    Friend Shared Function ParamLicenseValue(ByVal strLicenseValue As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@LicenseValue", .SqlDbType = SqlDbType.VarChar, .Value = strLicenseValue}
    End Function

    Friend Shared Function LikeParamLicenseValue(ByVal strLicenseValue As String) As SqlParameter
        ' Builds the same substring pattern as LikeParamLicenseKey, here for LicenseValue.
        Return New SqlParameter With {.ParameterName = "@LicenseValue", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strLicenseValue.Replace("%", "[%]") & "%"}
    End Function

    Friend Shared Function ParamLicenseDate(ByVal dtLicenseDate As Date) As SqlParameter
        ' Typed as DateTime, so the value must lie within SQL Server's datetime range and is
        ' stored at that type's precision.
        Return New SqlParameter With {.ParameterName = "@LicenseDate", .SqlDbType = SqlDbType.DateTime, .Value = dtLicenseDate}
    End Function

    Partial Friend Class clsDtxLicenses
        Inherits TypedTableBase(Of clsDrxLicenses)

        ''' <summary>
        ''' Hold the table's three columns so callers reach them through the typed Column properties
        ''' instead of looking them up by name.
        ''' </summary>
        Private m_dcLicenseKey As DataColumn
        Private m_dcLicenseValue As DataColumn
        Private m_dcLicenseDate As DataColumn

        ''' <summary>
        ''' Builds an empty table named "xLicenses", the same name the Fill methods load into.
        ''' Column setup runs between BeginInit and EndInit so the table is initialised as one unit.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "xLicenses"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies naming and settings from an existing table. CaseSensitive, Locale and Namespace
        ''' are copied only where the source overrides its dataset's value; otherwise they follow
        ''' the dataset this table joins. table.DataSet is dereferenced, so the source table must
        ''' belong to a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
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
        ''' Used when the table is deserialized: the base constructor restores the schema and rows,
        ''' then InitVars runs on the restored table.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property LicenseKeyColumn() As DataColumn
            Get
                Return Me.m_dcLicenseKey
            End Get
        End Property

        Public ReadOnly Property LicenseValueColumn() As DataColumn
            Get
                Return Me.m_dcLicenseValue
            End Get
        End Property

        Public ReadOnly Property LicenseDateColumn() As DataColumn
            Get
                Return Me.m_dcLicenseDate
            End Get
        End Property

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>
        Public ReadOnly Property Count() As Integer
            Get
                ' Counts every row the way Rows.Count does, including rows marked deleted that
                ' have not yet been accepted.
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Gives typed row access by position. An index outside 0 to Count - 1 throws as Rows does,
        ''' and the cast throws if a row is not a clsDrxLicenses.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrxLicenses
            Get
                Return CType(Me.Rows(index), clsDrxLicenses)
            End Get
        End Property

        Public Event xLicensesRowChanging As xLicensesRowChangeEventHandler
        Public Event xLicensesRowChanged As xLicensesRowChangeEventHandler

    End Class

End Class
