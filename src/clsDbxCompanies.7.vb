Option Strict On
Option Explicit On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxCompanies

    ''' <summary>
    ''' This method uses an SQL where clause to retrieve requested Data Stores from the xCompanies table.
    ''' </summary>
    ''' <param name="scConnection">An SqlConnection object.</param>
    ''' <param name="stTransaction">An SqlTransaction object.</param>
    ''' <param name="aspParams">An array of SqlParameter objects. [Optional].</param>
    ''' <returns>Returns a clsDsxCompanies object.</returns>
    ''' <exception cref="ArgumentNullException"></exception>
    ''' <exception cref="SqlException"></exception>
    ''' <exception cref="Exception"></exception>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxCompanies
        Try
            ' Names are checked before any SQL is built or any connection is used, so invalid
            ' input never reaches the database.
            CheckParameterNames(aspParams)

            Dim sSQL As String                                      ' Holds the SQL to be run against the database

            Dim lstSQL As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter                   ' Holds each parameter as it is processed

            ' Create the basic SELECT statement
            sSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Add the WHERE clause if any parameters have been specified
            For Each spParam In aspParams
                ' A name without @ gets this message rather than the one from CheckParameterNames.
                ' A Nothing element in the array fails on ParameterName here and surfaces through
                ' the Catch below.
                If Not spParam.ParameterName.StartsWith("@") Then              ' Check for the leading "@" on the parmeter name
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is System.String Then               ' Test if the parameter contains a string
                        ' String values are compared with LIKE, so the caller supplies the
                        ' wildcards. For example, @CompanyName = "Con%" gives "[CompanyName] LIKE
                        ' @CompanyName" and matches names starting with "Con". Without % or _ the
                        ' test is an exact match. Any % or _ already in the value acts as a
                        ' wildcard. Trim removes every leading and trailing @, so the column is
                        ' the name without those marks.
                        lstSQL.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Values that are not strings, such as numbers, dates, booleans and
                        ' DBNull, are compared with =. The parameter's declared type plays no part
                        ' here; only the runtime type of Value decides.
                        lstSQL.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            ' If some parameters were found, add the WHERE clause 
            If lstSQL.Count > 0 Then sSQL &= " WHERE " & Join(lstSQL.ToArray, " AND ")

            ' Configure the command and parameter then fill the DataSet
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
                ' Thirty seconds is the same as the SqlCommand default. A query that runs longer
                ' throws a SqlException, which is wrapped below.
                scCommand.CommandTimeout = 30
                ' The caller's parameter objects are added to this command's collection. A
                ' SqlParameter can belong to only one collection, so passing the same objects to a
                ' second call throws an ArgumentException. Create fresh parameters for each call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' A new set is created on every call, so results never mix with earlier ones.
                    ' If no rows match, the xCompanies table is simply empty and no error is
                    ' raised.
                    GetDataSetLike = New clsDsxCompanies
                    ' The cast selects the Fill(DataSet, String) overload. Rows land in the table
                    ' named xCompanies, which Fill creates if the set lacks it.
                    sdaAdapter.Fill(DirectCast(GetDataSetLike, Data.DataSet), "xCompanies")
                End Using
            End Using

        Catch eX As Threading.ThreadAbortException
            ' This is rethrown before the general Catch so that a thread abort keeps its own type
            ' and is not wrapped as an ApplicationException.
            Throw
        Catch eX As Exception
            ' Every failure, including the ApplicationExceptions thrown above for invalid names,
            ' is rethrown as an ApplicationException with the original as InnerException. A
            ' validation error therefore appears twice in the message.
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' This method uses an SQL where clause to retrieve selected Data Stores from the xCompanies table then sort the results.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing the List of Columns to be sorted by.</param>
    ''' <param name="scConnection">An SqlConnection object.</param>
    ''' <param name="stTransaction">An SqlTransaction object.</param>
    ''' <param name="aspParams">An array of SqlParameter objects. [Optional].</param>
    ''' <returns>Returns a clsDsxCompanies object.</returns>
    ''' <exception cref="ArgumentNullException"></exception>
    ''' <exception cref="SqlException"></exception>
    ''' <exception cref="Exception"></exception>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxCompanies
        Try
            ' The sort list is concatenated into the SQL text and cannot be sent as a parameter.
            ' That is why it is checked first, before the parameter names.
            CheckOrderBy(strOrderBy)
            CheckParameterNames(aspParams)

            Dim sSQL As String                                      ' Holds the SQL to be run against the database

            Dim lstSQL As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter                   ' Holds each parameter as it is processed

            ' Create the basic SELECT statement
            sSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Add the WHERE clause if any parameters have been specified
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then              ' Check for the leading "@" on the parmeter name
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is System.String Then               ' Test if the parameter contains a string
                        lstSQL.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstSQL.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            ' If some parameters were found, add the WHERE clause 
            If lstSQL.Count > 0 Then sSQL &= " WHERE " & Join(lstSQL.ToArray, " AND ")

            ' Add ORDER BY clause
            sSQL &= " ORDER BY " & strOrderBy

            ' Configure the command and parameter then fill the DataSet
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New clsDsxCompanies
                    sdaAdapter.Fill(DirectCast(GetDataSetLikeSort, Data.DataSet), "xCompanies")
                End Using
            End Using

        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' This method uses an SQL where clause to retrieve the requested Data Store from the xCompanies table.
    ''' </summary>
    ''' <param name="scConnection">An SqlConnection object.</param>
    ''' <param name="stTransaction">An SqlTransaction object.</param>
    ''' <param name="lngCompanyID">A Long Integer containing the primary key value of the record to be returned.</param>
    ''' <returns>Returns a clsDsxCompanies object.</returns>
    ''' <exception cref="ArgumentNullException"></exception>
    ''' <exception cref="SqlException"></exception>
    ''' <exception cref="Exception"></exception>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngCompanyID As Long) As clsDsxCompanies
        Try
            Dim sSQL As String          ' Holds the SQL to be run against the database

            ' Create the basic SELECT statement
            sSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] WHERE [CompanyID] = @CompanyID"

            ' Configure the command and parameter then fill the DataSet
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue with a Long sends a bigint parameter. An ID that does not exist
                ' returns an empty table, not an error.
                scCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsxCompanies
                    ' Like GetRecord, this returns the row for the key in a new set, or an empty
                    ' table when there is none.
                    sdaAdapter.Fill(DirectCast(GetDataSet, Data.DataSet), "xCompanies")
                End Using
            End Using

        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            ' Wrapping keeps the SqlException as InnerException, so error numbers stay available
            ' to callers.
            Throw New ApplicationException("clsDbxCompanies.GetDataSet: Error retrieving data from table ""xCompanies"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' This method retrieves the requested record from the xCompanies table.
    ''' </summary>
    ''' <param name="scConnection">An SqlConnection object.</param>
    ''' <param name="stTransaction">An SqlTransaction object.</param>
    ''' <param name="lngCompanyID">A Long Integer containing the primary key value of the record to be returned.</param>
    ''' <returns>A clsDsxCompanies object.</returns>
    ''' <exception cref="ApplicationException"></exception>
    ''' <exception cref="Threading.ThreadAbortException"></exception>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngCompanyID As Long) As clsDsxCompanies
        Try
            Dim sSQL As String          ' Holds the SQL to be run against the database

            ' Create the basic SELECT statement
            sSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] WHERE [CompanyID] = @CompanyID"

            ' Configure the command and parameter then fill the DataSet
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New clsDsxCompanies
                    ' The same query and result as GetDataSet; only the method name in the error
                    ' message differs.
                    sdaAdapter.Fill(DirectCast(GetRecord, Data.DataSet), "xCompanies")
                End Using
            End Using

        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbxCompanies.GetRecord: Error retrieving data from table ""xCompanies"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' This method uses an SQL where clause to retrieve the requested Record.
    ''' </summary>
    ''' <param name="scConnection">An SqlConnection object.</param>
    ''' <param name="stTransaction">An SqlTransaction object.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <returns>Returns a clsDsxCompanies object.</returns>
    ''' <exception cref="ArgumentNullException">A required parameter was null (or Nothing in Visual Basic).
    ''' </exception>
    ''' <exception cref="SqlException">An error occured reading data from the database.</exception>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal stTransaction As SqlClient.SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxCompanies
        Try
            CheckParameterNames(aspParams)

            Dim sSQL As String                                      ' Holds the SQL to be run against the database

            Dim lstSQL As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter                   ' Holds each parameter as it is processed

            ' Create the basic SELECT statement
            sSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Add the WHERE clause if any parameters have been specified
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then      ' Check for the leading "@" on the parmeter name
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Unlike GetRecordLike, every value here is compared with =, strings included,
                    ' so "Con%" only matches the literal text "Con%". The result is not checked
                    ' for a single row, so several rows or none are returned as found.
                    lstSQL.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next

            ' If some parameters were found, add the WHERE clause 
            If lstSQL.Count > 0 Then sSQL &= " WHERE " & Join(lstSQL.ToArray, " AND ")

            ' Configure the command and parameter then fill the DataSet
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New clsDsxCompanies
                    sdaAdapter.Fill(DirectCast(GetRecord, Data.DataSet), "xCompanies")
                End Using
            End Using

        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbxCompanies.GetRecord: Error retrieving data from table ""xCompanies"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' This method uses an SQL where clause to retrieve the requested Data Stores from the xCompanies table.
    ''' </summary>
    ''' <param name="scConnection">An SqlConnection object.</param>
    ''' <param name="stTransaction">An SqlTransaction object.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <returns>Returns a clsDsxCompanies object.</returns>
    ''' <exception cref="ArgumentNullException">A required parameter was null (or Nothing in Visual Basic).
    ''' </exception>
    ''' <exception cref="SqlException">An error occured reading data from the database.</exception>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                                         ByVal stTransaction As SqlClient.SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsxCompanies
        Try
            CheckParameterNames(aspParams)

            Dim sSQL As String                                      ' Holds the SQL to be run against the database

            Dim lstSQL As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter                   ' Holds each parameter as it is processed

            ' Create the basic SELECT statement
            sSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Add the WHERE clause if any parameters have been specified
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then      ' Check for the leading "@" on the parmeter name
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' This is the same LIKE-or-= choice as in GetDataSetLike. Despite the method
                    ' name, the result may hold any number of rows.
                    If TypeOf spParam.Value Is System.String Then               ' Test if the parameter contains a string
                        lstSQL.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstSQL.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            ' If some parameters were found, add the WHERE clause 
            If lstSQL.Count > 0 Then sSQL &= " WHERE " & Join(lstSQL.ToArray, " AND ")

            ' Configure the command and parameter then fill the DataSet
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecordLike = New clsDsxCompanies
                    ' The result is a new set, so repeated calls do not accumulate rows.
                    sdaAdapter.Fill(DirectCast(GetRecordLike, Data.DataSet), "xCompanies")
                End Using
            End Using

        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbxCompanies.GetRecord: Error retrieving data from table ""xCompanies"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' This method retrieves all records from the xCompanies table into the supplied DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">An instance of the parent DataSet.</param>
    ''' <exception cref="ArgumentNullException">A required parameter was null (or Nothing in Visual Basic).
    ''' </exception>
    ''' <exception cref="SqlException">An error occured reading data from the database.</exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim sSQL As String          ' Holds the SQL to be run against the database

            ' Create the basic SELECT statement
            sSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Each call opens its own connection from g_strConnectionString, outside any caller
            ' transaction. Disposal at End Using closes it even when Fill throws.
            Using sdConnection As New SqlClient.SqlConnection(g_strConnectionString)
                sdConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(sSQL, sdConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows are added to the supplied set's xCompanies table. If that table
                        ' already holds rows, Fill appends to it; only when the table has a
                        ' primary key are rows with matching keys refreshed instead of duplicated.
                        ' Clear the table before refilling if duplicates matter.
                        sdaAdapter.Fill(dsDataSet, "xCompanies")
                    End Using
                End Using
                ' The explicit Close only runs on success; End Using covers the failure path.
                sdConnection.Close()
            End Using

        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & eX.Message, eX)
        End Try
    End Sub

    ''' <summary>
    ''' This method retrieves all records from the xCompanies table into the supplied DataSet, sorted by the given columns.
    ''' </summary>
    ''' <param name="dsDataSet">An instance of the parent DataSet.</param>
    ''' <param name="strOrderBy">Column names to be sorted by</param>
    ''' <exception cref="ArgumentNullException">A required parameter was null (or Nothing in Visual Basic).
    ''' </exception>
    ''' <exception cref="SqlException">An error occured reading data from the database.</exception>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            ' The check runs before the connection is opened, so an invalid sort list costs no
            ' database round trip.
            CheckOrderBy(strOrderBy)
            Dim sSQL As String          ' Holds the SQL to be run against the database

            ' Create the basic SELECT statement
            sSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] ORDER BY " & strOrderBy

            Using sdConnection As New SqlClient.SqlConnection(g_strConnectionString)
                sdConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(sSQL, sdConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "xCompanies")
                    End Using
                End Using
                sdConnection.Close()
            End Using

        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & eX.Message, eX)
        End Try
    End Sub

    ''' <summary>
    ''' This method uses an SQL where clause to retrieve the requested Data Stores from the xCompanies table.
    ''' </summary>
    ''' <param name="dsDataSet">An instance of DataSet.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <exception cref="ArgumentNullException">A required parameter was null (or Nothing in Visual Basic).
    ''' </exception>
    ''' <exception cref="SqlException">An error occured reading data from the database.</exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            CheckParameterNames(aspParams)

            Dim sSQL As String                                      ' Holds the SQL to be run against the database

            Dim lstSQL As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter                   ' Holds each parameter as it is processed

            ' Create the basic SELECT statement
            sSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Add the WHERE clause if any parameters have been specified
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then      ' Check for the leading "@" on the parmeter name
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Exact = is used here for every value, strings included; FillLike is the
                    ' version that uses LIKE for strings.
                    lstSQL.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next

            ' If some parameters were found, add the WHERE clause 
            If lstSQL.Count > 0 Then sSQL &= " WHERE " & Join(lstSQL.ToArray, " AND ")

            Using sdConnection As New SqlClient.SqlConnection(g_strConnectionString)
                sdConnection.Open()
                ' Configure the command and parameter then fill the DataSet
                Using scCommand As New SqlClient.SqlCommand(sSQL, sdConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The rules for appending to an existing table are the same as in
                        ' Fill(DataSet).
                        sdaAdapter.Fill(dsDataSet, "xCompanies")
                    End Using
                End Using
                sdConnection.Close()
            End Using

        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & eX.Message, eX)
        End Try
    End Sub

    ''' <summary>
    ''' This method uses an SQL where clause to retrieve the requested Data Stores from the xCompanies table.
    ''' </summary>
    ''' <param name="dsDataSet">An instance of DataSet.</param>
    ''' <param name="strOrderBy">Column names to be sorted by</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <exception cref="ArgumentNullException">A required parameter was null (or Nothing in Visual Basic).
    ''' </exception>
    ''' <exception cref="SqlException">An error occured reading data from the database.</exception>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            CheckOrderBy(strOrderBy)
            ' Both checks run before the SQL text is built, so either one can reject the call
            ' without touching the database.
            CheckParameterNames(aspParams)

            Dim sSQL As String                                      ' Holds the SQL to be run against the database

            Dim lstSQL As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter                   ' Holds each parameter as it is processed

            ' Create the basic SELECT statement
            sSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Add the WHERE clause if any parameters have been specified
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then      ' Check for the leading "@" on the parmeter name
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Filters use exact = as in Fill; the sort list checked at the top is appended
                    ' after the WHERE clause.
                    lstSQL.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next

            ' If some parameters were found, add the WHERE clause 
            If lstSQL.Count > 0 Then sSQL &= " WHERE " & Join(lstSQL.ToArray, " AND ")

            ' Add ORDER BY clause
            sSQL &= " ORDER BY " & strOrderBy

            Using sdConnection As New SqlClient.SqlConnection(g_strConnectionString)
                sdConnection.Open()
                ' Configure the command and parameter then fill the DataSet
                Using scCommand As New SqlClient.SqlCommand(sSQL, sdConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows are appended to the supplied set, as in Fill(DataSet).
                        sdaAdapter.Fill(dsDataSet, "xCompanies")
                    End Using
                End Using
                sdConnection.Close()
            End Using

        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & eX.Message, eX)
        End Try
    End Sub

    ''' <summary>
    ''' This method uses an SQL where clause to retrieve the requested Data Stores from the xCompanies table.
    ''' </summary>
    ''' <param name="dsDataSet">An instance of DataSet.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <exception cref="ArgumentNullException">A required parameter was null (or Nothing in Visual Basic).
    ''' </exception>
    ''' <exception cref="SqlException">An error occured reading data from the database.</exception>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            CheckParameterNames(aspParams)

            Dim sSQL As String                                      ' Holds the SQL to be run against the database

            Dim lstSQL As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter                   ' Holds each parameter as it is processed

            ' Create the basic SELECT statement
            sSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Add the WHERE clause if any parameters have been specified
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then      ' Check for the leading "@" on the parmeter name
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is System.String Then               ' Test if the parameter contains a string
                        ' LIKE is used for strings and = for everything else, as in
                        ' GetDataSetLike.
                        lstSQL.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstSQL.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            ' If some parameters were found, add the WHERE clause 
            If lstSQL.Count > 0 Then sSQL &= " WHERE " & Join(lstSQL.ToArray, " AND ")

            Using sdConnection As New SqlClient.SqlConnection(g_strConnectionString)
                sdConnection.Open()
                ' Configure the command and parameter then fill the DataSet
                Using scCommand As New SqlClient.SqlCommand(sSQL, sdConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows are appended to the supplied set, as in Fill(DataSet).
                        sdaAdapter.Fill(dsDataSet, "xCompanies")
                    End Using
                End Using
                sdConnection.Close()
            End Using

        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & eX.Message, eX)
        End Try
    End Sub

    ''' <summary>
    ''' This method uses an SQL where clause to retrieve the requested Data Stores from the xCompanies table.
    ''' </summary>
    ''' <param name="dsDataSet">An instance of DataSet.</param>
    ''' <param name="strOrderBy">Column names to be sorted by</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <exception cref="ArgumentNullException">A required parameter was null (or Nothing in Visual Basic).
    ''' </exception>
    ''' <exception cref="SqlException">An error occured reading data from the database.</exception>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            CheckOrderBy(strOrderBy)
            CheckParameterNames(aspParams)

            Dim sSQL As String                                      ' Holds the SQL to be run against the database

            Dim lstSQL As New System.Collections.Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter                   ' Holds each parameter as it is processed

            ' Create the basic SELECT statement
            sSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Add the WHERE clause if any parameters have been specified
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then      ' Check for the leading "@" on the parmeter name
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is System.String Then               ' Test if the parameter contains a string
                        ' LIKE is used for strings and = for everything else. The ORDER BY is
                        ' appended after the WHERE clause, and the clause order matters for the
                        ' SQL to parse.
                        lstSQL.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstSQL.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            ' If some parameters were found, add the WHERE clause 
            If lstSQL.Count > 0 Then sSQL &= " WHERE " & Join(lstSQL.ToArray, " AND ")

            ' Add ORDER BY clause
            sSQL &= " ORDER BY " & strOrderBy

            Using sdConnection As New SqlClient.SqlConnection(g_strConnectionString)
                sdConnection.Open()
                ' Configure the command and parameter then fill the DataSet
                Using scCommand As New SqlClient.SqlCommand(sSQL, sdConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows are appended to the supplied set, as in Fill(DataSet).
                        sdaAdapter.Fill(dsDataSet, "xCompanies")
                    End Using
                End Using
                sdConnection.Close()
            End Using

        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & eX.Message, eX)
        End Try
    End Sub

    ''' <summary>
    ''' This method uses an SQL where clause to retrieve the requested Data Store from the xCompanies table.
    ''' </summary>
    ''' <param name="dsDataSet">An instance of DataSet.</param>
    ''' <param name="lngCompanyID">A Long Integer containing the primary key value of the record to be returned.</param>
    ''' <exception cref="ArgumentNullException">A required parameter was null (or Nothing in Visual Basic).
    ''' </exception>
    ''' <exception cref="SqlException">An error occured reading data from the database.</exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngCompanyID As Long)
        Try
            Dim sSQL As String          ' Holds the SQL to be run against the database

            ' Create the basic SELECT statement
            sSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] WHERE [CompanyID] = @CompanyID"

            Using sdConnection As New SqlClient.SqlConnection(g_strConnectionString)
                sdConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(sSQL, sdConnection)
                    scCommand.CommandTimeout = 30
                    ' bigint is sent, as in GetDataSet. A missing ID adds no rows to the set.
                    scCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "xCompanies")
                    End Using
                End Using
                sdConnection.Close()
            End Using

        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & eX.Message, eX)
        End Try
    End Sub

    ''' <summary>
    ''' This method uses an SQL where clause to retrieve the requested Data Store from the xCompanies table.
    ''' </summary>
    ''' <param name="dsDataSet">An instance of DataSet.</param>
    ''' <param name="strOrderBy">Column names to be sorted by</param>
    ''' <param name="lngCompanyID">A Long Integer containing the primary key value of the record to be returned.</param>
    ''' <exception cref="ArgumentNullException">A required parameter was null (or Nothing in Visual Basic).
    ''' </exception>
    ''' <exception cref="SqlException">An error occured reading data from the database.</exception>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngCompanyID As Long)
        Try
            ' A key lookup returns at most the rows with that CompanyID, so the sort only matters
            ' if more than one row matches. The list is still required and checked.
            CheckOrderBy(strOrderBy)
            Dim sSQL As String          ' Holds the SQL to be run against the database

            ' Create the basic SELECT statement
            sSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] WHERE [CompanyID] = @CompanyID ORDER BY " & strOrderBy

            Using sdConnection As New SqlClient.SqlConnection(g_strConnectionString)
                sdConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(sSQL, sdConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows are appended to the supplied set, as in Fill(DataSet).
                        sdaAdapter.Fill(dsDataSet, "xCompanies")
                    End Using
                End Using
                sdConnection.Close()
            End Using

        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & eX.Message, eX)
        End Try
    End Sub

    ''' <summary>
    ''' This method retrieves the requested records from the xCompanies table.
    ''' </summary>
    ''' <param name="dsDataset">An instance of DataSet.</param>
    ''' <param name="scConnection">An SqlConnection object.</param>
    ''' <exception cref="ArgumentNullException">A required parameter was null (or Nothing in Visual Basic).
    ''' </exception>
    ''' <exception cref="SqlException">An error occured reading data from the database.</exception>
    Friend Shared Sub Fill(ByVal dsDataset As DataSet, ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim sSQL As String          ' Holds the SQL to be run against the database

            ' Create the basic SELECT statement
            sSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' The supplied connection is used as it is. If it is closed, SqlDataAdapter.Fill opens
            ' it and closes it again afterwards; if it is open, it is left open. The command has
            ' no transaction, so running it on a connection with a pending transaction throws an
            ' InvalidOperationException.
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataset, "xCompanies")
                End Using
            End Using

        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & eX.Message, eX)
        End Try
    End Sub

    ''' <summary>
    ''' This method retrieves the requested records from the xCompanies table.
    ''' </summary>
    ''' <param name="dsDataset">An instance of the parent DataSet.</param>
    ''' <param name="strOrderBy">Column names to be sorted by</param>
    ''' <param name="scConnection">An SqlConnection object.</param>
    ''' <exception cref="ArgumentNullException">A required parameter was null (or Nothing in Visual Basic).
    ''' </exception>
    ''' <exception cref="SqlException">An error occured reading data from the database.</exception>
    Friend Shared Sub FillSort(ByVal dsDataset As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
        Try
            CheckOrderBy(strOrderBy)
            Dim sSQL As String          ' Holds the SQL to be run against the database

            ' Create the basic SELECT statement
            sSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] ORDER BY " & strOrderBy

            ' The connection rules are the same as in Fill(DataSet, SqlConnection): a closed
            ' connection is opened and closed again by Fill, and a pending transaction on it makes
            ' the command throw.
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataset, "xCompanies")
                End Using
            End Using

        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & eX.Message, eX)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that the sort list consists only of column names or ordinals, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' One name part is either a bracketed name, in which "]]" stands for a literal ']', or a
        ' plain identifier starting with a letter or underscore. "[Company Name]" and
        ' "CompanyName" both match.
        Const sName As String = "(?:\[(?:[^\]]|\]\])+\]|[\p{L}_][\p{L}\p{N}_@#$]*)"
        ' One sort item is either a column ordinal or a name with optional dotted parts, such as
        ' "[xCompanies].[CompanyName]". It may be followed by ASC or DESC, and surrounding spaces
        ' are allowed. Expressions are not accepted, so "LEN(CompanyName)" fails because of the
        ' parentheses.
        Const sItem As String = "\s*(?:\d+|" & sName & "(?:\s*\.\s*" & sName & ")*)(?:\s+(?:ASC|DESC))?\s*"
        ' The whole string must be one or more comma-separated items; IgnoreCase lets "desc"
        ' through. Nothing or an empty string throws, so every Sort method needs at least one
        ' column. "CompanyName ASC, 2" passes, and 2 is the second selected column, CompanyCode.
        ' An unknown column name passes this check, and SQL Server rejects it only when the
        ' command runs.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^" & sItem & "(?:," & sItem & ")*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY list: " & strOrderBy)
        End If
    End Sub

    ''' <summary>
    ''' Checks that each parameter name is a plain identifier that can also be used as a column name.
    ''' </summary>
    Private Shared Sub CheckParameterNames(ByVal aspParams() As SqlClient.SqlParameter)
        ' An explicit Nothing array returns here without error. The caller's For Each then fails
        ' on it, and that failure comes out as the wrapped ApplicationException. A ParamArray
        ' called with no arguments gives an empty array instead, which means no filter.
        If aspParams Is Nothing Then Return
        For Each spParam As SqlClient.SqlParameter In aspParams
            ' Names without a leading @ are let through here and rejected by each caller's own
            ' loop. For @-names, the regex allows only letters, digits and _ @ # $ after the @,
            ' with a letter or underscore first. This matters because the name is pasted into the
            ' SQL text twice, once as a bracketed column and once as the placeholder, so a space
            ' or ']' would change the statement. "@CompanyName" passes, while "@Company Name" and
            ' "@1Code" throw.
            If spParam IsNot Nothing AndAlso spParam.ParameterName IsNot Nothing AndAlso spParam.ParameterName.StartsWith("@") _
               AndAlso Not Regex.IsMatch(spParam.ParameterName, "^@[\p{L}_][\p{L}\p{N}_@#$]*$") Then
                ' The rejected name is shown in the message. Callers see it wrapped inside the
                ' method's own ApplicationException.
                Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
            End If
        Next
    End Sub

End Class
