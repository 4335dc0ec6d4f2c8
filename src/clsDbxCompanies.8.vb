Option Strict On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbxCompanies

#Region "Private : Shared : Methods : CheckCompanyOrderBy"
    ' Only column names, optionally with ASC or DESC, may be used for sorting
    Private Shared ReadOnly s_rxCompanyOrderBy As New Regex( _
        "^\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?)*\s*$", _
        RegexOptions.IgnoreCase)

    ''' <summary>
    ''' Sort text is joined straight into the SQL, so it is checked against the pattern above first.
    ''' It allows comma-separated column names, each optionally in brackets, with an optional prefix
    ''' before a dot and an optional ASC or DESC. "CompanyName DESC, [CompanyID]" passes, while text
    ''' with quotes, semicolons or parentheses does not.
    ''' </summary>
    Private Shared Function CheckCompanyOrderBy(ByVal strOrderBy As String) As String
        ' Nothing and the empty string both fail. The pattern needs at least one word character,
        ' so a sort order is required by every Sort overload.
        If strOrderBy Is Nothing OrElse Not s_rxCompanyOrderBy.IsMatch(strOrderBy) Then
            ' Thrown inside the caller's Try, so the caller's catch wraps it again as "Error
            ' retrieving data" with this message appended.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
        Return strOrderBy
    End Function
#End Region

#Region "Public : Shared : Methods : Fill : 1 of 8"
    ''' <summary>
    ''' Loads xCompanies rows whose columns equal every given parameter, combined with AND. Each
    ''' parameter name without its '@' is the column it filters.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aliParams As New List(Of String)

            ' Set up SQL to select from the table
            strSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Add the ParamArray to the SQL statement
            For Each spParam In aspParams
                ' Parameters must begin with a position character
                ' because the parameter name will be used as the field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@CompanyName" becomes the
                ' condition "[CompanyName] = @CompanyName".
                aliParams.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {CChar("@")}) & "] = " & _
                    spParam.ParameterName)
            Next

            ' With no parameters the WHERE clause is left off and every row of the table is
            ' loaded.
            If aliParams.Count > 0 Then
                strSQL += " WHERE " & Join(aliParams.ToArray, " AND ")
            End If

            ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards. A
            ' connection that is already open is left open.
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                ' A query running longer than 30 seconds raises a SqlException, which the catch
                ' below wraps.
                scmCommand.CommandTimeout = 30

                ' Add the ParamArray to the command
                scmCommand.Parameters.AddRange(aspParams)

                ' Now fill the dataset with the result
                Using sdaMyDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Rows are added to the dataset table named "xCompanies", which is created if
                    ' it does not exist. Calling again adds to the rows already there, and if the
                    ' table has a primary key, rows with the same key are refreshed instead.
                    sdaMyDataAdapter.Fill(dsDataSet, "xCompanies")
                End Using
            End Using
        Catch ex As ThreadAbortException
            ' Rethrown unchanged so a thread abort reaches the caller as itself rather than
            ' wrapped in an ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException. Every Fill, FillSort, FillLike and
            ' FillLikeSort overload reports itself as "clsDbxCompanies.Fill" in this message.
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : FillSort : 1 of 8"
    ''' <summary>
    ''' Same as the matching Fill overload, with an ORDER BY added after the WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aliParams As New List(Of String)


            ' Set up SQL to select from the table
            strSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Add the ParamArray to the SQL statement
            For Each spParam In aspParams
                ' Parameters must begin with a position character
                ' because the parameter name will be used as the field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                aliParams.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {CChar("@")}) & "] = " & _
                    spParam.ParameterName)
            Next

            If aliParams.Count > 0 Then
                strSQL += " WHERE " & Join(aliParams.ToArray, " AND ")
            End If

            ' ORDER BY has to follow WHERE in the statement, so it is appended only after the
            ' filter is complete.
            strSQL = strSQL & " ORDER BY " & CheckCompanyOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)

                scmCommand.CommandTimeout = 30

                ' Add the ParamArray to the command
                scmCommand.Parameters.AddRange(aspParams)

                ' Now fill the dataset with the result
                Using sdaMyDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaMyDataAdapter.Fill(dsDataSet, "xCompanies")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : FillLike : 1 of 8"
    ''' <summary>
    ''' Same filter building as Fill, but string values are matched with LIKE. The caller supplies
    ''' any wildcards in the value itself.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aliParams As New List(Of String)

            ' Set up SQL to select from the table
            strSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Add the ParamArray to the SQL statement
            For Each spParam In aspParams
                ' Parameters must begin with a position character
                ' because the parameter name will be used as the field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' Only values whose runtime type is String take the LIKE branch. Numbers, dates,
                ' booleans, DBNull and Nothing use equality. For example, @CompanyName = "Ab%" and
                ' @CompanyIsActive = True give "[CompanyName] LIKE @CompanyName AND
                ' [CompanyIsActive] = @CompanyIsActive".
                If TypeOf spParam.Value Is String Then
                    ' A string value without '%' or '_' behaves as an exact match.
                    aliParams.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {CChar("@")}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    aliParams.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {CChar("@")}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next

            If aliParams.Count > 0 Then
                strSQL += " WHERE " & Join(aliParams.ToArray, " AND ")
            End If


            Using scmCommand As New SqlCommand(strSQL, scConnection)

                scmCommand.CommandTimeout = 30

                ' Add the ParamArray to the command
                scmCommand.Parameters.AddRange(aspParams)

                ' Now fill the dataset with the result
                Using sdaMyDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaMyDataAdapter.Fill(dsDataSet, "xCompanies")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : FillLikeSort : 1 of 8"
    ''' <summary>
    ''' FillLike plus a checked ORDER BY. Sorting applies to the filtered result.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aliParams As New List(Of String)

            ' Set up SQL to select from the table
            strSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Add the ParamArray to the SQL statement
            For Each spParam In aspParams
                ' Parameters must begin with a position character
                ' because the parameter name will be used as the field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aliParams.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {CChar("@")}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    aliParams.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {CChar("@")}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next

            If aliParams.Count > 0 Then
                strSQL += " WHERE " & Join(aliParams.ToArray, " AND ")
            End If

            ' The sort text is checked here, before any command is created, so an invalid order
            ' sends nothing to the server.
            strSQL = strSQL & " ORDER BY " & CheckCompanyOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)

                scmCommand.CommandTimeout = 30

                ' Add the ParamArray to the command
                scmCommand.Parameters.AddRange(aspParams)

                ' Now fill the dataset with the result
                Using sdaMyDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaMyDataAdapter.Fill(dsDataSet, "xCompanies")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : Fill : 2 of 8"
    ''' <summary>
    ''' Loads the single company with this ID. An ID that does not exist adds no rows and raises no
    ''' error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, ByVal lngCompanyID As Long)

        Try
            Dim strSQL As String

            ' Set up SQL to select from the table
            strSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] WHERE [CompanyID] = @CompanyID"

            ' Define the command
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                scmCommand.CommandTimeout = 30

                ' Add the parameters
                scmCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                ' Now fill the dataset with the result
                Using sdaMyDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaMyDataAdapter.Fill(dsDataSet, "xCompanies")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : FillSort : 2 of 8"
    ''' <summary>
    ''' CompanyID selects at most one row, so the sort order affects only the validation here, not
    ''' the result.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal lngCompanyID As Long)

        Try
            Dim strSQL As String

            ' Set up SQL to select from the table
            strSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] WHERE [CompanyID] = @CompanyID ORDER BY " & CheckCompanyOrderBy(strOrderBy)

            ' Define the command
            Using scmCommand As New SqlCommand(strSQL, scConnection)

                scmCommand.CommandTimeout = 30

                ' Add the parameters
                scmCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                ' Now fill the dataset with the result
                Using sdaMyDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaMyDataAdapter.Fill(dsDataSet, "xCompanies")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : Fill : 3 of 8"
    ''' <summary>
    ''' Loads every row of xCompanies inside the caller's transaction. The transaction has to belong
    ''' to scConnection, and that connection has to be open, because SqlCommand rejects a mismatched
    ''' pair.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try
            Dim strSQL As String

            ' Set up SQL to select from the table
            strSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Define the command
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scmCommand.CommandTimeout = 30

                ' Now fill the dataset with the result
                Using sdaMyDataAdapter As New SqlDataAdapter(scmCommand)
                    ' The adapter does not commit or roll back. Completing the transaction is left
                    ' to the caller.
                    sdaMyDataAdapter.Fill(dsDataSet, "xCompanies")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : FillSort : 3 of 8"
    ''' <summary>
    ''' Transactional form of the unfiltered sorted load. The sort text is checked before the
    ''' command is built.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try
            Dim strSQL As String

            ' Set up SQL to select from the table
            strSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] ORDER BY " & CheckCompanyOrderBy(strOrderBy)

            ' Define the command
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scmCommand.CommandTimeout = 30

                ' Now fill the dataset with the result
                Using sdaMyDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaMyDataAdapter.Fill(dsDataSet, "xCompanies")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : Fill : 4 of 8"
    ''' <summary>
    ''' Transactional form of the parameter-filtered Fill. With no parameters it loads the whole
    ''' table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aliParams As New List(Of String)

            ' Set up SQL to select from the table
            strSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Add the ParamArray to the SQL statement
            For Each spParam In aspParams
                ' Parameters must begin with a position character
                ' because the parameter name will be used as the field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                aliParams.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {CChar("@")}) & "] = " & _
                    spParam.ParameterName)
            Next

            If aliParams.Count > 0 Then
                strSQL += " WHERE " & Join(aliParams.ToArray, " AND ")
            End If

            ' The transaction passed here has to be the one open on scConnection, otherwise
            ' executing the command fails and the error is wrapped below.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scmCommand.CommandTimeout = 30

                ' Add the ParamArray to the command
                scmCommand.Parameters.AddRange(aspParams)

                ' Now fill the dataset with the result
                Using sdaMyDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaMyDataAdapter.Fill(dsDataSet, "xCompanies")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : FillSort : 4 of 8"
    ''' <summary>
    ''' Transactional form of FillSort with parameter filters. Conditions are joined with AND and
    ''' followed by the checked ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aliParams As New List(Of String)


            ' Set up SQL to select from the table
            strSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Add the ParamArray to the SQL statement
            For Each spParam In aspParams
                ' Parameters must begin with a position character
                ' because the parameter name will be used as the field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                aliParams.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {CChar("@")}) & "] = " & _
                    spParam.ParameterName)
            Next

            If aliParams.Count > 0 Then
                strSQL += " WHERE " & Join(aliParams.ToArray, " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & CheckCompanyOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scmCommand.CommandTimeout = 30

                ' Add the ParamArray to the command
                scmCommand.Parameters.AddRange(aspParams)

                ' Now fill the dataset with the result
                Using sdaMyDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaMyDataAdapter.Fill(dsDataSet, "xCompanies")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : FillLike : 4 of 8"
    ''' <summary>
    ''' Transactional form of FillLike. String values use LIKE and all other values use equality.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aliParams As New List(Of String)

            ' Set up SQL to select from the table
            strSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Add the ParamArray to the SQL statement
            For Each spParam In aspParams
                ' Parameters must begin with a position character
                ' because the parameter name will be used as the field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aliParams.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {CChar("@")}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    aliParams.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {CChar("@")}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next

            If aliParams.Count > 0 Then
                strSQL += " WHERE " & Join(aliParams.ToArray, " AND ")
            End If


            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scmCommand.CommandTimeout = 30

                ' Add the ParamArray to the command
                scmCommand.Parameters.AddRange(aspParams)

                ' Now fill the dataset with the result
                Using sdaMyDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaMyDataAdapter.Fill(dsDataSet, "xCompanies")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : FillLikeSort : 4 of 8"
    ''' <summary>
    ''' Transactional form of FillLikeSort. The WHERE clause is built first and the checked ORDER BY
    ''' is appended to it.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aliParams As New List(Of String)

            ' Set up SQL to select from the table
            strSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies]"

            ' Add the ParamArray to the SQL statement
            For Each spParam In aspParams
                ' Parameters must begin with a position character
                ' because the parameter name will be used as the field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aliParams.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {CChar("@")}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    aliParams.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {CChar("@")}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next

            If aliParams.Count > 0 Then
                strSQL += " WHERE " & Join(aliParams.ToArray, " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & CheckCompanyOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scmCommand.CommandTimeout = 30

                ' Add the ParamArray to the command
                scmCommand.Parameters.AddRange(aspParams)

                ' Now fill the dataset with the result
                Using sdaMyDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaMyDataAdapter.Fill(dsDataSet, "xCompanies")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : Fill : 5 of 8"
    ''' <summary>
    ''' Loads one company by ID inside the caller's transaction. A missing ID adds no rows.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                ByVal lngCompanyID As Long)

        Try
            Dim strSQL As String

            ' Set up SQL to select from the table
            strSQL = "SELECT [CompanyID], [CompanyCode], [CompanyName], [CompanyABN], [CompanyDate], [CompanyIsActive], [CompanyNote], [CompanyTypeID], [CompanyWebsite] FROM [xCompanies] WHERE [CompanyID] = @CompanyID"

            ' Define the command
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scmCommand.CommandTimeout = 30

                ' Add the parameters
                scmCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                ' Now fill the dataset with the result
                Using sdaMyDataAdapter As New SqlDataAdapter(scmCommand)
                    sdaMyDataAdapter.Fill(dsDataSet, "xCompanies")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Fill: Error retrieving data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : Delete : 1 of 8"
    ''' <summary>
    ''' Opens its own connection from g_strConnectionString and deletes the row with this ID. The
    ''' statement runs on its own, outside any caller's transaction. A missing ID deletes nothing
    ''' and raises no error, because the affected-row count is not checked.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngCompanyID As Long)

        Try
            Dim strSQL As String

            ' Set up SQL to delete from the table
            strSQL = "DELETE FROM [xCompanies] WHERE [CompanyID] = @CompanyID"

            ' Define the connection and the command
            Using dbxConnection As New SqlConnection(g_strConnectionString)

                ' Open the connection
                dbxConnection.Open()

                Using dbxCommand As New SqlCommand(strSQL, dbxConnection)

                    dbxCommand.CommandTimeout = 30

                    ' Add the parameters
                    dbxCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                    ' Execute the command
                    dbxCommand.ExecuteNonQuery()

                End Using

                ' And close the connection
                dbxConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Delete: Error deleting data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : Delete : 2 of 8"
    ''' <summary>
    ''' Deletes every row whose columns equal all the given parameters, on a connection opened here.
    ''' Parameter names map to columns the same way as in Fill.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aliParams As New List(Of String)

            ' Set up SQL to delete from the table
            strSQL = "DELETE FROM [xCompanies]"

            ' Define the connection and the command
            Using dbxConnection As New SqlConnection(g_strConnectionString)

                ' Open the connection
                dbxConnection.Open()

                ' Add the ParamArray to the SQL statement
                For Each spParam In aspParams
                    ' Parameters must begin with a position character
                    ' because the parameter name will be used as the field name.
                    If Not spParam.ParameterName.StartsWith("@") Then
                        ' Throwing here after the connection is open is still released, because
                        ' the Using block disposes the connection.
                        Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                    End If
                    aliParams.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {CChar("@")}) & "] = " & _
                        spParam.ParameterName)
                Next

                ' With no parameters there is no WHERE clause, so the statement deletes every row
                ' in xCompanies.
                If aliParams.Count > 0 Then
                    strSQL += " WHERE " & Join(aliParams.ToArray, " AND ")
                End If

                Using dbxCommand As New SqlCommand(strSQL, dbxConnection)

                    dbxCommand.CommandTimeout = 30

                    ' Add the parameters
                    dbxCommand.Parameters.AddRange(aspParams)

                    ' Execute the command
                    dbxCommand.ExecuteNonQuery()

                End Using

                ' And close the connection
                dbxConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Delete: Error deleting data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : Delete : 3 of 8"
    ''' <summary>
    ''' Deletes by ID on the caller's connection. Unlike the adapter fills, ExecuteNonQuery does not
    ''' open the connection, so it must already be open.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngCompanyID As Long)

        Try
            Dim strSQL As String

            ' Set up SQL to delete from the table
            strSQL = "DELETE FROM [xCompanies] WHERE [CompanyID] = @CompanyID"


            ' If scConnection has an open transaction, a command created without it cannot run on
            ' that connection. Use the overload that takes the transaction in that case.
            Using dbxCommand As New SqlCommand(strSQL, scConnection)

                dbxCommand.CommandTimeout = 30

                ' Add the parameters
                dbxCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                ' Execute the command
                dbxCommand.ExecuteNonQuery()

            End Using


        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Delete: Error deleting data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : Delete : 4 of 8"
    ''' <summary>
    ''' Deletes by matching fields on the caller's open connection. An empty parameter list removes
    ''' all rows in xCompanies.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aliParams As New List(Of String)

            ' Set up SQL to delete from the table
            strSQL = "DELETE FROM [xCompanies]"


            ' Add the ParamArray to the SQL statement
            For Each spParam In aspParams
                ' Parameters must begin with a position character
                ' because the parameter name will be used as the field name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                aliParams.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {CChar("@")}) & "] = " & _
                    spParam.ParameterName)
            Next

            ' The conditions combine with AND, so a row is deleted only when every given column
            ' matches.
            If aliParams.Count > 0 Then
                strSQL += " WHERE " & Join(aliParams.ToArray, " AND ")
            End If

            Using dbxCommand As New SqlCommand(strSQL, scConnection)

                dbxCommand.CommandTimeout = 30

                ' Add the parameters
                dbxCommand.Parameters.AddRange(aspParams)

                ' Execute the command
                dbxCommand.ExecuteNonQuery()

            End Using


        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Delete: Error deleting data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Public : Shared : Methods : Delete : 5 of 8"
    ''' <summary>
    ''' Deletes by ID inside the caller's transaction, so the delete is undone if the caller rolls
    ''' back. The transaction has to belong to scConnection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngCompanyID As Long)

        Try
            Dim strSQL As String

            ' Set up SQL to delete from the table
            strSQL = "DELETE FROM [xCompanies] WHERE [CompanyID] = @CompanyID"


            Using dbxCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                dbxCommand.CommandTimeout = 30

                ' Add the parameters
                dbxCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

                ' Execute the command
                dbxCommand.ExecuteNonQuery()

            End Using


        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxCompanies.Delete: Error deleting data from table ""xCompanies"": " & ex.Message, ex)
        End Try

    End Sub
#End Region


End Class
