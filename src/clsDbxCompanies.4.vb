' Reads rows of the xCompanies table through parameterised SELECT statements that all name the
' same nine columns. Methods without a connection argument open their own connection from
' g_strConnectionString and return a typed clsDsxCompanies data set. Methods that take a
' SqlConnection run on the caller's connection and return a clsDtxCompanies table or its first row
' as clsDrxCompanies. Filter methods turn each SqlParameter name, minus its '@', into a column
' test joined with AND, and sort variants pass their ORDER BY text through IsSafeOrderBy first.
' Failures come back wrapped in ApplicationException, with ThreadAbortException passed through.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxCompanies

    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxCompanies
        Try

            Dim dsDataSet As clsDsxCompanies
            Dim strSql As String
            Dim spParameter As System.Data.SqlClient.SqlParameter

            ' Holds one condition per parameter, in the order the parameters were given; they are
            ' joined with AND further down.
            Dim aspWhere As New List(Of String)

            strSql = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            For Each spParameter In aspParams
                ' The '@' check runs before any connection is opened. Trim then strips '@' from
                ' both ends of the name, so "@CompanyCode" becomes the column [CompanyCode].
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' TypeOf is False for a Value of Nothing, so only real String values take the LIKE
                ' branch; numbers, dates, booleans and Nothing all get an equality test.
                If TypeOf spParameter.Value Is String Then
                    aspWhere.Add("[" & spParameter.ParameterName.Trim(CChar("@")) & "] LIKE " & spParameter.ParameterName)
                Else
                    aspWhere.Add("[" & spParameter.ParameterName.Trim(CChar("@")) & "] = " & spParameter.ParameterName)
                End If
            Next

            If aspWhere.Count > 0 Then
                ' For @CompanyName = "Ac%" and @CompanyTypeID = 3 this yields WHERE [CompanyName]
                ' LIKE @CompanyName AND [CompanyTypeID] = @CompanyTypeID.
                strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")
            End If

            ' The connection is created, opened and disposed inside this block, so each call uses
            ' its own connection and none is left open on return or on error.
            Using cxConnection As New SqlConnection(g_strConnectionString)
                cxConnection.Open()

                Using cmSP As New SqlCommand(strSql, cxConnection)
                    ' Thirty seconds; a query that runs longer raises a timeout, which the general
                    ' handler below wraps like any other failure.
                    cmSP.CommandTimeout = 30
                    ' The caller's own parameter objects are added to this command; SqlClient
                    ' refuses a SqlParameter that already belongs to another command's collection,
                    ' so pass new parameter objects on each call.
                    cmSP.Parameters.AddRange(aspParams)

                    Using adAdapter As New SqlDataAdapter(cmSP)
                        dsDataSet = New clsDsxCompanies()
                        ' Fill loads the result into the data set's table named xCompanies; a
                        ' query with no matches still returns the data set, just with no rows
                        ' filled in.
                        adAdapter.Fill(dsDataSet, "xCompanies")
                    End Using
                End Using
                cxConnection.Close()
            End Using

            ' dsDataSet is assigned only after the command was built and the connection opened;
            ' any earlier failure leaves through the handlers below, so this line never returns an
            ' unassigned value.
            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            ' Passed on unchanged so that a thread abort is not disguised as a data error.
            Throw
        Catch exError As Exception
            ' Every other failure, including the ApplicationException thrown above for a name
            ' without '@', is wrapped here with the original as InnerException, so a bad parameter
            ' name reaches the caller inside this outer error.
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & exError.Message, exError)
        End Try

    End Function
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxCompanies
        Try

            Dim dsDataSet As clsDsxCompanies
            Dim strSql As String
            Dim spParameter As System.Data.SqlClient.SqlParameter

            Dim aspWhere As New List(Of String)

            strSql = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    aspWhere.Add("[" & spParameter.ParameterName.Trim(CChar("@")) & "] LIKE " & spParameter.ParameterName)
                Else
                    aspWhere.Add("[" & spParameter.ParameterName.Trim(CChar("@")) & "] = " & spParameter.ParameterName)
                End If
            Next

            If aspWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")
            End If
            ' Checked after the WHERE list is built, so a bad parameter name is reported before a
            ' bad sort; both checks run before any connection is opened. Nothing or blank text
            ' fails here.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' Appended after the WHERE clause, as SQL requires; the text goes into the statement
            ' verbatim, which is why it must pass IsSafeOrderBy first.
            strSql &= " ORDER BY " & strOrderBy

            Using cxConnection As New SqlConnection(g_strConnectionString)
                cxConnection.Open()

                Using cmSP As New SqlCommand(strSql, cxConnection)
                    cmSP.CommandTimeout = 30
                    cmSP.Parameters.AddRange(aspParams)

                    Using adAdapter As New SqlDataAdapter(cmSP)
                        dsDataSet = New clsDsxCompanies()
                        adAdapter.Fill(dsDataSet, "xCompanies")
                    End Using
                End Using
                cxConnection.Close()
            End Using

            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Reads the rows whose CompanyID equals the given value into a new data set; an unknown ID
    ''' gives an empty table rather than an error.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngCompanyID As Long) As clsDsxCompanies
        Try

            Dim dsDataSet As clsDsxCompanies
            Dim strSql As String

            strSql = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] WHERE [CompanyID] = @CompanyID"

            Using cxConnection As New SqlConnection(g_strConnectionString)
                cxConnection.Open()

                Using cmSP As New SqlCommand(strSql, cxConnection)
                    cmSP.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long, so the value is sent as a
                    ' bigint parameter.
                    cmSP.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                    Using adAdapter As New SqlDataAdapter(cmSP)
                        dsDataSet = New clsDsxCompanies()
                        adAdapter.Fill(dsDataSet, "xCompanies")
                    End Using
                End Using
                cxConnection.Close()
            End Using

            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & exError.Message, exError)
        End Try

    End Function
    ''' <summary>
    ''' Same ID lookup as GetDataSet(Long) with a validated ORDER BY; here the sort is checked
    ''' first, so an invalid clause fails before the SQL text is even built.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngCompanyID As Long) As clsDsxCompanies
        Try

            Dim dsDataSet As clsDsxCompanies
            Dim strSql As String

            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            strSql = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] WHERE [CompanyID] = @CompanyID ORDER BY " & strOrderBy

            Using cxConnection As New SqlConnection(g_strConnectionString)
                cxConnection.Open()

                Using cmSP As New SqlCommand(strSql, cxConnection)
                    cmSP.CommandTimeout = 30

                    cmSP.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                    Using adAdapter As New SqlDataAdapter(cmSP)
                        dsDataSet = New clsDsxCompanies()
                        adAdapter.Fill(dsDataSet, "xCompanies")
                    End Using
                End Using
                cxConnection.Close()
            End Using

            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & exError.Message, exError)
        End Try

    End Function


    ''' <summary>
    ''' Runs the same ID query as GetDataSet(Long) and returns the same kind of data set; only the
    ''' method name in its wrapped error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngCompanyID As Long) As clsDsxCompanies
        Try

            Dim dsDataSet As clsDsxCompanies
            Dim strSql As String

            strSql = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] WHERE [CompanyID] = @CompanyID"

            Using cxConnection As New SqlConnection(g_strConnectionString)
                cxConnection.Open()

                Using cmSP As New SqlCommand(strSql, cxConnection)
                    cmSP.CommandTimeout = 30

                    cmSP.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                    Using adAdapter As New SqlDataAdapter(cmSP)
                        dsDataSet = New clsDsxCompanies()
                        adAdapter.Fill(dsDataSet, "xCompanies")
                    End Using
                End Using
                cxConnection.Close()
            End Using

            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.GetRecord: Error retrieving data from table ""xCompanies"": " & exError.Message, exError)
        End Try

    End Function

    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxCompanies
        Try

            Dim dsDataSet As clsDsxCompanies
            Dim strSql As String
            Dim spParameter As System.Data.SqlClient.SqlParameter

            Dim aspWhere As New List(Of String)

            strSql = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                aspWhere.Add("[" & spParameter.ParameterName.Trim(CChar("@")) & "] = " & spParameter.ParameterName)
            Next

            If aspWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")
            End If

            Using cxConnection As New SqlConnection(g_strConnectionString)
                cxConnection.Open()

                Using cmSP As New SqlCommand(strSql, cxConnection)
                    cmSP.CommandTimeout = 30
                    cmSP.Parameters.AddRange(aspParams)

                    Using adAdapter As New SqlDataAdapter(cmSP)
                        dsDataSet = New clsDsxCompanies()
                        adAdapter.Fill(dsDataSet, "xCompanies")
                    End Using
                End Using
                cxConnection.Close()
            End Using

            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.GetRecord: Error retrieving data from table ""xCompanies"": " & exError.Message, exError)
        End Try

    End Function
    ''' <summary>
    ''' Builds the same LIKE or equality filter as GetDataSetLike and returns all matches in a data
    ''' set rather than a single record; its errors are labelled GetRecord.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsxCompanies
        Try

            Dim dsDataSet As clsDsxCompanies
            Dim strSql As String
            Dim spParameter As System.Data.SqlClient.SqlParameter

            Dim aspWhere As New List(Of String)

            strSql = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    aspWhere.Add("[" & spParameter.ParameterName.Trim(CChar("@")) & "] LIKE " & spParameter.ParameterName)
                Else
                    aspWhere.Add("[" & spParameter.ParameterName.Trim(CChar("@")) & "] = " & spParameter.ParameterName)
                End If
            Next

            If aspWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")
            End If

            Using cxConnection As New SqlConnection(g_strConnectionString)
                cxConnection.Open()

                Using cmSP As New SqlCommand(strSql, cxConnection)
                    cmSP.CommandTimeout = 30
                    cmSP.Parameters.AddRange(aspParams)

                    Using adAdapter As New SqlDataAdapter(cmSP)
                        dsDataSet = New clsDsxCompanies()
                        adAdapter.Fill(dsDataSet, "xCompanies")
                    End Using
                End Using
                cxConnection.Close()
            End Using

            Return dsDataSet
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.GetRecord: Error retrieving data from table ""xCompanies"": " & exError.Message, exError)
        End Try

    End Function


    ''' <summary>
    ''' Runs on a connection the caller owns and neither closes nor disposes it; if that connection
    ''' is closed, Fill opens it and closes it again, and if it is open it stays open. Without a
    ''' filter it reads the whole table but hands back only the first row, or Nothing when the table
    ''' is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrxCompanies
        Try


            Dim drRow As clsDrxCompanies = Nothing
            Dim strSql As String

            strSql = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            Using cmSP As New SqlCommand(strSql, scConnection)
                cmSP.CommandTimeout = 30

                Using adAdapter As New SqlDataAdapter(cmSP)
                    Using dtTable As New clsDtxCompanies()
                        adAdapter.Fill(dtTable)
                        ' With no ORDER BY the server decides which row comes first, so when
                        ' several rows come back the one chosen is not fixed.
                        If dtTable.Rows.Count > 0 Then
                            drRow = CType(dtTable.Rows(0), clsDrxCompanies)
                        End If
                    End Using
                End Using
            End Using

            Return drRow
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataRow: Error retrieving data from table ""xCompanies"": " & exError.Message, exError)
        End Try

    End Function
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrxCompanies
        Try

            Dim drRow As clsDrxCompanies = Nothing
            Dim strSql As String
            Dim spParameter As System.Data.SqlClient.SqlParameter

            Dim aspWhere As New List(Of String)

            strSql = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                aspWhere.Add("[" & spParameter.ParameterName.Trim(CChar("@")) & "] = " & spParameter.ParameterName)
            Next

            If aspWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")
            End If

            ' No transaction is attached to the command, so calling this while the connection has
            ' an open local SqlTransaction makes SqlClient reject the command, and the error comes
            ' back wrapped.
            Using cmSP As New SqlCommand(strSql, scConnection)
                cmSP.CommandTimeout = 30
                cmSP.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlDataAdapter(cmSP)
                    Using dtTable As New clsDtxCompanies()
                        adAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRow = CType(dtTable.Rows(0), clsDrxCompanies)
                        End If
                    End Using
                End Using
            End Using

            Return drRow
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataRow: Error retrieving data from table ""xCompanies"": " & exError.Message, exError)
        End Try

    End Function
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrxCompanies
        Try

            Dim drRow As clsDrxCompanies = Nothing
            Dim strSql As String
            Dim spParameter As System.Data.SqlClient.SqlParameter

            Dim aspWhere As New List(Of String)

            strSql = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    aspWhere.Add("[" & spParameter.ParameterName.Trim(CChar("@")) & "] LIKE " & spParameter.ParameterName)
                Else
                    aspWhere.Add("[" & spParameter.ParameterName.Trim(CChar("@")) & "] = " & spParameter.ParameterName)
                End If
            Next

            If aspWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")
            End If

            Using cmSP As New SqlCommand(strSql, scConnection)
                cmSP.CommandTimeout = 30
                cmSP.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlDataAdapter(cmSP)
                    Using dtTable As New clsDtxCompanies()
                        adAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRow = CType(dtTable.Rows(0), clsDrxCompanies)
                        End If
                    End Using
                End Using
            End Using

            Return drRow
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataRow: Error retrieving data from table ""xCompanies"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Looks up one company by ID on the caller's connection and returns its row, or Nothing when
    ''' the ID is not present; connection handling matches the parameterless GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngCompanyID As Long) As clsDrxCompanies
        Try


            Dim drRow As clsDrxCompanies = Nothing
            Dim strSql As String

            strSql = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] WHERE [CompanyID] = @CompanyID"

            Using cmSP As New SqlCommand(strSql, scConnection)
                cmSP.CommandTimeout = 30

                cmSP.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                Using adAdapter As New SqlDataAdapter(cmSP)
                    Using dtTable As New clsDtxCompanies()
                        adAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            drRow = CType(dtTable.Rows(0), clsDrxCompanies)
                        End If
                    End Using
                End Using
            End Using

            Return drRow
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataRow: Error retrieving data from table ""xCompanies"": " & exError.Message, exError)
        End Try

    End Function


    ''' <summary>
    ''' Reads the whole table on the caller's connection into a new typed table; an empty table
    ''' comes back as a table with no rows, not as Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtxCompanies
        Try


            Dim dtTable As clsDtxCompanies    ' DataTable
            Dim strSql As String        ' SQL String

            strSql = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            Using cmSP As New SqlCommand(strSql, scConnection)
                cmSP.CommandTimeout = 30

                Using adAdapter As New SqlDataAdapter(cmSP)
                    dtTable = New clsDtxCompanies()
                    ' Fill adds rows to the table created on the line above, so every call starts
                    ' from an empty table and never mixes results between calls.
                    adAdapter.Fill(dtTable)
                End Using
            End Using

            Return dtTable
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & exError.Message, exError)
        End Try

    End Function
    ''' <summary>
    ''' Whole table in the order given by strOrderBy; the sort text comes before the connection,
    ''' matching the filtered GetDataTableSort, whose ParamArray has to stay last.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtxCompanies
        Try


            Dim dtTable As clsDtxCompanies    ' DataTable
            Dim strSql As String        ' SQL String

            ' Checked before the SQL text is built; "CompanyCode ASC, CompanyName" passes, while
            ' "CompanyName()" fails on its parentheses and reaches the caller as the inner error
            ' of the wrapped message.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            strSql = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] ORDER BY " & strOrderBy

            Using cmSP As New SqlCommand(strSql, scConnection)
                cmSP.CommandTimeout = 30

                Using adAdapter As New SqlDataAdapter(cmSP)
                    dtTable = New clsDtxCompanies()
                    adAdapter.Fill(dtTable)
                End Using
            End Using

            Return dtTable
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & exError.Message, exError)
        End Try

    End Function
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtxCompanies
        Try


            Dim dtTable As clsDtxCompanies    ' DataTable
            Dim strSql As String        ' SQL String
            Dim spParameter As System.Data.SqlClient.SqlParameter

            Dim aspWhere As New List(Of String)

            strSql = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                aspWhere.Add("[" & spParameter.ParameterName.Trim(CChar("@")) & "] = " & spParameter.ParameterName)
            Next

            If aspWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")
            End If

            Using cmSP As New SqlCommand(strSql, scConnection)
                cmSP.CommandTimeout = 30
                cmSP.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlDataAdapter(cmSP)
                    dtTable = New clsDtxCompanies()
                    adAdapter.Fill(dtTable)
                End Using
            End Using

            Return dtTable
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & exError.Message, exError)
        End Try

    End Function
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtxCompanies
        Try


            Dim dtTable As clsDtxCompanies    ' DataTable
            Dim strSql As String        ' SQL String
            Dim spParameter As System.Data.SqlClient.SqlParameter

            Dim aspWhere As New List(Of String)

            strSql = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                aspWhere.Add("[" & spParameter.ParameterName.Trim(CChar("@")) & "] = " & spParameter.ParameterName)
            Next

            If aspWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aspWhere.ToArray, " AND ")
            End If
            ' As in GetDataSetLikeSort, parameter names are checked before the sort text, and both
            ' checks run before the command touches the connection.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            strSql &= " ORDER BY " & strOrderBy

            Using cmSP As New SqlCommand(strSql, scConnection)
                cmSP.CommandTimeout = 30
                cmSP.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlDataAdapter(cmSP)
                    dtTable = New clsDtxCompanies()
                    adAdapter.Fill(dtTable)
                End Using
            End Using

            Return dtTable
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' The message joins a fixed prefix with the inner message, so an invalid sort such as
            ' "Name-1" reads as the prefix followed by "Invalid sort order: Name-1", with the
            ' original exception kept as InnerException.
            Throw New ApplicationException("clsDbxCompanies.GetDataTable: Error retrieving data from table ""xCompanies"": " & exError.Message, exError)
        End Try

    End Function

    ' Sort clauses may only hold column names, brackets, commas, periods and sort keywords
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' Only a comma-separated list of one or more column names passes, each optionally followed
        ' by ASC or DESC. For example, "[CompanyName] DESC, CompanyCode" passes, while
        ' "CompanyName;" and "Name-1" fail on ';' and '-'. Parentheses, quotes, further words and
        ' an empty or blank clause fail as well.
        Return strOrderBy IsNot Nothing AndAlso Regex.IsMatch(strOrderBy, "^\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase)
    End Function

End Class
