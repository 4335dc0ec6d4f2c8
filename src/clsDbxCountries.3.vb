Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Collections.Generic


    ''' <summary>
    ''' Methods that provide basic database I/O with DataSet and DataTable classes
    ''' </summary>
    Partial Friend NotInheritable Class clsDbxCountries

        ''' <summary>
        ''' Return data (in DataSet object) from table "xCountries
        ''' </summary>
        ''' <param name="strOrderBy">
        ''' Column(s) to order by.
        ''' </param>
        ''' <returns>
        ''' DataSet object
        ''' </returns>
        ''' <exception cref="System.ApplicationException"></exception>
        Friend Shared Function GetDataSetSort( _
                ByVal strOrderBy As String, _
                ByVal ParamArray aspParams() As SqlParameter) _
                As clsDsxCountries
            Try
                Dim strSQL As String
                Dim strArgs As List(Of String)
                Dim udtParam As SqlParameter

                'Compose SELECT Select
                strSQL _
                        = "SELECT [CountryID], [CountryName], [CountryCode]" _
                        & " FROM [xCountries]"


                'Compose WHERE Clause
                strArgs = New List(Of String)
                For Each udtParam In aspParams

                    If Not udtParam.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException( _
                                "Parameter name missing leading '@'." _
                                & " Parameter: " & udtParam.ParameterName)
                    End If

                    strArgs.Add( _
                            "[" & udtParam.ParameterName.Trim(CType("@", Char())) _
                            & "] = " & udtParam.ParameterName)

                Next 'udtParam

                If strArgs.Count > 0 Then
                    strSQL = strSQL & " WHERE " _
                            & Join(strArgs.ToArray, " AND ")
                End If

                'Add ORDER BY clause
                If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

                Using scConn As New SqlConnection(g_strConnectionString)
                    scConn.Open()
                    Using scCmd As New SqlCommand(strSQL, scConn)
                        scCmd.CommandTimeout = 30

                        scCmd.Parameters.AddRange(aspParams)

                        Using sdaAdapter As New SqlDataAdapter(scCmd)

                            'Instantiate DataSet
                            GetDataSetSort = New clsDsxCountries

                            'Execute Select
                            sdaAdapter.Fill(GetDataSetSort, "xCountries")

                        End Using 'da
                    End Using 'cmd
                    scConn.Close()
                End Using 'cn


            Catch udtThreadEx As System.Threading.ThreadAbortException
                Throw

            Catch udtEx As Exception
                Throw New ApplicationException( _
                        "clsDbxCountries.GetDataSet: Error retrieving data" _
                        & " from table ""xCountries"": " _
                        & udtEx.Message, udtEx)

            End Try

        End Function 'GetDataSetSort

        ''' <summary>
        ''' Return data (in DataSet object) from table "xCountries
        ''' using wildcard-capable comparisons for string data.
        ''' </summary>
        ''' <param name="aspParams">
        ''' Zero or more SqlParameter objects containing column name and 
        ''' value search criteria for WHERE clause.
        ''' </param>
        ''' <returns>
        ''' DataSet object
        ''' </returns>
        ''' <exception cref="System.ApplicationException"></exception>
        Friend Shared Function GetDataSetLike( _
                ByVal ParamArray aspParams() As SqlParameter) _
                As clsDsxCountries
            Try
                Dim strSQL As String
                Dim strArgs As List(Of String)
                Dim udtParam As SqlParameter

                'Compose SELECT Select
                strSQL _
                        = "SELECT [CountryID], [CountryName], [CountryCode]" _
                        & " FROM [xCountries]"

                'Compose WHERE Clause
                strArgs = New List(Of String)
                For Each udtParam In aspParams

                    If Not udtParam.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException( _
                                "Parameter name missing leading '@'." _
                                & " Parameter: " & udtParam.ParameterName)
                    End If

                    If TypeOf udtParam.Value Is String Then
                        strArgs.Add( _
                                "[" & udtParam.ParameterName.Trim(CType("@", Char())) _
                                & "] LIKE " & udtParam.ParameterName)
                    Else
                        strArgs.Add( _
                                "[" & udtParam.ParameterName.Trim(CType("@", Char())) _
                                & "] = " & udtParam.ParameterName)
                    End If

                Next 'udtParam

                If strArgs.Count > 0 Then
                    strSQL = strSQL & " WHERE " _
                            & Join(strArgs.ToArray, " AND ")
                End If


                Using scConn As New SqlConnection(g_strConnectionString)
                    scConn.Open()
                    Using scCmd As New SqlCommand(strSQL, scConn)
                        scCmd.CommandTimeout = 30

                        scCmd.Parameters.AddRange(aspParams)

                        Using sdaAdapter As New SqlDataAdapter(scCmd)

                            'Instantiate DataSet
                            GetDataSetLike = New clsDsxCountries

                            'Execute Select
                            sdaAdapter.Fill(GetDataSetLike, "xCountries")

                        End Using 'da
                    End Using 'cmd
                    scConn.Close()
                End Using 'cn


            Catch udtThreadEx As System.Threading.ThreadAbortException
                Throw

            Catch udtEx As Exception
                Throw New ApplicationException( _
                        "clsDbxCountries.GetDataSet: Error retrieving data" _
                        & " from table ""xCountries"": " _
                        & udtEx.Message, udtEx)

            End Try

        End Function 'GetDataSetLike

        ''' <summary>
        ''' Return data (in DataSet object) from table "xCountries
        ''' using wildcard-capable comparisons for string data.
        ''' </summary>
        ''' <param name="strOrderBy">
        ''' Column(s) to order by.
        ''' </param>
        ''' <param name="aspParams">
        ''' Zero or more SqlParameter objects containing column name and 
        ''' value search criteria for WHERE clause.
        ''' </param>
        ''' <returns>
        ''' DataSet object
        ''' </returns>
        ''' <exception cref="System.ApplicationException"></exception>
        Friend Shared Function GetDataSetLikeSort( _
                ByVal strOrderBy As String, _
                ByVal ParamArray aspParams() As SqlParameter) _
                As clsDsxCountries
            Try
                Dim strSQL As String
                Dim strArgs As List(Of String)
                Dim udtParam As SqlParameter

                'Compose SELECT Select
                strSQL _
                        = "SELECT [CountryID], [CountryName], [CountryCode]" _
                        & " FROM [xCountries]"


                'Compose WHERE Clause
                strArgs = New List(Of String)
                For Each udtParam In aspParams

                    If Not udtParam.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException( _
                                "Parameter name missing leading '@'." _
                                & " Parameter: " & udtParam.ParameterName)
                    End If

                    If TypeOf udtParam.Value Is String Then
                        strArgs.Add( _
                                "[" & udtParam.ParameterName.Trim(CType("@", Char())) _
                                & "] LIKE " & udtParam.ParameterName)
                    Else
                        strArgs.Add( _
                                "[" & udtParam.ParameterName.Trim(CType("@", Char())) _
                                & "] = " & udtParam.ParameterName)
                    End If

                Next 'udtParam

                If strArgs.Count > 0 Then
                    strSQL = strSQL & " WHERE " _
                            & Join(strArgs.ToArray, " AND ")
                End If

                'Add ORDER BY clause
                If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

                Using scConn As New SqlConnection(g_strConnectionString)
                    scConn.Open()
                    Using scCmd As New SqlCommand(strSQL, scConn)
                        scCmd.CommandTimeout = 30

                        scCmd.Parameters.AddRange(aspParams)

                        Using sdaAdapter As New SqlDataAdapter(scCmd)

                            'Instantiate DataSet
                            GetDataSetLikeSort = New clsDsxCountries

                            'Execute Select
                            sdaAdapter.Fill(GetDataSetLikeSort, "xCountries")

                        End Using 'da
                    End Using 'cmd
                    scConn.Close()
                End Using 'cn

            Catch udtThreadEx As System.Threading.ThreadAbortException
                Throw

            Catch udtEx As Exception
                Throw New ApplicationException( _
                        "clsDbxCountries.GetDataSet: Error retrieving data" _
                        & " from table ""xCountries"": " _
                        & udtEx.Message, udtEx)

            End Try

        End Function 'GetDataSetLikeSort

        ''' <summary>
        ''' Return data (in DataSet object) from table "xCountries
        ''' with supplied search criteria.
        ''' </summary>
        ''' <param name="lngCountryID">
        ''' Primary key column value to search by.
        ''' </param>
        ''' <returns>
        ''' DataSet object
        ''' </returns>
        ''' <exception cref="System.ApplicationException"></exception>
        Friend Shared Function GetDataSet( _
                ByVal lngCountryID As Long) _
                As clsDsxCountries
            Try
                Dim strSQL As String

                'Compose SELECT Select
                strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries] WHERE [CountryID] = @CountryID"

                Using scConn As New SqlConnection(g_strConnectionString)
                    scConn.Open()
                    Using scCmd As New SqlCommand(strSQL, scConn)
                        scCmd.CommandTimeout = 30

                        scCmd.Parameters.AddWithValue("@CountryID", lngCountryID)

                        Using sdaAdapter As New SqlDataAdapter(scCmd)

                            'Instantiate DataSet
                            GetDataSet = New clsDsxCountries

                            'Execute Select
                            sdaAdapter.Fill(GetDataSet, "xCountries")

                        End Using 'da
                    End Using 'cmd
                    scConn.Close()
                End Using 'cn

            Catch udtThreadEx As System.Threading.ThreadAbortException
                Throw

            Catch udtEx As Exception
                Throw New ApplicationException( _
                        "clsDbxCountries.GetDataSet: Error retrieving data" _
                        & " from table ""xCountries"": " _
                        & udtEx.Message, udtEx)

            End Try

        End Function 'GetDataSet

        ''' <summary>
        ''' Return data (in DataSet object) from table "xCountries
        ''' with supplied search criteria.
        ''' </summary>
        ''' <param name="lngCountryID">
        ''' Primary key column value to search by.
        ''' </param>
        ''' <param name="strOrderBy">
        ''' Column(s) to order by.
        ''' </param>
        ''' <returns>
        ''' DataSet object
        ''' </returns>
        ''' <exception cref="System.ApplicationException"></exception>
        Friend Shared Function GetDataSetSort( _
                ByVal strOrderBy As String, _
                ByVal lngCountryID As Long) _
                As clsDsxCountries
            Try
                Dim strSQL As String

                'Compose SELECT Select
                strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries] WHERE [CountryID] = @CountryID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

                Using scConn As New SqlConnection(g_strConnectionString)
                    scConn.Open()
                    Using scCmd As New SqlCommand(strSQL, scConn)
                        scCmd.CommandTimeout = 30

                        scCmd.Parameters.AddWithValue("@CountryID", lngCountryID)

                        Using sdaAdapter As New SqlDataAdapter(scCmd)

                            'Instantiate DataSet
                            GetDataSetSort = New clsDsxCountries

                            'Execute Select
                            sdaAdapter.Fill(GetDataSetSort, "xCountries")

                        End Using 'da
                    End Using 'cmd
                    scConn.Close()
                End Using 'cn


            Catch udtThreadEx As System.Threading.ThreadAbortException
                Throw

            Catch udtEx As Exception
                Throw New ApplicationException( _
                        "clsDbxCountries.GetDataSet: Error retrieving data" _
                        & " from table ""xCountries"": " _
                        & udtEx.Message, udtEx)

            End Try

        End Function 'GetDataSetSort

        ''' <summary>
        ''' Returns one or more rows from table "xCountries"
        ''' as a DataSet object, using supplied search criteria.
        ''' </summary>
        ''' <param name="lngCountryID">
        ''' Primary key column value to search by.
        ''' </param>
        ''' <returns>
        ''' DataSet object
        ''' </returns>
        ''' <exception cref="System.ApplicationException"></exception>
        Friend Shared Function GetRecord( _
                ByVal lngCountryID As Long) _
                As clsDsxCountries
            Try
                Dim strSQL As String

                'Compose SELECT Select
                strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries] WHERE [CountryID] = @CountryID"

                Using scConn As New SqlConnection(g_strConnectionString)
                    scConn.Open()
                    Using scCmd As New SqlCommand(strSQL, scConn)
                        scCmd.CommandTimeout = 30

                        scCmd.Parameters.AddWithValue("@CountryID", lngCountryID)

                        Using sdaAdapter As New SqlDataAdapter(scCmd)

                            'Instantiate DataSet
                            GetRecord = New clsDsxCountries

                            'Execute Select
                            sdaAdapter.Fill(GetRecord, "xCountries")

                        End Using 'da
                    End Using 'cmd
                    scConn.Close()
                End Using 'cn

            Catch udtThreadEx As System.Threading.ThreadAbortException
                Throw

            Catch udtEx As Exception
                Throw New ApplicationException( _
                        "clsDbxCountries.GetRecord: Error retrieving data" _
                        & " from table ""xCountries"": " _
                        & udtEx.Message, udtEx)

            End Try

        End Function 'GetRecord


        ''' <summary>
        ''' Return data (in DataSet object) from table "xCountries
        ''' with supplied search criteria.
        ''' </summary>
        ''' <param name="aspParams">
        ''' Zero or more SqlParameter objects containing column name and 
        ''' value search criteria for WHERE clause.
        ''' </param>
        ''' <returns>
        ''' DataSet object
        ''' </returns>
        ''' <exception cref="System.ApplicationException"></exception>
        Friend Shared Function GetRecord( _
                ByVal ParamArray aspParams() As SqlParameter) _
                As clsDsxCountries
            Try
                Dim strSQL As String
                Dim strArgs As List(Of String)
                Dim udtParam As SqlParameter

                'Compose SELECT Select
                strSQL _
                        = "SELECT [CountryID], [CountryName], [CountryCode]" _
                        & " FROM [xCountries]"


                'Compose WHERE Clause
                strArgs = New List(Of String)
                For Each udtParam In aspParams

                    If Not udtParam.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException( _
                                "Parameter name missing leading '@'." _
                                & " Parameter: " & udtParam.ParameterName)
                    End If

                    strArgs.Add( _
                            "[" & udtParam.ParameterName.Trim(CType("@", Char())) _
                            & "] = " & udtParam.ParameterName)

                Next 'udtParam

                If strArgs.Count > 0 Then
                    strSQL = strSQL & " WHERE " _
                            & Join(strArgs.ToArray, " AND ")
                End If

                Using scConn As New SqlConnection(g_strConnectionString)
                    scConn.Open()
                    Using scCmd As New SqlCommand(strSQL, scConn)
                        scCmd.CommandTimeout = 30

                        scCmd.Parameters.AddRange(aspParams)

                        Using sdaAdapter As New SqlDataAdapter(scCmd)

                            'Instantiate DataSet
                            GetRecord = New clsDsxCountries

                            'Execute Select
                            sdaAdapter.Fill(GetRecord, "xCountries")

                        End Using 'da
                    End Using 'cmd
                    scConn.Close()
                End Using 'cn


            Catch udtThreadEx As System.Threading.ThreadAbortException
                Throw

            Catch udtEx As Exception
                Throw New ApplicationException( _
                        "clsDbxCountries.GetRecord: Error retrieving data" _
                        & " from table ""xCountries"": " _
                        & udtEx.Message, udtEx)

            End Try

        End Function 'GetRecord

        ''' <summary>
        ''' Return data (in DataSet object) from table "xCountries
        ''' using wildcard-capable comparisons for string data.
        ''' </summary>
        ''' <param name="aspParams">
        ''' Zero or more SqlParameter objects containing column name and 
        ''' value search criteria for WHERE clause.
        ''' </param>
        ''' <returns>
        ''' DataSet object
        ''' </returns>
        ''' <exception cref="System.ApplicationException"></exception>
        Friend Shared Function GetRecordLike( _
                ByVal ParamArray aspParams() As SqlParameter) _
                As clsDsxCountries
            Try
                Dim strSQL As String
                Dim strArgs As List(Of String)
                Dim udtParam As SqlParameter

                'Compose SELECT Select
                strSQL _
                        = "SELECT [CountryID], [CountryName], [CountryCode]" _
                        & " FROM [xCountries]"

                'Compose WHERE Clause
                strArgs = New List(Of String)
                For Each udtParam In aspParams

                    If Not udtParam.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException( _
                                "Parameter name missing leading '@'." _
                                & " Parameter: " & udtParam.ParameterName)
                    End If

                    If TypeOf udtParam.Value Is String Then
                        strArgs.Add( _
                                "[" & udtParam.ParameterName.Trim(CType("@", Char())) _
                                & "] LIKE " & udtParam.ParameterName)
                    Else
                        strArgs.Add( _
                                "[" & udtParam.ParameterName.Trim(CType("@", Char())) _
                                & "] = " & udtParam.ParameterName)
                    End If

                Next 'udtParam

                If strArgs.Count > 0 Then
                    strSQL = strSQL & " WHERE " _
                            & Join(strArgs.ToArray, " AND ")
                End If


                Using scConn As New SqlConnection(g_strConnectionString)
                    scConn.Open()
                    Using scCmd As New SqlCommand(strSQL, scConn)
                        scCmd.CommandTimeout = 30

                        scCmd.Parameters.AddRange(aspParams)

                        Using sdaAdapter As New SqlDataAdapter(scCmd)

                            'Instantiate DataSet
                            GetRecordLike = New clsDsxCountries

                            'Execute Select
                            sdaAdapter.Fill(GetRecordLike, "xCountries")

                        End Using 'da
                    End Using 'cmd
                    scConn.Close()
                End Using 'cn


            Catch udtThreadEx As System.Threading.ThreadAbortException
                Throw

            Catch udtEx As Exception
                Throw New ApplicationException( _
                        "clsDbxCountries.GetRecord: Error retrieving data" _
                        & " from table ""xCountries"": " _
                        & udtEx.Message, udtEx)

            End Try

        End Function 'GetRecordLike

        ''' <summary>
        ''' Return single row (in DataRow object) from table "xCountries
        ''' using connection supplied by caller.
        ''' </summary>
        ''' <param name="scConnection">
        ''' Active SqlConnection object to be used for database access.
        ''' </param>
        ''' <returns>
        ''' DataRow object if found, otherwise Nothing.
        ''' </returns>
        ''' <exception cref="System.ApplicationException"></exception>
        ''' <remarks>
        ''' Uses a connection provided by the caller, who is responsible for
        ''' proper SqlConnection status (open, closed, etc.) when this method is called.
        ''' </remarks>
        Friend Shared Function GetDataRow( _
                ByVal scConnection As SqlConnection) _
                As clsDrxCountries

            GetDataRow = Nothing

            Try
                Dim strSQL As String

                'Compose SELECT Select
                strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"

                Using scCmd As New SqlCommand(strSQL, scConnection)
                    scCmd.CommandTimeout = 30


                    Using sdaAdapter As New SqlDataAdapter(scCmd)
                        Using dtTable As New clsDtxCountries
                            'Execute Select
                            sdaAdapter.Fill(dtTable)


                            'Return first row if any
                            If dtTable.Rows.Count > 0 Then
                                GetDataRow = CType(dtTable.Rows(0), clsDrxCountries)
                            End If

                        End Using
                    End Using 'da
                End Using 'cmd

            Catch udtThreadEx As System.Threading.ThreadAbortException
                Throw

            Catch udtEx As Exception
                Throw New ApplicationException( _
                        "clsDbxCountries.GetDataRow: Error retrieving data" _
                        & " from table ""xCountries"": " _
                        & udtEx.Message, udtEx)

            End Try

        End Function 'GetDataRow

        ''' <summary>
        ''' Return single row (in DataRow object) from table "xCountries
        ''' using connection and other criteria supplied by caller.
        ''' </summary>
        ''' <param name="scConnection">
        ''' Active SqlConnection object to be used for database access.
        ''' </param>
        ''' <param name="aspParams">
        ''' Zero or more SqlParameter objects containing column name and 
        ''' value search criteria for WHERE clause.
        ''' </param>
        ''' <returns>
        ''' DataRow object if found, otherwise Nothing.
        ''' </returns>
        ''' <exception cref="System.ApplicationException"></exception>
        ''' <remarks>
        ''' Uses a connection provided by the caller, who is responsible for
        ''' proper SqlConnection status (open, closed, etc.) when this method is called.
        ''' </remarks>
        Friend Shared Function GetDataRow( _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter) _
                As clsDrxCountries

            GetDataRow = Nothing

            Try
                Dim strSQL As String
                Dim strArgs As List(Of String)
                Dim udtParam As SqlParameter

                'Compose SELECT Select
                strSQL _
                        = "SELECT [CountryID], [CountryName], [CountryCode]" _
                        & " FROM [xCountries]"


                'Compose WHERE Clause
                strArgs = New List(Of String)
                For Each udtParam In aspParams

                    If Not udtParam.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException( _
                                "Parameter name missing leading '@'." _
                                & " Parameter: " & udtParam.ParameterName)
                    End If

                    strArgs.Add( _
                            "[" & udtParam.ParameterName.Trim(CType("@", Char())) _
                            & "] = " & udtParam.ParameterName)

                Next 'udtParam

                If strArgs.Count > 0 Then
                    strSQL = strSQL & " WHERE " _
                            & Join(strArgs.ToArray, " AND ")
                End If

                Using scCmd As New SqlCommand(strSQL, scConnection)
                    scCmd.CommandTimeout = 30

                    scCmd.Parameters.AddRange(aspParams)


                    Using sdaAdapter As New SqlDataAdapter(scCmd)
                        Using dtTable As New clsDtxCountries
                            'Execute Select
                            sdaAdapter.Fill(dtTable)


                            'Return first row if any
                            If dtTable.Rows.Count > 0 Then
                                GetDataRow = CType(dtTable.Rows(0), clsDrxCountries)
                            End If

                        End Using
                    End Using 'da
                End Using 'cmd

            Catch udtThreadEx As System.Threading.ThreadAbortException
                Throw

            Catch udtEx As Exception
                Throw New ApplicationException( _
                        "clsDbxCountries.GetDataRow: Error retrieving data" _
                        & " from table ""xCountries"": " _
                        & udtEx.Message, udtEx)

            End Try

        End Function 'GetDataRow

        ''' <summary>
        ''' Return single row (in DataRow object) from table "xCountries
        ''' using connection and other criteria supplied by caller,
        ''' with wildcard-capable comparisons in database for string data.
        ''' </summary>
        ''' <param name="scConnection">
        ''' Active SqlConnection object to be used for database access.
        ''' </param>
        ''' <param name="aspParams">
        ''' Zero or more SqlParameter objects containing column name and 
        ''' value search criteria for WHERE clause.
        ''' </param>
        ''' <returns>
        ''' DataRow object if found, otherwise Nothing.
        ''' </returns>
        ''' <exception cref="System.ApplicationException"></exception>
        ''' <remarks>
        ''' Uses a connection provided by the caller, who is responsible for
        ''' proper SqlConnection status (open, closed, etc.) when this method is called.
        ''' </remarks>
        Friend Shared Function GetDataRowLike( _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter) _
                As clsDrxCountries

            GetDataRowLike = Nothing

            Try
                Dim strSQL As String
                Dim strArgs As List(Of String)
                Dim udtParam As SqlParameter

                'Compose SELECT Select
                strSQL _
                        = "SELECT [CountryID], [CountryName], [CountryCode]" _
                        & " FROM [xCountries]"

                'Compose WHERE Clause
                strArgs = New List(Of String)
                For Each udtParam In aspParams

                    If Not udtParam.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException( _
                                "Parameter name missing leading '@'." _
                                & " Parameter: " & udtParam.ParameterName)
                    End If

                    If TypeOf udtParam.Value Is String Then
                        strArgs.Add( _
                                "[" & udtParam.ParameterName.Trim(CType("@", Char())) _
                                & "] LIKE " & udtParam.ParameterName)
                    Else
                        strArgs.Add( _
                                "[" & udtParam.ParameterName.Trim(CType("@", Char())) _
                                & "] = " & udtParam.ParameterName)
                    End If

                Next 'udtParam

                If strArgs.Count > 0 Then
                    strSQL = strSQL & " WHERE " _
                            & Join(strArgs.ToArray, " AND ")
                End If


                Using scCmd As New SqlCommand(strSQL, scConnection)
                    scCmd.CommandTimeout = 30

                    scCmd.Parameters.AddRange(aspParams)


                    Using sdaAdapter As New SqlDataAdapter(scCmd)
                        Using dtTable As New clsDtxCountries
                            'Execute Select
                            sdaAdapter.Fill(dtTable)


                            'Return first row if any
                            If dtTable.Rows.Count > 0 Then
                                GetDataRowLike = CType(dtTable.Rows(0), clsDrxCountries)
                            End If

                        End Using
                    End Using 'da
                End Using 'cmd

            Catch udtThreadEx As System.Threading.ThreadAbortException
                Throw

            Catch udtEx As Exception
                Throw New ApplicationException( _
                        "clsDbxCountries.GetDataRow: Error retrieving data" _
                        & " from table ""xCountries"": " _
                        & udtEx.Message, udtEx)

            End Try

        End Function 'GetDataRowLike

        ''' <summary>
        ''' Return single row (in DataRow object) from table "xCountries
        ''' using connection and other criteria supplied by caller.
        ''' </summary>
        ''' <param name="scConnection">
        ''' Active SqlConnection object to be used for database access.
        ''' </param>
        ''' <param name="lngCountryID">
        ''' Primary key column value to search by.
        ''' </param>
        ''' <returns>
        ''' DataRow object if found, otherwise Nothing.
        ''' </returns>
        ''' <exception cref="System.ApplicationException"></exception>
        ''' <remarks>
        ''' Uses a connection provided by the caller, who is responsible for
        ''' proper SqlConnection status (open, closed, etc.) when this method is called.
        ''' </remarks>
        Friend Shared Function GetDataRow( _
                ByVal scConnection As SqlConnection, _
                ByVal lngCountryID As Long) _
                As clsDrxCountries

            GetDataRow = Nothing

            Try
                Dim strSQL As String

                'Compose SELECT Select
                strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries] WHERE [CountryID] = @CountryID"

                Using scCmd As New SqlCommand(strSQL, scConnection)
                    scCmd.CommandTimeout = 30

                    scCmd.Parameters.AddWithValue("@CountryID", lngCountryID)

                    Using sdaAdapter As New SqlDataAdapter(scCmd)
                        Using dtTable As New clsDtxCountries
                            'Execute Select
                            sdaAdapter.Fill(dtTable)

                            'Return first row if any
                            If dtTable.Rows.Count > 0 Then

                                GetDataRow = _
                                        CType(dtTable.Rows(0), clsDrxCountries)

                            End If

                        End Using
                    End Using 'da
                End Using 'cmd

            Catch udtThreadEx As System.Threading.ThreadAbortException
                Throw

            Catch udtEx As Exception
                Throw New ApplicationException( _
                        "clsDbxCountries.GetDataRow: Error retrieving data" _
                        & " from table ""xCountries"": " _
                        & udtEx.Message, udtEx)

            End Try

        End Function 'GetDataRow

        ''' <summary>
        ''' Return data (in DataTable object) from table "xCountries
        ''' </summary>
        ''' <param name="scConnection">
        ''' Active SqlConnection object to be used for database access.
        ''' </param>
        ''' <returns>
        ''' DataTable object
        ''' </returns>
        ''' <exception cref="System.ApplicationException"></exception>
        ''' <remarks>
        ''' Uses a connection provided by the caller, who is responsible for
        ''' proper SqlConnection status (open, closed, etc.) when this method is called.
        ''' </remarks>
        Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlConnection) _
                As clsDtxCountries

            Try
                Dim strSQL As String

                'Compose SELECT Select
                strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]"

                Using scCmd As New SqlCommand(strSQL, scConnection)
                    scCmd.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCmd)

                        'Instantiate DataTable
                        GetDataTable = New clsDtxCountries

                        'Execute Select
                        sdaAdapter.Fill(GetDataTable)

                    End Using 'da
                End Using 'cmd

            Catch udtThreadEx As System.Threading.ThreadAbortException
                Throw

            Catch udtEx As Exception
                Throw New ApplicationException( _
                        "clsDbxCountries.GetDataTable: Error retrieving data" _
                        & " from table ""xCountries"": " _
                        & udtEx.Message, udtEx)

            End Try

        End Function 'GetDataTable

        ''' <summary>
        ''' Return data (in DataTable object) from table "xCountries
        ''' </summary>
        ''' <param name="strOrderBy">
        ''' Column(s) to order by.
        ''' </param>
        ''' <param name="scConnection">
        ''' Active SqlConnection object to be used for database access.
        ''' </param>
        ''' <returns>
        ''' DataTable object
        ''' </returns>
        ''' <exception cref="System.ApplicationException"></exception>
        ''' <remarks>
        ''' Uses a connection provided by the caller, who is responsible for
        ''' proper SqlConnection status (open, closed, etc.) when this method is called.
        ''' </remarks>
        Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection) _
                As clsDtxCountries

            Try
                Dim strSQL As String

                'Compose SELECT Select
                strSQL = "SELECT [CountryID], [CountryName], [CountryCode] FROM [xCountries]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

                Using scCmd As New SqlCommand(strSQL, scConnection)
                    scCmd.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCmd)

                        'Instantiate DataTable
                        GetDataTableSort = New clsDtxCountries

                        'Execute Select
                        sdaAdapter.Fill(GetDataTableSort)

                    End Using 'da
                End Using 'cmd

            Catch udtThreadEx As System.Threading.ThreadAbortException
                Throw

            Catch udtEx As Exception
                Throw New ApplicationException( _
                        "clsDbxCountries.GetDataTable: Error retrieving data" _
                        & " from table ""xCountries"": " _
                        & udtEx.Message, udtEx)

            End Try

        End Function 'GetDataTableSort

        ''' <summary>
        ''' Return data (in DataTable object) from table "xCountries
        ''' with supplied search criteria.
        ''' </summary>
        ''' <param name="aspParams">
        ''' Zero or more SqlParameter objects containing column name and 
        ''' value search criteria for WHERE clause.
        ''' </param>
        ''' <param name="scConnection">
        ''' Active SqlConnection object to be used for database access.
        ''' </param>
        ''' <returns>
        ''' DataTable object
        ''' </returns>
        ''' <exception cref="System.ApplicationException"></exception>
        ''' <remarks>
        ''' Uses a connection provided by the caller, who is responsible for
        ''' proper SqlConnection status (open, closed, etc.) when this method is called.
        ''' </remarks>
        Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter) _
                As clsDtxCountries

            Try
                Dim strSQL As String
                Dim strArgs As List(Of String)
                Dim udtParam As SqlParameter

                'Compose SELECT Select
                strSQL _
                        = "SELECT [CountryID], [CountryName], [CountryCode]" _
                        & " FROM [xCountries]"


                'Compose WHERE Clause
                strArgs = New List(Of String)
                For Each udtParam In aspParams

                    If Not udtParam.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException( _
                                "Parameter name missing leading '@'." _
                                & " Parameter: " & udtParam.ParameterName)
                    End If

                    strArgs.Add( _
                            "[" & udtParam.ParameterName.Trim(CType("@", Char())) _
                            & "] = " & udtParam.ParameterName)

                Next 'udtParam

                If strArgs.Count > 0 Then
                    strSQL = strSQL & " WHERE " _
                            & Join(strArgs.ToArray, " AND ")
                End If

                Using scCmd As New SqlCommand(strSQL, scConnection)
                    scCmd.CommandTimeout = 30

                    scCmd.Parameters.AddRange(aspParams)


                    Using sdaAdapter As New SqlDataAdapter(scCmd)

                        'Instantiate DataTable
                        GetDataTable = New clsDtxCountries

                        'Execute Select
                        sdaAdapter.Fill(GetDataTable)

                    End Using 'da
                End Using 'cmd

            Catch udtThreadEx As System.Threading.ThreadAbortException
                Throw

            Catch udtEx As Exception
                Throw New ApplicationException( _
                        "clsDbxCountries.GetDataTable: Error retrieving data" _
                        & " from table ""xCountries"": " _
                        & udtEx.Message, udtEx)

            End Try

        End Function 'GetDataTable

        ''' <summary>
        ''' Return data (in DataTable object) from table "xCountries
        ''' </summary>
        ''' <param name="strOrderBy">
        ''' Column(s) to order by.
        ''' </param>
        ''' <param name="scConnection">
        ''' Active SqlConnection object to be used for database access.
        ''' </param>
        ''' <param name="aspParams">
        ''' Zero or more SqlParameter objects containing column name and 
        ''' value search criteria for WHERE clause.
        ''' </param>
        ''' <returns>
        ''' DataTable object
        ''' </returns>
        ''' <exception cref="System.ApplicationException"></exception>
        ''' <remarks>
        ''' Uses a connection provided by the caller, who is responsible for
        ''' proper SqlConnection status (open, closed, etc.) when this method is called.
        ''' </remarks>
        Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter) _
                As clsDtxCountries

            Try
                Dim strSQL As String
                Dim strArgs As List(Of String)
                Dim udtParam As SqlParameter

                'Compose SELECT Select
                strSQL _
                        = "SELECT [CountryID], [CountryName], [CountryCode]" _
                        & " FROM [xCountries]"


                'Compose WHERE Clause
                strArgs = New List(Of String)
                For Each udtParam In aspParams

                    If Not udtParam.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException( _
                                "Parameter name missing leading '@'." _
                                & " Parameter: " & udtParam.ParameterName)
                    End If

                    strArgs.Add( _
                            "[" & udtParam.ParameterName.Trim(CType("@", Char())) _
                            & "] = " & udtParam.ParameterName)

                Next 'udtParam

                If strArgs.Count > 0 Then
                    strSQL = strSQL & " WHERE " _
                            & Join(strArgs.ToArray, " AND ")
                End If

                'Add ORDER BY clause
                If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

                Using scCmd As New SqlCommand(strSQL, scConnection)
                    scCmd.CommandTimeout = 30

                    scCmd.Parameters.AddRange(aspParams)


                    Using sdaAdapter As New SqlDataAdapter(scCmd)

                        'Instantiate DataTable
                        GetDataTableSort = New clsDtxCountries

                        'Execute Select
                        sdaAdapter.Fill(GetDataTableSort)

                    End Using 'da
                End Using 'cmd

            Catch udtThreadEx As System.Threading.ThreadAbortException
                Throw

            Catch udtEx As Exception
                Throw New ApplicationException( _
                        "clsDbxCountries.GetDataTable: Error retrieving data" _
                        & " from table ""xCountries"": " _
                        & udtEx.Message, udtEx)

            End Try

        End Function 'GetDataTableSort


    End Class 'clsDbxCountries
