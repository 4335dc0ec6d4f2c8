Imports System.Data.SqlClient
Imports System.Globalization

''' <summary>
'''  This file contains the clsDbvwCustomersCyrofenAttendanceManager class that is used for database interaction.
'''  It allows you to load and search records in the vwCustomersCyrofenAttendanceManager table.
''' </summary>
Friend NotInheritable Class clsDbvwCustomersCyrofenAttendanceManager

    ''' <summary>
    '''  This method is used to fill a data row with the first record in the vwCustomersCyrofenAttendanceManager table.
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDrvwCustomersCyrofenAttendanceManager containing the record, or Nothing if there is none.
    ''' </returns>
    Friend Shared Function GetDataRow() As clsDrvwCustomersCyrofenAttendanceManager

        Dim drvwCustomersCyrofenAttendanceManager As clsDrvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtvwCustomersCyrofenAttendanceManager As New clsDtvwCustomersCyrofenAttendanceManager()
                            sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)

                            If dtvwCustomersCyrofenAttendanceManager.Rows.Count > 0 Then
                                drvwCustomersCyrofenAttendanceManager = CType(dtvwCustomersCyrofenAttendanceManager.Rows(0), clsDrvwCustomersCyrofenAttendanceManager)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataRow: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return drvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data row with the first record in the vwCustomersCyrofenAttendanceManager table that matches
    '''  the specified value(s).
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDrvwCustomersCyrofenAttendanceManager containing the record, or Nothing if there is none.
    ''' </returns>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenAttendanceManager

        Dim drvwCustomersCyrofenAttendanceManager As clsDrvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtvwCustomersCyrofenAttendanceManager As New clsDtvwCustomersCyrofenAttendanceManager()
                            sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)

                            If dtvwCustomersCyrofenAttendanceManager.Rows.Count > 0 Then
                                drvwCustomersCyrofenAttendanceManager = CType(dtvwCustomersCyrofenAttendanceManager.Rows(0), clsDrvwCustomersCyrofenAttendanceManager)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataRow: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return drvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data row with the first record in the vwCustomersCyrofenAttendanceManager table that matches
    '''  the specified value(s). String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDrvwCustomersCyrofenAttendanceManager containing the record, or Nothing if there is none.
    ''' </returns>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenAttendanceManager

        Dim drvwCustomersCyrofenAttendanceManager As clsDrvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtvwCustomersCyrofenAttendanceManager As New clsDtvwCustomersCyrofenAttendanceManager()
                            sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)

                            If dtvwCustomersCyrofenAttendanceManager.Rows.Count > 0 Then
                                drvwCustomersCyrofenAttendanceManager = CType(dtvwCustomersCyrofenAttendanceManager.Rows(0), clsDrvwCustomersCyrofenAttendanceManager)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataRow: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return drvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with all of the records in the vwCustomersCyrofenAttendanceManager table.
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTable() As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with all of the records in the vwCustomersCyrofenAttendanceManager table,
    '''  sorted by the specified ORDER BY clause.
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager] ORDER BY " + strOrderBy

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with the records in the vwCustomersCyrofenAttendanceManager table that match
    '''  the specified value(s).
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with the records in the vwCustomersCyrofenAttendanceManager table that match
    '''  the specified value(s), sorted by the specified ORDER BY clause.
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with the records in the vwCustomersCyrofenAttendanceManager table that match
    '''  the specified value(s). String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with the records in the vwCustomersCyrofenAttendanceManager table that match
    '''  the specified value(s), sorted by the specified ORDER BY clause. String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with all of the records in the vwCustomersCyrofenAttendanceManager table.
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSet() As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with all of the records in the vwCustomersCyrofenAttendanceManager table,
    '''  sorted by the specified ORDER BY clause.
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager] ORDER BY " + strOrderBy

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that
    '''  match the specified value(s).
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that
    '''  match the specified value(s), sorted by the specified ORDER BY clause.
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that
    '''  match the specified value(s). String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that
    '''  match the specified value(s), sorted by the specified ORDER BY clause. String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that match
    '''  the specified value(s).
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetRecord: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that match
    '''  the specified value(s). String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetRecord: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data row with the first record in the vwCustomersCyrofenAttendanceManager table.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDrvwCustomersCyrofenAttendanceManager containing the record, or Nothing if there is none.
    ''' </returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrvwCustomersCyrofenAttendanceManager

        Dim drvwCustomersCyrofenAttendanceManager As clsDrvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtvwCustomersCyrofenAttendanceManager As New clsDtvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)

                        If dtvwCustomersCyrofenAttendanceManager.Rows.Count > 0 Then
                            drvwCustomersCyrofenAttendanceManager = CType(dtvwCustomersCyrofenAttendanceManager.Rows(0), clsDrvwCustomersCyrofenAttendanceManager)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataRow: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return drvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data row with the first record in the vwCustomersCyrofenAttendanceManager table that matches
    '''  the specified value(s).
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDrvwCustomersCyrofenAttendanceManager containing the record, or Nothing if there is none.
    ''' </returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenAttendanceManager

        Dim drvwCustomersCyrofenAttendanceManager As clsDrvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtvwCustomersCyrofenAttendanceManager As New clsDtvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)

                        If dtvwCustomersCyrofenAttendanceManager.Rows.Count > 0 Then
                            drvwCustomersCyrofenAttendanceManager = CType(dtvwCustomersCyrofenAttendanceManager.Rows(0), clsDrvwCustomersCyrofenAttendanceManager)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataRow: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return drvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data row with the first record in the vwCustomersCyrofenAttendanceManager table that matches
    '''  the specified value(s). String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDrvwCustomersCyrofenAttendanceManager containing the record, or Nothing if there is none.
    ''' </returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenAttendanceManager

        Dim drvwCustomersCyrofenAttendanceManager As clsDrvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtvwCustomersCyrofenAttendanceManager As New clsDtvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)

                        If dtvwCustomersCyrofenAttendanceManager.Rows.Count > 0 Then
                            drvwCustomersCyrofenAttendanceManager = CType(dtvwCustomersCyrofenAttendanceManager.Rows(0), clsDrvwCustomersCyrofenAttendanceManager)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataRow: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return drvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with all of the records in the vwCustomersCyrofenAttendanceManager table.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with all of the records in the vwCustomersCyrofenAttendanceManager table,
    '''  sorted by the specified ORDER BY clause.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager] ORDER BY " + strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with the records in the vwCustomersCyrofenAttendanceManager table that match
    '''  the specified value(s).
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with the records in the vwCustomersCyrofenAttendanceManager table that match
    '''  the specified value(s), sorted by the specified ORDER BY clause.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with the records in the vwCustomersCyrofenAttendanceManager table that match
    '''  the specified value(s). String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with the records in the vwCustomersCyrofenAttendanceManager table that match
    '''  the specified value(s), sorted by the specified ORDER BY clause. String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with all of the records in the vwCustomersCyrofenAttendanceManager table.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with all of the records in the vwCustomersCyrofenAttendanceManager table,
    '''  sorted by the specified ORDER BY clause.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager] ORDER BY " + strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that
    '''  match the specified value(s).
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that
    '''  match the specified value(s), sorted by the specified ORDER BY clause.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that
    '''  match the specified value(s). String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that
    '''  match the specified value(s), sorted by the specified ORDER BY clause. String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that
    '''  match the specified value(s).
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetRecord: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that
    '''  match the specified value(s). String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetRecord: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data row with the first record in the vwCustomersCyrofenAttendanceManager table.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDrvwCustomersCyrofenAttendanceManager containing the record, or Nothing if there is none.
    ''' </returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrvwCustomersCyrofenAttendanceManager

        Dim drvwCustomersCyrofenAttendanceManager As clsDrvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtvwCustomersCyrofenAttendanceManager As New clsDtvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)

                        If dtvwCustomersCyrofenAttendanceManager.Rows.Count > 0 Then
                            drvwCustomersCyrofenAttendanceManager = CType(dtvwCustomersCyrofenAttendanceManager.Rows(0), clsDrvwCustomersCyrofenAttendanceManager)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataRow: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return drvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data row with the first record in the vwCustomersCyrofenAttendanceManager table that matches
    '''  the specified value(s).
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDrvwCustomersCyrofenAttendanceManager containing the record, or Nothing if there is none.
    ''' </returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenAttendanceManager

        Dim drvwCustomersCyrofenAttendanceManager As clsDrvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtvwCustomersCyrofenAttendanceManager As New clsDtvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)

                        If dtvwCustomersCyrofenAttendanceManager.Rows.Count > 0 Then
                            drvwCustomersCyrofenAttendanceManager = CType(dtvwCustomersCyrofenAttendanceManager.Rows(0), clsDrvwCustomersCyrofenAttendanceManager)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataRow: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return drvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data row with the first record in the vwCustomersCyrofenAttendanceManager table that matches
    '''  the specified value(s). String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDrvwCustomersCyrofenAttendanceManager containing the record, or Nothing if there is none.
    ''' </returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenAttendanceManager

        Dim drvwCustomersCyrofenAttendanceManager As clsDrvwCustomersCyrofenAttendanceManager = Nothing

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtvwCustomersCyrofenAttendanceManager As New clsDtvwCustomersCyrofenAttendanceManager()
                        sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)

                        If dtvwCustomersCyrofenAttendanceManager.Rows.Count > 0 Then
                            drvwCustomersCyrofenAttendanceManager = CType(dtvwCustomersCyrofenAttendanceManager.Rows(0), clsDrvwCustomersCyrofenAttendanceManager)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataRow: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return drvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with all of the records in the vwCustomersCyrofenAttendanceManager table.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with all of the records in the vwCustomersCyrofenAttendanceManager table,
    '''  sorted by the specified ORDER BY clause.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager] ORDER BY " + strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with the records in the vwCustomersCyrofenAttendanceManager table that match
    '''  the specified value(s).
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with the records in the vwCustomersCyrofenAttendanceManager table that match
    '''  the specified value(s), sorted by the specified ORDER BY clause.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with the records in the vwCustomersCyrofenAttendanceManager table that match
    '''  the specified value(s). String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data table with the records in the vwCustomersCyrofenAttendanceManager table that match
    '''  the specified value(s), sorted by the specified ORDER BY clause. String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDtvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAttendanceManager

        Dim dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtvwCustomersCyrofenAttendanceManager = New clsDtvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dtvwCustomersCyrofenAttendanceManager)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataTable: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dtvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with all of the records in the vwCustomersCyrofenAttendanceManager table.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with all of the records in the vwCustomersCyrofenAttendanceManager table,
    '''  sorted by the specified ORDER BY clause.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager] ORDER BY " + strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that
    '''  match the specified value(s).
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that
    '''  match the specified value(s), sorted by the specified ORDER BY clause.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that
    '''  match the specified value(s). String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that
    '''  match the specified value(s), sorted by the specified ORDER BY clause. String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetDataSet: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that
    '''  match the specified value(s).
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetRecord: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to fill a data set with the records in the vwCustomersCyrofenAttendanceManager table that
    '''  match the specified value(s). String values are matched using LIKE so wild cards are supported.
    ''' </summary>
    ''' <param name="scConnection">
    '''  A <see cref="SqlConnection">SQL connection</see> to use for the query. The state of the connection will be preserved, i.e., if it is closed, this procedure
    '''  will not leave it open, but if it is passed in an open state, it will remain open. This measure is taken so the calling procudure can easily manage a
    '''  transaction over multiple queries and annul all the queries if a rollback is performed on the connection.
    ''' </param>
    ''' <param name="stTransaction">
    '''  A <see cref="SqlTransaction">SQL Transaction</see> object to enlist this query in.
    ''' </param>
    ''' <returns>
    '''  Returns a clsDsvwCustomersCyrofenAttendanceManager containing the records.
    ''' </returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenAttendanceManager

        Dim dsvwCustomersCyrofenAttendanceManager As clsDsvwCustomersCyrofenAttendanceManager

        Try
            Dim strSQL As String
            Dim strColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenAttendanceManager]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(strColumns.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsvwCustomersCyrofenAttendanceManager = New clsDsvwCustomersCyrofenAttendanceManager()
                    sdaAdapter.Fill(dsvwCustomersCyrofenAttendanceManager, "vwCustomersCyrofenAttendanceManager")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.GetRecord: " & _
              "Error retrieving data from table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try

        Return dsvwCustomersCyrofenAttendanceManager
    End Function

    ''' <summary>
    '''  This method is used to select a single data row from an existing
    '''  <see cref="clsDtvwCustomersCyrofenAttendanceManager">clsDtvwCustomersCyrofenAttendanceManager</see> table matching 
    '''  the specified key value(s).
    ''' </summary>
    ''' <param name="dtTable">
    '''  An existing, populated <see cref="clsDtvwCustomersCyrofenAttendanceManager">clsDtvwCustomersCyrofenAttendanceManager</see> data table to lookup against.
    ''' </param>
    ''' <param name="aspParams">
    '''  Param array of <see cref="SqlParameter">SqlParameters</see> identifying the field(s) and value(s) to match on.
    ''' </param>
    ''' <returns>
    ''' Returns a clsDrvwCustomersCyrofenAttendanceManager data row.
    ''' </returns>
    ''' <remarks>
    '''  This method is fundamentally different from the other
    '''  <b>GetData</b> or <b>GetRecord</b> methods in that this method filters data from a specified 
    '''  data table in memory and returns a single data row. It is designed to be a memory-resident
    '''  lookup method that can be used as part of a <i>Value List</i> subroutine in a form.
    ''' </remarks>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtvwCustomersCyrofenAttendanceManager, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenAttendanceManager

        Dim strFilterCriteria As New List(Of String)

        Try
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strFilterCriteria.Add(spParam.ParameterName.Substring(1) + " = '" + CType(spParam.Value, String).Replace("'", "''") + "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    strFilterCriteria.Add(spParam.ParameterName.Substring(1) + " = '" + CStr(CBool(spParam.Value)) + "'")
                ElseIf TypeOf spParam.Value Is Date Then
                    strFilterCriteria.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) + " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    strFilterCriteria.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) + " = {0}", spParam.Value))
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString & "' on field [" + spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim drSelectedRows As clsDrvwCustomersCyrofenAttendanceManager() = _
              CType(dtTable.Select(String.Join(" AND ", strFilterCriteria.ToArray())), clsDrvwCustomersCyrofenAttendanceManager())
            If drSelectedRows Is Nothing OrElse drSelectedRows.Length = 0 Then
                Return Nothing
            End If

            Return drSelectedRows(0)
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.LookupDataRowFromTable: " & _
              "Error filtering data in table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''  This method is used to select data from an existing
    '''  <see cref="clsDtvwCustomersCyrofenAttendanceManager">clsDtvwCustomersCyrofenAttendanceManager</see> table matching 
    '''  the specified key value(s).
    ''' </summary>
    ''' <param name="dtTable">
    '''  An existing, populated <see cref="clsDtvwCustomersCyrofenAttendanceManager">clsDtvwCustomersCyrofenAttendanceManager</see> data table to lookup against.
    ''' </param>
    ''' <param name="aspParams">
    '''  Param array of <see cref="SqlParameter">SqlParameters</see> identifying the field(s) and value(s) to match on.
    ''' </param>
    ''' <returns>
    ''' Returns a clsDtvwCustomersCyrofenAttendanceManager data table.
    ''' </returns>
    ''' <remarks>
    '''  This method is fundamentally different from the other
    '''  <b>GetData</b> methods in that this method filters data from a specified 
    '''  data table in memory and returns a second data table. It is designed to be a memory-resident
    '''  lookup method that can be used as part of a <i>Value List</i> subroutine in a form.
    ''' </remarks>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtvwCustomersCyrofenAttendanceManager, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenAttendanceManager

        Dim strFilterCriteria As New List(Of String)

        Try
            Dim dtReturn As New clsDtvwCustomersCyrofenAttendanceManager
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    strFilterCriteria.Add(spParam.ParameterName.Substring(1) + " = '" + CType(spParam.Value, String).Replace("'", "''") + "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    strFilterCriteria.Add(spParam.ParameterName.Substring(1) + " = '" + CStr(CBool(spParam.Value)) + "'")
                ElseIf TypeOf spParam.Value Is Date Then
                    strFilterCriteria.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) + " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    strFilterCriteria.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) + " = {0}", spParam.Value))
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString & "' on field [" + spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim drSelectedRows As clsDrvwCustomersCyrofenAttendanceManager() = _
              CType(dtTable.Select(String.Join(" AND ", strFilterCriteria.ToArray())), clsDrvwCustomersCyrofenAttendanceManager())
            Dim rowReturn As clsDrvwCustomersCyrofenAttendanceManager
            If Not drSelectedRows Is Nothing Then
                For Each rowReturn In drSelectedRows
                    dtReturn.ImportRow(rowReturn)
                Next
            End If
            Return dtReturn
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbvwCustomersCyrofenAttendanceManager.LookupDataTableFromTable: " & _
              "Error filtering data in table ""vwCustomersCyrofenAttendanceManager"": " & _
              ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''  This function is used to create a parameter for a SQL query that can be used in the Select
    '''  methods against the [ContactFirstName] field.
    ''' </summary>
    ''' <param name="strContactFirstName">
    '''   A <see cref="string">string</see> for the value to assign to the ContactFirstName parameter.
    ''' </param>
    ''' <returns>
    '''  A <see cref="SqlParameter">SqlParameter</see> represeting the ContactFirstName parameter.
    ''' </returns>
    Friend Shared Function ParamContactFirstName(ByVal strContactFirstName As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@ContactFirstName", .SqlDbType = SqlDbType.VarChar, .Value = strContactFirstName}
    End Function

    ''' <summary>
    '''  This function is used to create a parameter for a SQL query that can be used in the Select
    '''  methods against the [ContactLastName] field.
    ''' </summary>
    ''' <param name="strContactLastName">
    '''   A <see cref="string">string</see> for the value to assign to the ContactLastName parameter.
    ''' </param>
    ''' <returns>
    '''  A <see cref="SqlParameter">SqlParameter</see> represeting the ContactLastName parameter.
    ''' </returns>
    Friend Shared Function ParamContactLastName(ByVal strContactLastName As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@ContactLastName", .SqlDbType = SqlDbType.VarChar, .Value = strContactLastName}
    End Function

    ''' <summary>
    '''  This function is used to create a parameter for a SQL query that can be used in the Select
    '''  methods against the [CompanyName] field.
    ''' </summary>
    ''' <param name="strCompanyName">
    '''   A <see cref="string">string</see> for the value to assign to the CompanyName parameter.
    ''' </param>
    ''' <returns>
    '''  A <see cref="SqlParameter">SqlParameter</see> represeting the CompanyName parameter.
    ''' </returns>
    Friend Shared Function ParamCompanyName(ByVal strCompanyName As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@CompanyName", .SqlDbType = SqlDbType.VarChar, .Value = strCompanyName}
    End Function

    ''' <summary>
    '''  This function is used to create a parameter for a SQL query that can be used in the Select
    '''  methods against the [ContactEmail] field.
    ''' </summary>
    ''' <param name="strContactEmail">
    '''   A <see cref="string">string</see> for the value to assign to the ContactEmail parameter.
    ''' </param>
    ''' <returns>
    '''  A <see cref="SqlParameter">SqlParameter</see> represeting the ContactEmail parameter.
    ''' </returns>
    Friend Shared Function ParamContactEmail(ByVal strContactEmail As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@ContactEmail", .SqlDbType = SqlDbType.VarChar, .Value = strContactEmail}
    End Function

    ''' <summary>
    '''  This function is used to create a parameter for a SQL query that can be used in the Select
    '''  methods against the [ContactPhone1] field.
    ''' </summary>
    ''' <param name="strContactPhone1">
    '''   A <see cref="string">string</see> for the value to assign to the ContactPhone1 parameter.
    ''' </param>
    ''' <returns>
    '''  A <see cref="SqlParameter">SqlParameter</see> represeting the ContactPhone1 parameter.
    ''' </returns>
    Friend Shared Function ParamContactPhone1(ByVal strContactPhone1 As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@ContactPhone1", .SqlDbType = SqlDbType.VarChar, .Value = strContactPhone1}
    End Function

    ''' <summary>
    '''  This function is used to create a parameter for a SQL query that can be used in the Select
    '''  methods against the [ContactPhone2] field.
    ''' </summary>
    ''' <param name="strContactPhone2">
    '''   A <see cref="string">string</see> for the value to assign to the ContactPhone2 parameter.
    ''' </param>
    ''' <returns>
    '''  A <see cref="SqlParameter">SqlParameter</see> represeting the ContactPhone2 parameter.
    ''' </returns>
    Friend Shared Function ParamContactPhone2(ByVal strContactPhone2 As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@ContactPhone2", .SqlDbType = SqlDbType.VarChar, .Value = strContactPhone2}
    End Function

    ''' <summary>
    '''  This function is used to create a parameter for a SQL query that can be used in the Select
    '''  methods against the [ContactMobile] field.
    ''' </summary>
    ''' <param name="strContactMobile">
    '''   A <see cref="string">string</see> for the value to assign to the ContactMobile parameter.
    ''' </param>
    ''' <returns>
    '''  A <see cref="SqlParameter">SqlParameter</see> represeting the ContactMobile parameter.
    ''' </returns>
    Friend Shared Function ParamContactMobile(ByVal strContactMobile As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@ContactMobile", .SqlDbType = SqlDbType.VarChar, .Value = strContactMobile}
    End Function

    ''' <summary>
    '''  This function is used to create a parameter for a SQL query that can be used in the Select
    '''  methods against the [ContactFax] field.
    ''' </summary>
    ''' <param name="strContactFax">
    '''   A <see cref="string">string</see> for the value to assign to the ContactFax parameter.
    ''' </param>
    ''' <returns>
    '''  A <see cref="SqlParameter">SqlParameter</see> represeting the ContactFax parameter.
    ''' </returns>
    Friend Shared Function ParamContactFax(ByVal strContactFax As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@ContactFax", .SqlDbType = SqlDbType.VarChar, .Value = strContactFax}
    End Function

#Region " Public Subclasses "
    Friend Class clsDtvwCustomersCyrofenAttendanceManager
        Inherits TypedTableBase(Of clsDrvwCustomersCyrofenAttendanceManager)

        Private m_dcContactFirstName As DataColumn
        Private m_dcContactLastName As DataColumn
        Private m_dcCompanyName As DataColumn
        Private m_dcContactEmail As DataColumn
        Private m_dcContactPhone1 As DataColumn
        Private m_dcContactPhone2 As DataColumn
        Private m_dcContactMobile As DataColumn
        Private m_dcContactFax As DataColumn

        ''' <summary>
        '''  Creates a new clsDtvwCustomersCyrofenAttendanceManager object.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "vwCustomersCyrofenAttendanceManager"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        '''  Creates a new clsDtvwCustomersCyrofenAttendanceManager object.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        Public ReadOnly Property ContactFirstNameColumn() As DataColumn
            Get
                Return m_dcContactFirstName
            End Get
        End Property

        Public ReadOnly Property ContactLastNameColumn() As DataColumn
            Get
                Return m_dcContactLastName
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return m_dcCompanyName
            End Get
        End Property

        Public ReadOnly Property ContactEmailColumn() As DataColumn
            Get
                Return m_dcContactEmail
            End Get
        End Property

        Public ReadOnly Property ContactPhone1Column() As DataColumn
            Get
                Return m_dcContactPhone1
            End Get
        End Property

        Public ReadOnly Property ContactPhone2Column() As DataColumn
            Get
                Return m_dcContactPhone2
            End Get
        End Property

        Public ReadOnly Property ContactMobileColumn() As DataColumn
            Get
                Return m_dcContactMobile
            End Get
        End Property

        Public ReadOnly Property ContactFaxColumn() As DataColumn
            Get
                Return m_dcContactFax
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrvwCustomersCyrofenAttendanceManager
            Get
                Return CType(Me.Rows(index), clsDrvwCustomersCyrofenAttendanceManager)
            End Get
        End Property

        Public Event vwCustomersCyrofenAttendanceManagerRowChanging As vwCustomersCyrofenAttendanceManagerRowChangeEventHandler

        Public Event vwCustomersCyrofenAttendanceManagerRowChanged As vwCustomersCyrofenAttendanceManagerRowChangeEventHandler

        Public Event vwCustomersCyrofenAttendanceManagerRowDeleting As vwCustomersCyrofenAttendanceManagerRowChangeEventHandler

        Public Event vwCustomersCyrofenAttendanceManagerRowDeleted As vwCustomersCyrofenAttendanceManagerRowChangeEventHandler

        ''' <summary>
        '''  This method is used to add a clsDrvwCustomersCyrofenAttendanceManager object to this data table.
        ''' </summary>
        ''' <param name="row">
        '''  The clsDrvwCustomersCyrofenAttendanceManager object to add to the table.
        ''' </param>
        Public Overloads Sub AddvwCustomersCyrofenAttendanceManagerRow(ByVal row As clsDrvwCustomersCyrofenAttendanceManager)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        '''  This method is used to add a new row to the Table data table.
        ''' </summary>
        ''' <param name="ContactFirstName">
        '''  A <see cref="string">string</see> containing the value to assign to the [ContactFirstName] field.
        ''' </param>
        ''' <param name="ContactLastName">
        '''  A <see cref="string">string</see> containing the value to assign to the [ContactLastName] field.
        ''' </param>
        ''' <param name="CompanyName">
        '''  A <see cref="string">string</see> containing the value to assign to the [CompanyName] field.
        ''' </param>
        ''' <param name="ContactEmail">
        '''  A <see cref="string">string</see> containing the value to assign to the [ContactEmail] field.
        ''' </param>
        ''' <param name="ContactPhone1">
        '''  A <see cref="string">string</see> containing the value to assign to the [ContactPhone1] field.
        ''' </param>
        ''' <param name="ContactPhone2">
        '''  A <see cref="string">string</see> containing the value to assign to the [ContactPhone2] field.
        ''' </param>
        ''' <param name="ContactMobile">
        '''  A <see cref="string">string</see> containing the value to assign to the [ContactMobile] field.
        ''' </param>
        ''' <param name="ContactFax">
        '''  A <see cref="string">string</see> containing the value to assign to the [ContactFax] field.
        ''' </param>
        ''' <returns>
        '''  A new clsDrvwCustomersCyrofenAttendanceManager object.
        ''' </returns>
        Public Overloads Function AddvwCustomersCyrofenAttendanceManagerRow(ByVal ContactFirstName As String, ByVal ContactLastName As String, ByVal CompanyName As String, ByVal ContactEmail As String, ByVal ContactPhone1 As String, ByVal ContactPhone2 As String, ByVal ContactMobile As String, ByVal ContactFax As String) As clsDrvwCustomersCyrofenAttendanceManager
            Dim row As clsDrvwCustomersCyrofenAttendanceManager = CType(Me.NewRow, clsDrvwCustomersCyrofenAttendanceManager)
            Dim columnValuesArray() As Object = New Object() {ContactFirstName, ContactLastName, CompanyName, ContactEmail, ContactPhone1, ContactPhone2, ContactMobile, ContactFax}
            row.ItemArray = columnValuesArray
            Me.Rows.Add(row)
            Return row
        End Function

        ' This method is used to clone the structure of the table.
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtvwCustomersCyrofenAttendanceManager = CType(MyBase.Clone, clsDtvwCustomersCyrofenAttendanceManager)
            cln.InitVars()
            Return cln
        End Function

        ' This method is used to create a new instance of the data table.
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtvwCustomersCyrofenAttendanceManager()
        End Function

        ' This method is used to initialize the table columns.
        Friend Sub InitVars()
            m_dcContactFirstName = MyBase.Columns("ContactFirstName")
            m_dcContactLastName = MyBase.Columns("ContactLastName")
            m_dcCompanyName = MyBase.Columns("CompanyName")
            m_dcContactEmail = MyBase.Columns("ContactEmail")
            m_dcContactPhone1 = MyBase.Columns("ContactPhone1")
            m_dcContactPhone2 = MyBase.Columns("ContactPhone2")
            m_dcContactMobile = MyBase.Columns("ContactMobile")
            m_dcContactFax = MyBase.Columns("ContactFax")
        End Sub

        Private Sub InitClass()
            m_dcContactFirstName = New DataColumn("ContactFirstName", GetType(String), Nothing, MappingType.Element)
            m_dcContactFirstName.AllowDBNull = False
            MyBase.Columns.Add(m_dcContactFirstName)
            m_dcContactLastName = New DataColumn("ContactLastName", GetType(String), Nothing, MappingType.Element)
            m_dcContactLastName.AllowDBNull = False
            MyBase.Columns.Add(m_dcContactLastName)
            m_dcCompanyName = New DataColumn("CompanyName", GetType(String), Nothing, MappingType.Element)
            m_dcCompanyName.AllowDBNull = False
            MyBase.Columns.Add(m_dcCompanyName)
            m_dcContactEmail = New DataColumn("ContactEmail", GetType(String), Nothing, MappingType.Element)
            m_dcContactEmail.AllowDBNull = False
            MyBase.Columns.Add(m_dcContactEmail)
            m_dcContactPhone1 = New DataColumn("ContactPhone1", GetType(String), Nothing, MappingType.Element)
            m_dcContactPhone1.AllowDBNull = False
            MyBase.Columns.Add(m_dcContactPhone1)
            m_dcContactPhone2 = New DataColumn("ContactPhone2", GetType(String), Nothing, MappingType.Element)
            m_dcContactPhone2.AllowDBNull = False
            MyBase.Columns.Add(m_dcContactPhone2)
            m_dcContactMobile = New DataColumn("ContactMobile", GetType(String), Nothing, MappingType.Element)
            m_dcContactMobile.AllowDBNull = False
            MyBase.Columns.Add(m_dcContactMobile)
            m_dcContactFax = New DataColumn("ContactFax", GetType(String), Nothing, MappingType.Element)
            m_dcContactFax.AllowDBNull = False
            MyBase.Columns.Add(m_dcContactFax)
        End Sub

        Public Function NewvwCustomersCyrofenAttendanceManagerRow() As clsDrvwCustomersCyrofenAttendanceManager
            Return CType(Me.NewRow, clsDrvwCustomersCyrofenAttendanceManager)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrvwCustomersCyrofenAttendanceManager(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(clsDrvwCustomersCyrofenAttendanceManager)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not (vwCustomersCyrofenAttendanceManagerRowChangedEvent Is Nothing) Then
                RaiseEvent vwCustomersCyrofenAttendanceManagerRowChanged(Me, New clsDtvwCustomersCyrofenAttendanceManagerRowChangeEventArgs(CType(e.Row, clsDrvwCustomersCyrofenAttendanceManager), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not (vwCustomersCyrofenAttendanceManagerRowChangingEvent Is Nothing) Then
                RaiseEvent vwCustomersCyrofenAttendanceManagerRowChanging(Me, New clsDtvwCustomersCyrofenAttendanceManagerRowChangeEventArgs(CType(e.Row, clsDrvwCustomersCyrofenAttendanceManager), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not (vwCustomersCyrofenAttendanceManagerRowDeletedEvent Is Nothing) Then
                RaiseEvent vwCustomersCyrofenAttendanceManagerRowDeleted(Me, New clsDtvwCustomersCyrofenAttendanceManagerRowChangeEventArgs(CType(e.Row, clsDrvwCustomersCyrofenAttendanceManager), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not (vwCustomersCyrofenAttendanceManagerRowDeletingEvent Is Nothing) Then
                RaiseEvent vwCustomersCyrofenAttendanceManagerRowDeleting(Me, New clsDtvwCustomersCyrofenAttendanceManagerRowChangeEventArgs(CType(e.Row, clsDrvwCustomersCyrofenAttendanceManager), e.Action))
            End If
        End Sub

        ''' <summary>
        '''  This method is used to remove a clsDrvwCustomersCyrofenAttendanceManager object from this table.
        ''' </summary>
        ''' <param name="row">
        '''  A clsDrvwCustomersCyrofenAttendanceManager object to remove from the table.
        ''' </param>
        Public Sub RemovevwCustomersCyrofenAttendanceManagerRow(ByVal row As clsDrvwCustomersCyrofenAttendanceManager)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub vwCustomersCyrofenAttendanceManagerRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtvwCustomersCyrofenAttendanceManagerRowChangeEventArgs)
    End Class

    Friend Class clsDrvwCustomersCyrofenAttendanceManager
        Inherits DataRow

        Private m_dtvwCustomersCyrofenAttendanceManager As clsDtvwCustomersCyrofenAttendanceManager

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtvwCustomersCyrofenAttendanceManager = CType(Me.Table, clsDtvwCustomersCyrofenAttendanceManager)
        End Sub

        Public Property ContactFirstName() As String
            Get
                Return CType(Me(Me.m_dtvwCustomersCyrofenAttendanceManager.ContactFirstNameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtvwCustomersCyrofenAttendanceManager.ContactFirstNameColumn) = Value
            End Set
        End Property

        Public Property ContactLastName() As String
            Get
                Return CType(Me(Me.m_dtvwCustomersCyrofenAttendanceManager.ContactLastNameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtvwCustomersCyrofenAttendanceManager.ContactLastNameColumn) = Value
            End Set
        End Property

        Public Property CompanyName() As String
            Get
                Return CType(Me(Me.m_dtvwCustomersCyrofenAttendanceManager.CompanyNameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtvwCustomersCyrofenAttendanceManager.CompanyNameColumn) = Value
            End Set
        End Property

        Public Property ContactEmail() As String
            Get
                Return CType(Me(Me.m_dtvwCustomersCyrofenAttendanceManager.ContactEmailColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtvwCustomersCyrofenAttendanceManager.ContactEmailColumn) = Value
            End Set
        End Property

        Public Property ContactPhone1() As String
            Get
                Return CType(Me(Me.m_dtvwCustomersCyrofenAttendanceManager.ContactPhone1Column), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtvwCustomersCyrofenAttendanceManager.ContactPhone1Column) = Value
            End Set
        End Property

        Public Property ContactPhone2() As String
            Get
                Return CType(Me(Me.m_dtvwCustomersCyrofenAttendanceManager.ContactPhone2Column), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtvwCustomersCyrofenAttendanceManager.ContactPhone2Column) = Value
            End Set
        End Property

        Public Property ContactMobile() As String
            Get
                Return CType(Me(Me.m_dtvwCustomersCyrofenAttendanceManager.ContactMobileColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtvwCustomersCyrofenAttendanceManager.ContactMobileColumn) = Value
            End Set
        End Property

        Public Property ContactFax() As String
            Get
                Return CType(Me(Me.m_dtvwCustomersCyrofenAttendanceManager.ContactFaxColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtvwCustomersCyrofenAttendanceManager.ContactFaxColumn) = Value
            End Set
        End Property
    End Class

    Friend Class clsDtvwCustomersCyrofenAttendanceManagerRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrvwCustomersCyrofenAttendanceManager
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrvwCustomersCyrofenAttendanceManager, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrvwCustomersCyrofenAttendanceManager
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
#End Region

End Class
