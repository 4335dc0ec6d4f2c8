' Reads the xAddressTypes table (columns AddressTypeID, AddressTypeName, AddressTypeShow) into
' typed ADO.NET containers: a clsDsxAddressTypes data set, a single clsDrxAddressTypes row, or a
' clsDtxAddressTypes table. The data set methods open and dispose their own connection built from
' g_strConnectionString, while the row and table methods run on a connection the caller passes in
' and leave its lifetime to the caller. Filtering overloads turn each supplied SqlParameter name
' into a WHERE condition joined with AND, and the Like variants use LIKE for string values.
' Sorting overloads append an ORDER BY clause only after CheckOrderBy has matched it against the
' table's column names. Every failure except ThreadAbortException reaches the caller as an
' ApplicationException that keeps the original error as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxAddressTypes

#Region " Fill DataSet (clsDsx) "

    ''' <summary>
    ''' Returns every row of xAddressTypes with no WHERE and no ORDER BY, so row order is whatever
    ''' the server returns.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsxAddressTypes

        Try

            Dim strSQL As String

            strSQL =
                "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " &
                "FROM [xAddressTypes]"

            ' The connection is created, opened and disposed within this call, so nothing stays
            ' open after it returns or throws.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Timeout in seconds for running the query; if it is exceeded, the resulting
                    ' SqlException is wrapped by the catch below like any other error.
                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' A new data set is built on each call and filled into its table named
                        ' "xAddressTypes", so callers never share results between calls.
                        GetDataSet = New clsDsxAddressTypes()
                        sdaAdapter.Fill(GetDataSet, "xAddressTypes")
                    End Using
                End Using

                ' Closing here only happens on success; on an exception, leaving the Using block
                ' disposes the connection, which also closes it.
                scConnection.Close()
            End Using

        Catch eEx As System.Threading.ThreadAbortException
            ' Do nothing on ThreadAbort Exceptions.
            Throw

        Catch eEx As Exception
            ' Wraps the error so callers see the method and table in the message, while the
            ' original exception, such as a SqlException, stays reachable through InnerException.
            Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data from table ""xAddressTypes"": " & eEx.Message, eEx)

        End Try

    End Function

    ''' <summary>
    ''' Same query as GetDataSet() with a caller-chosen sort; strOrderBy must pass CheckOrderBy or
    ''' the call throws.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsxAddressTypes

        Try

            Dim strSQL As String

            ' CheckOrderBy runs while the string is built, so an invalid sort order throws before
            ' any connection is opened, and the catch below wraps it.
            strSQL =
                "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " &
                "FROM [xAddressTypes] " &
                "ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsxAddressTypes()
                        sdaAdapter.Fill(GetDataSetSort, "xAddressTypes")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch eEx As System.Threading.ThreadAbortException
            ' Do nothing on ThreadAbort Exceptions.
            Throw

        Catch eEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data from table ""xAddressTypes"": " & eEx.Message, eEx)

        End Try

    End Function

    ''' <summary>
    ''' Returns rows where every given parameter's column equals its value; calling with no
    ''' parameters yields an empty array, no WHERE clause and therefore all rows.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddressTypes

        Try

            Dim astrWhereClauses As New List(Of String)
            Dim strSQL As String
            Dim spParameter As SqlParameter

            strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " &
                     "FROM [xAddressTypes]"

            ' Passing Nothing instead of an array makes this loop throw, and that error is then
            ' wrapped like any other.
            For Each spParameter In aspParams
                ' The column name is derived from the parameter name, so each name must begin with
                ' '@'; this ApplicationException is itself caught below and wrapped in a second
                ' one, so its text shows up inside the outer message.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name; for example "@AddressTypeName"
                    ' produces "[AddressTypeName] = @AddressTypeName", tying the column to the
                    ' parameter of the same name.
                    astrWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next

            If astrWhereClauses.Count > 0 Then
                ' For example, two parameters give "... FROM [xAddressTypes] WHERE [AddressTypeID]
                ' = @AddressTypeID AND [AddressTypeShow] = @AddressTypeShow".
                strSQL = strSQL & " WHERE " & Join(astrWhereClauses.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to this command, and a
                    ' SqlParameter can belong to only one command's collection at a time, so each
                    ' call needs parameter objects that are not already in another command.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsxAddressTypes()
                        sdaAdapter.Fill(GetDataSet, "xAddressTypes")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch eEx As System.Threading.ThreadAbortException
            ' Do nothing on ThreadAbort Exceptions.
            Throw

        Catch eEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data from table ""xAddressTypes"": " & eEx.Message, eEx)

        End Try

    End Function

    ''' <summary>
    ''' Combines the parameter filter of GetDataSet(ParamArray) with the validated sort of
    ''' GetDataSetSort(String).
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddressTypes

        Try

            Dim astrWhereClauses As New List(Of String)
            Dim strSQL As String
            Dim spParameter As SqlParameter

            strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " &
                     "FROM [xAddressTypes]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    astrWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next

            If astrWhereClauses.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhereClauses.ToArray(), " AND ")
            End If

            ' ORDER BY has to come after the WHERE clause in SQL, so it is appended only once all
            ' filter conditions are joined.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsxAddressTypes()
                        sdaAdapter.Fill(GetDataSetSort, "xAddressTypes")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch eEx As System.Threading.ThreadAbortException
            ' Do nothing on ThreadAbort Exceptions.
            Throw

        Catch eEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data from table ""xAddressTypes"": " & eEx.Message, eEx)

        End Try

    End Function

    ''' <summary>
    ''' Like GetDataSet(ParamArray), except that parameters whose Value is a String are compared
    ''' with LIKE, so the caller supplies any wildcards inside the value.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddressTypes

        Try

            Dim astrWhereClauses As New List(Of String)
            Dim strSQL As String
            Dim spParameter As SqlParameter

            strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " &
                     "FROM [xAddressTypes]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    ' Only a String Value chooses LIKE; numbers, booleans, DBNull and Nothing all
                    ' fall through to "=" comparisons.
                    If TypeOf spParameter.Value Is String Then
                        ' For example, @AddressTypeName with value "Home%" matches names starting
                        ' with "Home", while a value without % or _ matches much like equality.
                        astrWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                    Else
                        astrWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                    End If
                End If
            Next

            If astrWhereClauses.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhereClauses.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLike = New clsDsxAddressTypes()
                        sdaAdapter.Fill(GetDataSetLike, "xAddressTypes")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch eEx As System.Threading.ThreadAbortException
            ' Do nothing on ThreadAbort Exceptions.
            Throw

        Catch eEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data from table ""xAddressTypes"": " & eEx.Message, eEx)

        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataSetLike with the validated sort of
    ''' GetDataSetSort(String).
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddressTypes

        Try

            Dim astrWhereClauses As New List(Of String)
            Dim strSQL As String
            Dim spParameter As SqlParameter

            strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " &
                     "FROM [xAddressTypes]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    If TypeOf spParameter.Value Is String Then
                        astrWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                    Else
                        astrWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                    End If
                End If
            Next

            If astrWhereClauses.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhereClauses.ToArray(), " AND ")
            End If

            ' Appended after the WHERE clause, mirroring GetDataSetSort(String, ParamArray).
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLikeSort = New clsDsxAddressTypes()
                        sdaAdapter.Fill(GetDataSetLikeSort, "xAddressTypes")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch eEx As System.Threading.ThreadAbortException
            ' Do nothing on ThreadAbort Exceptions.
            Throw

        Catch eEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data from table ""xAddressTypes"": " & eEx.Message, eEx)

        End Try

    End Function

#End Region ' Fill DataSet (clsDsx)

#Region " Fill DataSet with Key (clsDsx) "

    ''' <summary>
    ''' Returns the rows whose AddressTypeID equals the given ID; if none match, the data set's
    ''' table stays empty rather than the method returning Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngAddressTypeID As Int64) As clsDsxAddressTypes

        Try

            Dim strSQL As String

            strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " &
                     "FROM [xAddressTypes] " &
                     "WHERE [AddressTypeID] = @AddressTypeID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET type, so the Int64 argument
                    ' is sent as a bigint.
                    scCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsxAddressTypes()
                        sdaAdapter.Fill(GetDataSet, "xAddressTypes")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch eEx As System.Threading.ThreadAbortException
            ' Do nothing on ThreadAbort Exceptions.
            Throw

        Catch eEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data from table ""xAddressTypes"": " & eEx.Message, eEx)

        End Try

    End Function

    ''' <summary>
    ''' Keyed lookup with a validated ORDER BY; the sort is checked while the string is built,
    ''' before the connection opens.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngAddressTypeID As Int64) As clsDsxAddressTypes

        Try

            Dim strSQL As String

            strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " &
                     "FROM [xAddressTypes] " &
                     "WHERE [AddressTypeID] = @AddressTypeID " &
                     "ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsxAddressTypes()
                        sdaAdapter.Fill(GetDataSetSort, "xAddressTypes")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch eEx As System.Threading.ThreadAbortException
            ' Do nothing on ThreadAbort Exceptions.
            Throw

        Catch eEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataSet: Error retrieving data from table ""xAddressTypes"": " & eEx.Message, eEx)

        End Try

    End Function

#End Region ' Fill DataSet with Key (clsDsx)

#Region " Fill Record (clsDsx) "

    ''' <summary>
    ''' Runs the same keyed query as GetDataSet(Int64); it differs only in the method name given in
    ''' its error message.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngAddressTypeID As Int64) As clsDsxAddressTypes

        Try

            Dim strSQL As String

            strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " &
                     "FROM [xAddressTypes] " &
                     "WHERE [AddressTypeID] = @AddressTypeID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsxAddressTypes()
                        sdaAdapter.Fill(GetRecord, "xAddressTypes")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch eEx As System.Threading.ThreadAbortException
            ' Do nothing on ThreadAbort Exceptions.
            Throw

        Catch eEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetRecord: Error retrieving data from table ""xAddressTypes"": " & eEx.Message, eEx)

        End Try

    End Function

    ''' <summary>
    ''' Same equality filtering as GetDataSet(ParamArray), returning a whole data set; with no
    ''' parameters it returns all rows.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddressTypes

        Try

            Dim astrWhereClauses As New List(Of String)
            Dim strSQL As String
            Dim spParameter As SqlParameter

            strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " &
                     "FROM [xAddressTypes]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    astrWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next

            If astrWhereClauses.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhereClauses.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsxAddressTypes()
                        sdaAdapter.Fill(GetRecord, "xAddressTypes")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch eEx As System.Threading.ThreadAbortException
            ' Do nothing on ThreadAbort Exceptions.
            Throw

        Catch eEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetRecord: Error retrieving data from table ""xAddressTypes"": " & eEx.Message, eEx)

        End Try

    End Function

    ''' <summary>
    ''' Same LIKE-for-strings filtering as GetDataSetLike, returning a data set instead of a single
    ''' row.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsxAddressTypes

        Try

            Dim astrWhereClauses As New List(Of String)
            Dim strSQL As String
            Dim spParameter As SqlParameter

            strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " &
                     "FROM [xAddressTypes]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    If TypeOf spParameter.Value Is String Then
                        astrWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                    Else
                        astrWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                    End If
                End If
            Next

            If astrWhereClauses.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhereClauses.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecordLike = New clsDsxAddressTypes()
                        sdaAdapter.Fill(GetRecordLike, "xAddressTypes")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch eEx As System.Threading.ThreadAbortException
            ' Do nothing on ThreadAbort Exceptions.
            Throw

        Catch eEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetRecord: Error retrieving data from table ""xAddressTypes"": " & eEx.Message, eEx)

        End Try

    End Function

#End Region ' Fill Record (clsDsx)

#Region " Fill DataRow (clsDrx) "

    ''' <summary>
    ''' Uses the caller's connection and neither opens nor disposes it; SqlDataAdapter.Fill opens a
    ''' closed connection for the call and puts it back in its earlier state afterwards.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrxAddressTypes

        Try

            Dim strSQL As String

            ' Set first so that an empty result returns Nothing, which callers must check before
            ' using the row.
            GetDataRow = Nothing

            strSQL =
                "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " &
                "FROM [xAddressTypes]"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Fills a typed table directly rather than a data set, so the first row can be
                    ' returned on its own.
                    Using dtbTable As New clsDtxAddressTypes()
                        sdaAdapter.Fill(dtbTable)

                        ' With no WHERE and no ORDER BY, which row comes first is up to the
                        ' server, and any further rows are ignored.
                        If dtbTable.Rows.Count > 0 Then
                            ' The cast relies on clsDtxAddressTypes producing rows of type
                            ' clsDrxAddressTypes; if it did not, DirectCast would throw
                            ' InvalidCastException, which the catch below wraps.
                            GetDataRow = DirectCast(dtbTable.Rows(0), clsDrxAddressTypes)
                        End If
                    End Using
                End Using
            End Using

        Catch eEx As System.Threading.ThreadAbortException
            ' Do nothing on ThreadAbort Exceptions.
            Throw

        Catch eEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataRow: Error retrieving data from table ""xAddressTypes"": " & eEx.Message, eEx)

        End Try

    End Function

    ''' <summary>
    ''' Builds the same equality filter as GetDataSet(ParamArray), but on the caller's connection,
    ''' and returns only the first matching row, or Nothing when none match.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrxAddressTypes

        Try

            Dim astrWhereClauses As New List(Of String)
            Dim strSQL As String
            Dim spParameter As SqlParameter

            ' Nothing is returned when the filter matches no row.
            GetDataRow = Nothing

            strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " &
                     "FROM [xAddressTypes]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    astrWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next

            If astrWhereClauses.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhereClauses.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' These parameters become part of this command's collection, so the caller cannot
                ' add the same objects to another command.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtbTable As New clsDtxAddressTypes()
                        sdaAdapter.Fill(dtbTable)

                        If dtbTable.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dtbTable.Rows(0), clsDrxAddressTypes)
                        End If
                    End Using
                End Using
            End Using

        Catch eEx As System.Threading.ThreadAbortException
            ' Do nothing on ThreadAbort Exceptions.
            Throw

        Catch eEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataRow: Error retrieving data from table ""xAddressTypes"": " & eEx.Message, eEx)

        End Try

    End Function

    ''' <summary>
    ''' String-valued parameters use LIKE, as in GetDataSetLike; when a pattern matches several
    ''' rows, only the first one returned is kept.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrxAddressTypes

        Try

            Dim astrWhereClauses As New List(Of String)
            Dim strSQL As String
            Dim spParameter As SqlParameter

            GetDataRowLike = Nothing

            strSQL = "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " &
                     "FROM [xAddressTypes]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    If TypeOf spParameter.Value Is String Then
                        astrWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                    Else
                        astrWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                    End If
                End If
            Next

            If astrWhereClauses.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhereClauses.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtbTable As New clsDtxAddressTypes()
                        sdaAdapter.Fill(dtbTable)

                        ' A zero-row result leaves the Nothing set above.
                        If dtbTable.Rows.Count > 0 Then
                            GetDataRowLike = DirectCast(dtbTable.Rows(0), clsDrxAddressTypes)
                        End If
                    End Using
                End Using
            End Using

        Catch eEx As System.Threading.ThreadAbortException
            ' Do nothing on ThreadAbort Exceptions.
            Throw

        Catch eEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataRow: Error retrieving data from table ""xAddressTypes"": " & eEx.Message, eEx)

        End Try

    End Function

    ''' <summary>
    ''' Looks up one row by AddressTypeID on the caller's connection; it returns Nothing when the ID
    ''' does not exist.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngAddressTypeID As Int64) As clsDrxAddressTypes

        Try

            Dim strSQL As String

            GetDataRow = Nothing

            strSQL =
                "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " &
                "FROM [xAddressTypes] " &
                "WHERE [AddressTypeID] = @AddressTypeID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Sent as bigint because the argument is Int64, as in the keyed GetDataSet
                ' overload.
                scCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtbTable As New clsDtxAddressTypes()
                        sdaAdapter.Fill(dtbTable)

                        If dtbTable.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dtbTable.Rows(0), clsDrxAddressTypes)
                        End If
                    End Using
                End Using
            End Using

        Catch eEx As System.Threading.ThreadAbortException
            ' Do nothing on ThreadAbort Exceptions.
            Throw

        Catch eEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataRow: Error retrieving data from table ""xAddressTypes"": " & eEx.Message, eEx)

        End Try

    End Function

#End Region ' Fill DataRow (clsDrx)

#Region " Fill DataTable (clsDtx) "

    ''' <summary>
    ''' Loads the whole table into a new typed table on the caller's connection, which this method
    ''' never opens or closes itself.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtxAddressTypes

        Try

            Dim strSQL As String

            strSQL =
                "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " &
                "FROM [xAddressTypes]"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtxAddressTypes()
                    ' An empty table yields an empty clsDtxAddressTypes, not Nothing.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch eEx As System.Threading.ThreadAbortException
            ' Do nothing on ThreadAbort Exceptions.
            Throw

        Catch eEx As Exception
            Throw New ApplicationException("clsDbxAddressTypes.GetDataTable: Error retrieving data from table ""xAddressTypes"": " & eEx.Message, eEx)

        End Try

    End Function

#End Region ' Fill DataTable (clsDtx)

#Region " Sort Order "

    ' Accepts only the table's columns, optionally with ASC or DESC, separated by commas.
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' One sort term: an optional table prefix "xAddressTypes." (brackets optional), one of the
        ' three column names (brackets optional), and an optional ASC or DESC preceded by
        ' whitespace.
        Dim strColumn As String = "(\[?xAddressTypes\]?\.)?\[?(AddressTypeID|AddressTypeName|AddressTypeShow)\]?(\s+(ASC|DESC))?"

        ' The anchors ^ and $ force the whole string to be one or more comma-separated terms,
        ' ignoring case; for example "AddressTypeName desc, [xAddressTypes].[AddressTypeID]"
        ' passes, while an empty string, Nothing, or "AddressTypeName, Other" throws.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "\s*(,\s*" & strColumn & "\s*)*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If

        ' The input is returned unchanged, so the text the caller gave is spliced into the SQL
        ' exactly as written once it has matched.
        Return strOrderBy

    End Function

#End Region ' Sort Order

End Class
