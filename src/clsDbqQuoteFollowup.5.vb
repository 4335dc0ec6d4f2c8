Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqQuoteFollowup


#Region "Query Methods"

#Region "Typed DataTable Return"

    ''' <summary>
    ''' Returns a DataTable containing all of the records from the "qQuoteFollowup" table that satisfy the provided criteria. If no criteria are provided, the DataTable will contain all records in the table. Any records with Null in any fields specified in the criteria will not be returned.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection to the database.</param>
    ''' <param name="lngQuoteFollowupID">Match criteria for [QuoteFollowupID]</param>
    ''' <returns>qQuoteFollowup.Data object filled from the qQuoteFollowup table.</returns>
    ''' <remarks>
    ''' Created by clsDatabaseClassDP.vbgen v1.8.2, 11/7/2022 9:57:00 AM
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngQuoteFollowupID As Long) As clsDtqQuoteFollowup
        ' Never Nothing on return: any failure throws, and an ID with no matching row gives an
        ' empty table rather than Nothing.
        Dim dtqReturn As clsDtqQuoteFollowup

        Try
            Dim strSQL As String = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID"

            Using scmCmd As New SqlCommand(strSQL, scConnection)
                ' Thirty seconds, the same as the SqlCommand default; every query in this class
                ' uses this value, so a slow table needs it raised in each method.
                scmCmd.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the Long, so the ID is sent as
                ' bigint.
                scmCmd.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)

                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    dtqReturn = New clsDtqQuoteFollowup()
                    ' Fill opens the connection if it is closed and closes it again afterwards; an
                    ' already open connection is left open, so the caller keeps ownership of its
                    ' state.
                    sdaAdapter.Fill(dtqReturn)
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            ' Rethrown unchanged so an aborting thread is not reported as a data error wrapped in
            ' ApplicationException.
            Throw
        Catch exError As Exception
            ' Every other failure, including a bad connection or timeout, is wrapped with the
            ' table name; the original exception stays available as InnerException.
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & exError.Message, exError)
        End Try

        Return dtqReturn
    End Function


    ''' <summary>
    ''' Returns a DataTable containing all of the records from the "qQuoteFollowup" table that satisfy the provided criteria. If no criteria are provided, the DataTable will contain all records in the table. Any records with Null in any fields specified in the criteria will not be returned.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order of returned records. If no sort order is specified, records are sorted by the primary key(s).</param>
    ''' <param name="scConnection">SQLConnection to the database.</param>
    ''' <param name="lngQuoteFollowupID">Match criteria for [QuoteFollowupID]</param>
    ''' <returns>qQuoteFollowup.Data object filled from the qQuoteFollowup table.</returns>
    ''' <remarks>
    ''' Created by clsDatabaseClassDP.vbgen v1.8.2, 11/7/2022 9:57:00 AM
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngQuoteFollowupID As Long) As clsDtqQuoteFollowup
        Dim dtqReturn As clsDtqQuoteFollowup

        Try
            ' ValidOrderBy runs inside the Try, so a rejected sort order reaches the caller as
            ' ApplicationException with the ArgumentException inside. A Nothing or blank sort
            ' order is rejected there too, not replaced by a default order.
            Dim strSQL As String = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID ORDER BY " & ValidOrderBy(strOrderBy)

            Using scmCmd As New SqlCommand(strSQL, scConnection)
                scmCmd.CommandTimeout = 30
                scmCmd.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)

                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    dtqReturn = New clsDtqQuoteFollowup()
                    sdaAdapter.Fill(dtqReturn)
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataTable: Error retrieving data from table ""qQuoteFollowup"": " & exError.Message, exError)
        End Try

        Return dtqReturn
    End Function


#End Region

#Region "Typed DataSet Return"

    ''' <summary>
    ''' Returns a DataSet containing all of the records from the "qQuoteFollowup" that satisfy the provided criteria. If no criteria are provided, the DataTable will contain all records in the tables. Any records with Null in any fields specified in the criteria will not be returned.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection to the database.</param>
    ''' <returns>qQuoteFollowup.Data object filled from the "qQuoteFollowup" table.</returns>
    ''' <remarks>
    ''' Created by clsDatabaseClassDP.vbgen v1.8.2, 11/7/2022 9:57:00 AM
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsqQuoteFollowup
        ' No WHERE clause: every row of the table is loaded, so the result grows with the table.
        Dim dsqReturn As clsDsqQuoteFollowup

        Try
            Dim strSQL As String
            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            Using scmCmd As New SqlCommand(strSQL, scConnection)
                scmCmd.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    dsqReturn = New clsDsqQuoteFollowup
                    ' The table name makes Fill load the typed "qQuoteFollowup" table of the
                    ' DataSet; without it the rows would go into a new table named "Table".
                    sdaAdapter.Fill(dsqReturn, "qQuoteFollowup")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & exError.Message, exError)
        End Try

        Return dsqReturn
    End Function


    ''' <summary>
    ''' Returns a DataSet containing all of the records from the "qQuoteFollowup" that satisfy the provided criteria. If no criteria are provided, the DataTable will contain all records in the tables. Any records with Null in any fields specified in the criteria will not be returned.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order of returned records. If no sort order is specified, records are sorted by the primary key(s).</param>
    ''' <param name="scConnection">SQLConnection to the database.</param>
    ''' <returns>qQuoteFollowup.Data object filled from the "qQuoteFollowup" table.</returns>
    ''' <remarks>
    ''' Created by clsDatabaseClassDP.vbgen v1.8.2, 11/7/2022 9:57:01 AM
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsqQuoteFollowup
        Dim dsqReturn As clsDsqQuoteFollowup

        Try
            Dim strSQL As String
            ' The sort text is spliced into the SQL, so it only ever reaches the query after
            ' ValidOrderBy has accepted it.
            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] ORDER BY " & ValidOrderBy(strOrderBy)

            Using scmCmd As New SqlCommand(strSQL, scConnection)
                scmCmd.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    dsqReturn = New clsDsqQuoteFollowup()
                    sdaAdapter.Fill(dsqReturn, "qQuoteFollowup")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & exError.Message, exError)
        End Try

        Return dsqReturn
    End Function

    ''' <summary>
    ''' Returns a DataSet containing all of the records from the "qQuoteFollowup" that satisfy the provided criteria. If no criteria are provided, the DataTable will contain all records in the tables. Any records with Null in any fields specified in the criteria will not be returned.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection to the database.</param>
    ''' <returns>qQuoteFollowup.Data object filled from the "qQuoteFollowup" table.</returns>
    ''' <remarks>
    ''' Created by clsDatabaseClassDP.vbgen v1.8.2, 11/7/2022 9:57:00 AM
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteFollowup
        ' Each parameter name, without its "@", is used as the column name, so names must match
        ' columns of qQuoteFollowup exactly. Criteria are joined with AND; a DBNull value matches
        ' no row, since "= NULL" is never true in SQL.
        Dim dsqReturn As clsDsqQuoteFollowup

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhereClause As New List(Of String)
            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            For Each spParam In aspParams
                ' The leading "@" is required because the same name serves as the placeholder in
                ' the SQL and, once stripped, as the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' For example "@QuoteID" with value 12 adds "[QuoteID] = @QuoteID". Trim
                    ' strips "@" from both ends of the name.
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' An empty ParamArray adds no WHERE clause, so every row is returned.
            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", lstWhereClause.ToArray())
            End If


            Using scmCmd As New SqlCommand(strSQL, scConnection)
                scmCmd.CommandTimeout = 30
                ' The caller's SqlParameter objects are added as they are; a SqlParameter can
                ' belong to only one command's collection, so the same objects cannot be passed to
                ' a second call.
                scmCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    dsqReturn = New clsDsqQuoteFollowup
                    sdaAdapter.Fill(dsqReturn, "qQuoteFollowup")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & exError.Message, exError)
        End Try

        Return dsqReturn
    End Function


    ''' <summary>
    ''' Returns a DataSet containing all of the records from the "qQuoteFollowup" that satisfy the provided criteria. If no criteria are provided, the DataTable will contain all records in the tables. Any records with Null in any fields specified in the criteria will not be returned.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order of returned records. If no sort order is specified, records are sorted by the primary key(s).</param>
    ''' <param name="scConnection">SQLConnection to the database.</param>
    ''' <returns>qQuoteFollowup.Data object filled from the "qQuoteFollowup" table.</returns>
    ''' <remarks>
    ''' Created by clsDatabaseClassDP.vbgen v1.8.2, 11/7/2022 9:57:01 AM
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteFollowup
        Dim dsqReturn As clsDsqQuoteFollowup

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhereClause As New List(Of String)
            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", lstWhereClause.ToArray())
            End If
            ' ORDER BY has to follow the WHERE clause, so it is appended only after all criteria
            ' are in place.
            strSQL &= " ORDER BY " & ValidOrderBy(strOrderBy)

            Using scmCmd As New SqlCommand(strSQL, scConnection)
                scmCmd.CommandTimeout = 30
                scmCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    dsqReturn = New clsDsqQuoteFollowup()
                    sdaAdapter.Fill(dsqReturn, "qQuoteFollowup")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & exError.Message, exError)
        End Try

        Return dsqReturn
    End Function


    ''' <summary>
    ''' Returns a DataSet containing all of the records from the "qQuoteFollowup" that satisfy the provided criteria. If no criteria are provided, the DataTable will contain all records in the tables. Any records with Null in any fields specified in the criteria will not be returned.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection to the database.</param>
    ''' <returns>qQuoteFollowup.Data object filled from the "qQuoteFollowup" table.</returns>
    ''' <remarks>
    ''' Created by clsDatabaseClassDP.vbgen v1.8.2, 11/7/2022 9:57:01 AM
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteFollowup
        ' String values are matched with LIKE and all other values with "=". The caller supplies
        ' any wildcards; a string with no "%" or "_" has to match the whole column value.
        Dim dsqReturn As clsDsqQuoteFollowup

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhereClause As New List(Of String)
            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The test is on the runtime type of Value, so a string passed as DBNull or as
                    ' another type is compared with "=" instead.
                    If TypeOf spParam.Value Is String Then
                        ' For example "@QuoteFollowupPerson" with value "Sm%" adds
                        ' "[QuoteFollowupPerson] LIKE @QuoteFollowupPerson".
                        lstWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", lstWhereClause.ToArray())
            End If

            Using scmCmd As New SqlCommand(strSQL, scConnection)
                scmCmd.CommandTimeout = 30
                scmCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    dsqReturn = New clsDsqQuoteFollowup
                    sdaAdapter.Fill(dsqReturn, "qQuoteFollowup")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & exError.Message, exError)
        End Try

        Return dsqReturn
    End Function


    ''' <summary>
    ''' Returns a DataSet containing all of the records from the "qQuoteFollowup" that satisfy the provided criteria. If no criteria are provided, the DataTable will contain all records in the tables. Any records with Null in any fields specified in the criteria will not be returned.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order of returned records. If no sort order is specified, records are sorted by the primary key(s).</param>
    ''' <param name="scConnection">SQLConnection to the database.</param>
    ''' <returns>qQuoteFollowup.Data object filled from the "qQuoteFollowup" table.</returns>
    ''' <remarks>
    ''' Created by clsDatabaseClassDP.vbgen v1.8.2, 11/7/2022 9:57:01 AM
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteFollowup
        Dim dsqReturn As clsDsqQuoteFollowup

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhereClause As New List(Of String)
            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        lstWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", lstWhereClause.ToArray())
            End If
            ' Appended after the WHERE clause, as SQL requires; a rejected sort order throws
            ' before any query is sent.
            strSQL &= " ORDER BY " & ValidOrderBy(strOrderBy)

            Using scmCmd As New SqlCommand(strSQL, scConnection)
                scmCmd.CommandTimeout = 30
                scmCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    dsqReturn = New clsDsqQuoteFollowup()
                    sdaAdapter.Fill(dsqReturn, "qQuoteFollowup")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & exError.Message, exError)
        End Try

        Return dsqReturn
    End Function

    ''' <summary>
    ''' Returns a DataSet containing all of the records from the "qQuoteFollowup" that satisfy the provided criteria. If no criteria are provided, the DataTable will contain all records in the tables. Any records with Null in any fields specified in the criteria will not be returned.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection to the database.</param>
    ''' <param name="lngQuoteFollowupID">Match criteria for [QuoteFollowupID]</param>
    ''' <returns>qQuoteFollowup.Data object filled from the "qQuoteFollowup" table.</returns>
    ''' <remarks>
    ''' Created by clsDatabaseClassDP.vbgen v1.8.2, 11/7/2022 9:57:00 AM
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngQuoteFollowupID As Long) As clsDsqQuoteFollowup
        Dim dsqReturn As clsDsqQuoteFollowup

        Try
            Dim strSQL As String
            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID"

            Using scmCmd As New SqlCommand(strSQL, scConnection)
                scmCmd.CommandTimeout = 30
                scmCmd.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)

                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    dsqReturn = New clsDsqQuoteFollowup
                    sdaAdapter.Fill(dsqReturn, "qQuoteFollowup")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & exError.Message, exError)
        End Try

        Return dsqReturn
    End Function

    ''' <summary>
    ''' Returns a DataSet containing all of the records from the "qQuoteFollowup" that satisfy the provided criteria. If no criteria are provided, the DataTable will contain all records in the tables. Any records with Null in any fields specified in the criteria will not be returned.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order of returned records. If no sort order is specified, records are sorted by the primary key(s).</param>
    ''' <param name="scConnection">SQLConnection to the database.</param>
    ''' <param name="lngQuoteFollowupID">Match criteria for [QuoteFollowupID]</param>
    ''' <returns>qQuoteFollowup.Data object filled from the "qQuoteFollowup" table.</returns>
    ''' <remarks>
    ''' Created by clsDatabaseClassDP.vbgen v1.8.2, 11/7/2022 9:57:01 AM
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngQuoteFollowupID As Long) As clsDsqQuoteFollowup
        Dim dsqReturn As clsDsqQuoteFollowup

        Try
            Dim strSQL As String
            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID ORDER BY " & ValidOrderBy(strOrderBy)

            Using scmCmd As New SqlCommand(strSQL, scConnection)
                scmCmd.CommandTimeout = 30
                scmCmd.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)

                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    dsqReturn = New clsDsqQuoteFollowup
                    sdaAdapter.Fill(dsqReturn, "qQuoteFollowup")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataSet: Error retrieving data from table ""qQuoteFollowup"": " & exError.Message, exError)
        End Try

        Return dsqReturn
    End Function

#End Region

#Region "Single Record - Typed DataSet Return"

    ''' <summary>
    ''' Returns a DataSet containing single records from the "qQuoteFollowup" that satisfy the provided criteria. If no criteria are provided, the DataTable will contain all records in the tables. Any records with Null in any fields specified in the criteria will not be returned.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection to the database.</param>
    ''' <returns>qQuoteFollowup.Data object filled from the "qQuoteFollowup" table.</returns>
    ''' <remarks>
    ''' Created by clsDatabaseClassDP.vbgen v1.8.2, 11/7/2022 9:57:00 AM
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngQuoteFollowupID As Long) As clsDsqQuoteFollowup
        ' Despite the name, no row limit is applied: every row with this QuoteFollowupID is loaded
        ' into the DataSet.
        Dim dsqReturn As clsDsqQuoteFollowup

        Try
            Dim strSQL As String
            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup] WHERE [QuoteFollowupID] = @QuoteFollowupID"

            Using scmCmd As New SqlCommand(strSQL, scConnection)
                scmCmd.CommandTimeout = 30
                scmCmd.Parameters.AddWithValue("@QuoteFollowupID", lngQuoteFollowupID)

                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    dsqReturn = New clsDsqQuoteFollowup
                    sdaAdapter.Fill(dsqReturn, "qQuoteFollowup")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetRecord: Error retrieving data from table ""qQuoteFollowup"": " & exError.Message, exError)
        End Try

        Return dsqReturn
    End Function


    ''' <summary>
    ''' Returns a DataSet containing single records from the "qQuoteFollowup" that satisfy the provided criteria. If no criteria are provided, the DataTable will contain all records in the tables. Any records with Null in any fields specified in the criteria will not be returned.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection to the database.</param>
    ''' <returns>qQuoteFollowup.Data object filled from the "qQuoteFollowup" table.</returns>
    ''' <remarks>
    ''' Created by clsDatabaseClassDP.vbgen v1.8.2, 11/7/2022 9:57:00 AM
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteFollowup
        ' Same criteria rules as GetDataSet: parameter names become column names, criteria are
        ' joined with AND, and an empty ParamArray returns every row.
        Dim dsqReturn As clsDsqQuoteFollowup

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhereClause As New List(Of String)
            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", lstWhereClause.ToArray())
            End If


            Using scmCmd As New SqlCommand(strSQL, scConnection)
                scmCmd.CommandTimeout = 30
                scmCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    dsqReturn = New clsDsqQuoteFollowup
                    sdaAdapter.Fill(dsqReturn, "qQuoteFollowup")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetRecord: Error retrieving data from table ""qQuoteFollowup"": " & exError.Message, exError)
        End Try

        Return dsqReturn
    End Function


    ''' <summary>
    ''' Returns a DataSet containing single records from the "qQuoteFollowup" that satisfy the provided criteria. If no criteria are provided, the DataTable will contain all records in the tables. Any records with Null in any fields specified in the criteria will not be returned.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection to the database.</param>
    ''' <returns>qQuoteFollowup.Data object filled from the "qQuoteFollowup" table.</returns>
    ''' <remarks>
    ''' Created by clsDatabaseClassDP.vbgen v1.8.2, 11/7/2022 9:57:01 AM
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsqQuoteFollowup
        Dim dsqReturn As clsDsqQuoteFollowup

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhereClause As New List(Of String)
            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        lstWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", lstWhereClause.ToArray())
            End If

            Using scmCmd As New SqlCommand(strSQL, scConnection)
                scmCmd.CommandTimeout = 30
                scmCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    dsqReturn = New clsDsqQuoteFollowup
                    sdaAdapter.Fill(dsqReturn, "qQuoteFollowup")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetRecord: Error retrieving data from table ""qQuoteFollowup"": " & exError.Message, exError)
        End Try

        Return dsqReturn
    End Function

#End Region

#Region "Single Record - Typed DataRow Return"

    ''' <summary>
    ''' Returns a single DataRow containing the first record from the "qQuoteFollowup" that satisfies the provided criteria. If no criteria are provided, the first record in the table will be returned. Any records with Null in any fields specified in the criteria will not be returned.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection to the database.</param>
    ''' <param name="stTransaction">SQLTransaction containing the connection.</param>
    ''' <returns>qQuoteFollowup.Data object filled from the qQuoteFollowup table.</returns>
    ''' <remarks>
    ''' Created by clsDatabaseClassDP.vbgen v1.8.2, 11/7/2022 9:57:00 AM
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrqQuoteFollowup
        ' Stays Nothing when the query returns no rows, so callers must check for Nothing.
        Dim drqReturn As clsDrqQuoteFollowup = Nothing

        Try
            Dim strSQL As String
            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            ' The command is enlisted in stTransaction; SqlCommand throws when its connection has
            ' a pending local transaction that the command does not carry. Nothing is accepted
            ' when no transaction is pending.
            Using scmCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCmd.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    Using dtqResults As New clsDtqQuoteFollowup
                        ' Every row of the table is read into memory even though only one is
                        ' returned.
                        sdaAdapter.Fill(dtqResults)

                        If dtqResults.Rows.Count > 0 Then
                            ' With no ORDER BY, which row comes first is up to the server, so the
                            ' same call may return a different row. Disposing the DataTable does
                            ' not remove its rows, so the returned row stays readable after the
                            ' Using block.
                            drqReturn = CType(dtqResults.Rows(0), clsDrqQuoteFollowup)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataRow: Error retrieving data from table ""qQuoteFollowup"": " & exError.Message, exError)
        End Try

        Return drqReturn
    End Function


    ''' <summary>
    ''' Returns a single DataRow containing the first record from the "qQuoteFollowup" that satisfies the provided criteria. If no criteria are provided, the first record in the table will be returned. Any records with Null in any fields specified in the criteria will not be returned.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection to the database.</param>
    ''' <param name="stTransaction">SQLTransaction containing the connection.</param>
    ''' <returns>qQuoteFollowup.Data object filled from the qQuoteFollowup table.</returns>
    ''' <remarks>
    ''' Created by clsDatabaseClassDP.vbgen v1.8.2, 11/7/2022 9:57:00 AM
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrqQuoteFollowup
        ' The first row matching all criteria, in server order; an empty ParamArray gives the
        ' first row of the whole table.
        Dim drqReturn As clsDrqQuoteFollowup = Nothing

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhereClause As New List(Of String)
            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", lstWhereClause.ToArray())
            End If

            Using scmCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCmd.CommandTimeout = 30
                scmCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    Using dtqResults As New clsDtqQuoteFollowup
                        sdaAdapter.Fill(dtqResults)

                        If dtqResults.Rows.Count > 0 Then
                            ' The cast holds because the typed table creates clsDrqQuoteFollowup
                            ' rows.
                            drqReturn = CType(dtqResults.Rows(0), clsDrqQuoteFollowup)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataRow: Error retrieving data from table ""qQuoteFollowup"": " & exError.Message, exError)
        End Try

        Return drqReturn
    End Function


    ''' <summary>
    ''' Returns a single DataRow containing the first record from the "qQuoteFollowup" that satisfies the provided criteria. If no criteria are provided, the first record in the table will be returned. Any records with Null in any fields specified in the criteria will not be returned.
    ''' </summary>
    ''' <param name="scConnection">SQLConnection to the database.</param>
    ''' <param name="stTransaction">SQLTransaction containing the connection.</param>
    ''' <returns>qQuoteFollowup.Data object filled from the qQuoteFollowup table.</returns>
    ''' <remarks>
    ''' Created by clsDatabaseClassDP.vbgen v1.8.2, 11/7/2022 9:57:01 AM
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrqQuoteFollowup
        ' Like GetDataRow, but string values are matched with LIKE, so a pattern matching several
        ' rows still yields just one of them.
        Dim drqReturn As clsDrqQuoteFollowup = Nothing

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhereClause As New List(Of String)
            strSQL = "SELECT [QuoteFollowupID], [QuoteFollowupNote], [QuoteFollowupPerson], [QuoteID], [QuoteFollowupDate], [QuoteFollowupTime] FROM [qQuoteFollowup]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        lstWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", lstWhereClause.ToArray())
            End If

            Using scmCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCmd.CommandTimeout = 30
                scmCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCmd)
                    Using dtqResults As New clsDtqQuoteFollowup
                        sdaAdapter.Fill(dtqResults)

                        If dtqResults.Rows.Count > 0 Then
                            drqReturn = CType(dtqResults.Rows(0), clsDrqQuoteFollowup)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbqQuoteFollowup.GetDataRow: Error retrieving data from table ""qQuoteFollowup"": " & exError.Message, exError)
        End Try

        Return drqReturn
    End Function

#End Region

#End Region

#Region "Helpers"

    ''' <summary>
    ''' Checks that a sort order consists only of column names, each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order to check.</param>
    ''' <returns>The sort order unchanged.</returns>
    Private Shared Function ValidOrderBy(ByVal strOrderBy As String) As String
        ' A name is a bracketed identifier (word characters and spaces) or a bare word, optionally
        ' qualified with dots, e.g. "[qQuoteFollowup].[QuoteFollowupDate]".
        Dim strName As String = "(\[[\w ]+\]|\w+)(\.(\[[\w ]+\]|\w+))*"
        ' Each item may carry ASC or DESC; the pattern is matched ignoring case, so "desc" is
        ' accepted too.
        Dim strItem As String = strName & "(\s+(ASC|DESC))?"
        ' Anchored at both ends, so the whole text must be items separated by commas. For example
        ' "QuoteFollowupDate DESC, [QuoteFollowupTime]" is accepted, while anything containing
        ' quotes, semicolons or parentheses is rejected.
        Dim strPattern As String = "^\s*" & strItem & "(\s*,\s*" & strItem & ")*\s*$"

        ' Nothing, "" and blank text all fail, because the pattern needs at least one name.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, strPattern, RegexOptions.IgnoreCase) Then
            Throw New ArgumentException("Invalid sort order: " & strOrderBy)
        End If

        ' Returned unchanged: callers splice this text directly into the SQL, so only text that
        ' has matched the pattern gets through.
        Return strOrderBy
    End Function

#End Region

End Class
