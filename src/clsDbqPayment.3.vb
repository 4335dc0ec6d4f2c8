Option Explicit On
Option Strict On

Imports System.Data.SqlClient

''' <summary>Provides ADO calls to get data from table dbo.qPayment</summary>
Partial Friend NotInheritable Class clsDbqPayment 'dbo.qPayment


#Region "Operations"

#Region "GetDataSet"
    ''' <summary>Returns dataset of for the provided criteria</summary>
    ''' <param name="aspParams">Search criteria. Must be a valid column name on the target table</param>
    ''' <returns>Instance of a clsDsqPayment class filled with data</returns> 
    ''' <remarks>Database connection string: mdlDeclarations.g_strConnectionString</remarks>
    Friend Shared Function GetDataSet(ParamArray ByVal aspParams() As SqlParameter) As clsDsqPayment

        Try

            Dim dsTarget As clsDsqPayment = Nothing
            Dim lstWhere As New List(Of String)

            ' Every overload selects the same three columns, so each fills a table of the same
            ' shape.
            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

            ' Each SqlParameter is one criterion. A Value of DBNull.Value still produces "=",
            ' which matches no rows under the default ANSI_NULLS setting.
            For Each objParam As SqlParameter In aspParams
                ' This exception is raised inside the Try, so the general Catch wraps it again.
                ' Callers see an ApplicationException whose InnerException carries this message.
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' The parameter name doubles as the column name: "@PaymentDescription" becomes
                ' "[PaymentDescription] = @PaymentDescription". Trim strips the '@' only for the
                ' bracketed column part, and the placeholder keeps the full name. A name that
                ' matches no column fails at the server and leaves through the Catch below.
                lstWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & objParam.ParameterName)
            Next

            ' With no parameters the WHERE clause is left off and every row of qPayment is
            ' returned. Two parameters give "WHERE [PaymentIsActive] = @PaymentIsActive AND
            ' [PaymentDescription] = @PaymentDescription", and a row must meet all criteria.
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                ' The Using block disposes the connection even when Fill throws, so the connection
                ' is not left open on error.
                scConnection.Open()

                Using scQuery As New SqlCommand(strSQL, scConnection)
                    ' 30 seconds equals the SqlCommand default and limits the query itself. The
                    ' time allowed for Open comes from g_strConnectionString.
                    scQuery.CommandTimeout = 30

                    ' AddRange attaches the caller's own SqlParameter objects to this command's
                    ' collection. A SqlParameter can belong to only one collection, so the same
                    ' instances cannot be passed to a later call.
                    scQuery.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scQuery)
                        dsTarget = New clsDsqPayment
                        ' Fill loads the rows into the data set's table named "qPayment". An empty
                        ' result still returns the data set, never Nothing.
                        sdaAdapter.Fill(dsTarget, "qPayment")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dsTarget

        Catch ex1 As System.Threading.ThreadAbortException
            ' Do not log this.
            Throw
        Catch ex As Exception
            ' Every failure other than a thread abort leaves here as an ApplicationException with
            ' the original as InnerException. That includes SQL errors, timeouts and the '@' check
            ' above.
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "GetDataSetSort"
    ''' <summary>Returns dataset of for the provided criteria</summary>
    ''' <param name="strOrderBy">Sort order</param>
    ''' <param name="aspParams">Search criteria. Must be a valid column name on the target table</param>
    ''' <returns>Instance of a clsDsqPayment class filled with data</returns> 
    ''' <remarks>Database connection string: mdlDeclarations.g_strConnectionString</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ParamArray ByVal aspParams() As SqlParameter) As clsDsqPayment

        Try

            Dim dsTarget As clsDsqPayment = Nothing
            Dim lstWhere As New List(Of String)

            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' This uses the same name-to-column mapping as GetDataSet. ORDER BY is added after
                ' the WHERE clause, so the criteria and strOrderBy combine in that order.
                lstWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & objParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' strOrderBy is appended as given, so it must be a complete sort list such as
            ' "[PaymentDescription] DESC". For Nothing or a blank string ORDER BY is left out.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scQuery As New SqlCommand(strSQL, scConnection)
                    scQuery.CommandTimeout = 30

                    scQuery.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scQuery)
                        dsTarget = New clsDsqPayment
                        sdaAdapter.Fill(dsTarget, "qPayment")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dsTarget

        Catch ex1 As System.Threading.ThreadAbortException
            ' Do not log this.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "GetDataSetLike"
    ''' <summary>Returns dataset of for the provided criteria. Uses LIKE for string values.</summary>
    ''' <param name="aspParams">Search criteria. Must be a valid column name on the target table</param>
    ''' <returns>Instance of a clsDsqPayment class filled with data</returns> 
    ''' <remarks>Database connection string: mdlDeclarations.g_strConnectionString</remarks>
    Friend Shared Function GetDataSetLike(ParamArray ByVal aspParams() As SqlParameter) As clsDsqPayment

        Try

            Dim dsTarget As clsDsqPayment = Nothing
            Dim lstWhere As New List(Of String)

            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' Only String values get LIKE, while numbers, Booleans and DBNull keep "=". No
                ' wildcards are added, so the caller supplies them: "Card%" matches "Card" and
                ' "Cards" but not "Debit Card". Without a wildcard, LIKE behaves much like
                ' equality.
                If TypeOf objParam.Value Is String Then
                    lstWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & objParam.ParameterName)
                Else
                    lstWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & objParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                ' The query runs on a connection opened and disposed in this method, so it does
                ' not share the caller's connection or transaction.
                Using scQuery As New SqlCommand(strSQL, scConnection)
                    scQuery.CommandTimeout = 30

                    scQuery.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scQuery)
                        dsTarget = New clsDsqPayment
                        sdaAdapter.Fill(dsTarget, "qPayment")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dsTarget

        Catch ex1 As System.Threading.ThreadAbortException
            ' Do not log this.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "GetDataSetLikeSort"
    ''' <summary>Returns dataset of for the provided criteria. Uses LIKE for string values.</summary>
    ''' <param name="strOrderBy">Sort order</param>
    ''' <param name="aspParams">Search criteria. Must be a valid column name on the target table</param>
    ''' <returns>Instance of a clsDsqPayment class filled with data</returns> 
    ''' <remarks>Database connection string: mdlDeclarations.g_strConnectionString</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ParamArray ByVal aspParams() As SqlParameter) As clsDsqPayment

        Try

            Dim dsTarget As clsDsqPayment = Nothing
            Dim lstWhere As New List(Of String)

            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                If TypeOf objParam.Value Is String Then
                    lstWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & objParam.ParameterName)
                Else
                    lstWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & objParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' ORDER BY goes after the LIKE/equality clause built above, so strOrderBy must be a
            ' complete sort list.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scQuery As New SqlCommand(strSQL, scConnection)
                    scQuery.CommandTimeout = 30

                    scQuery.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scQuery)
                        dsTarget = New clsDsqPayment
                        sdaAdapter.Fill(dsTarget, "qPayment")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dsTarget

        Catch ex1 As System.Threading.ThreadAbortException
            ' Do not log this.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "GetDataSet - Key"

    ''' <summary>Returns dataset targeted at the table's primary key</summary>
    ''' <returns>Instance of a clsDsqPayment class filled with data</returns> 
    ''' <remarks>Database connection string: mdlDeclarations.g_strConnectionString</remarks>
    Friend Shared Function GetDataSet(ByVal lngPaymentID As Int64) As clsDsqPayment

        Try

            Dim dsTarget As clsDsqPayment = Nothing

            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scQuery As New SqlCommand(strSQL, scConnection)
                    scQuery.CommandTimeout = 30
                    ' AddWithValue infers the type from Int64, so @PaymentID is sent as bigint. An
                    ' id with no matching row yields a data set with an empty table.
                    scQuery.Parameters.AddWithValue("@PaymentID", lngPaymentID)

                    Using sdaAdapter As New SqlDataAdapter(scQuery)
                        dsTarget = New clsDsqPayment
                        sdaAdapter.Fill(dsTarget, "qPayment")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dsTarget

        Catch ex1 As System.Threading.ThreadAbortException
            ' Do not log this.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "GetDataSetSort - Key"

    ''' <summary>Returns dataset targeted at the table's primary key</summary>
    ''' <returns>Instance of a clsDsqPayment class filled with data</returns> 
    ''' <remarks>Database connection string: mdlDeclarations.g_strConnectionString</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngPaymentID As Int64) As clsDsqPayment

        Try

            Dim dsTarget As clsDsqPayment = Nothing

            ' strOrderBy follows the key filter directly, so it must be a complete sort list, as
            ' in the criteria overload.
            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scQuery As New SqlCommand(strSQL, scConnection)
                    scQuery.CommandTimeout = 30
                    scQuery.Parameters.AddWithValue("@PaymentID", lngPaymentID)

                    Using sdaAdapter As New SqlDataAdapter(scQuery)
                        dsTarget = New clsDsqPayment
                        sdaAdapter.Fill(dsTarget, "qPayment")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dsTarget

        Catch ex1 As System.Threading.ThreadAbortException
            ' Do not log this.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "GetRecord - Key"

    ''' <summary>Returns dataset to edit the table's primary key's set of records</summary>
    ''' <returns>Instance of a clsDsqPayment class filled with data</returns> 
    ''' <remarks>Database connection string: mdlDeclarations.g_strConnectionString</remarks>
    Friend Shared Function GetRecord(ByVal lngPaymentID As Int64) As clsDsqPayment

        Try

            Dim dsTarget As clsDsqPayment = Nothing

            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID"

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scQuery As New SqlCommand(strSQL, scConnection)
                    scQuery.CommandTimeout = 30
                    ' This runs the same query as the key overload of GetDataSet. A missing id
                    ' gives an empty table, not an exception.
                    scQuery.Parameters.AddWithValue("@PaymentID", lngPaymentID)

                    Using sdaAdapter As New SqlDataAdapter(scQuery)
                        dsTarget = New clsDsqPayment
                        sdaAdapter.Fill(dsTarget, "qPayment")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dsTarget

        Catch ex1 As System.Threading.ThreadAbortException
            ' Do not log this.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetRecord: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "GetRecord"
    ''' <summary>Returns dataset that can be used to edit an existing record on the table. Uses unique values in row for key.</summary>
    ''' <param name="aspParams">Search criteria. Must be a valid column name on the target table</param>
    ''' <returns>Instance of a clsDsqPayment class filled with data</returns> 
    ''' <remarks>Database connection string: mdlDeclarations.g_strConnectionString</remarks>
    Friend Shared Function GetRecord(ParamArray ByVal aspParams() As SqlParameter) As clsDsqPayment

        Try

            Dim dsTarget As clsDsqPayment = Nothing
            Dim lstWhere As New List(Of String)

            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                lstWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & objParam.ParameterName)
            Next

            ' Unlike the key overload, nothing here forces the criteria to be unique. Every
            ' matching row is loaded, and no parameters loads the whole table.
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scQuery As New SqlCommand(strSQL, scConnection)
                    scQuery.CommandTimeout = 30

                    ' The parameters join this command's collection, so the same rule applies as
                    ' in GetDataSet: the same instances cannot be reused in a later call.
                    scQuery.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scQuery)
                        dsTarget = New clsDsqPayment
                        sdaAdapter.Fill(dsTarget, "qPayment")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dsTarget

        Catch ex1 As System.Threading.ThreadAbortException
            ' Do not log this.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetRecord: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "GetRecordLike"
    ''' <summary>Returns dataset that can be used to edit an existing record on the table. Uses unique values in row for key and the LIKE clause for the WHERE statement.</summary>
    ''' <param name="aspParams">Search criteria. Must be a valid column name on the target table</param>
    ''' <returns>Instance of a clsDsqPayment class filled with data</returns> 
    ''' <remarks>Database connection string: mdlDeclarations.g_strConnectionString</remarks>
    Friend Shared Function GetRecordLike(ParamArray ByVal aspParams() As SqlParameter) As clsDsqPayment

        Try

            Dim dsTarget As clsDsqPayment = Nothing
            Dim lstWhere As New List(Of String)

            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' String values get LIKE and others get "=", as in GetDataSetLike. The caller
                ' supplies any wildcards.
                If TypeOf objParam.Value Is String Then
                    lstWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & objParam.ParameterName)
                Else
                    lstWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & objParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()

                Using scQuery As New SqlCommand(strSQL, scConnection)
                    scQuery.CommandTimeout = 30

                    scQuery.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scQuery)
                        dsTarget = New clsDsqPayment
                        sdaAdapter.Fill(dsTarget, "qPayment")
                    End Using
                End Using

                scConnection.Close()
            End Using

            Return dsTarget

        Catch ex1 As System.Threading.ThreadAbortException
            ' Do not log this.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetRecord: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "GetDataRow"

    ''' <summary>Returns the first row of qPayment in a dsqPayment.qPayment_dtqPayment data table</summary>
    ''' <param name="scConnection">An already open database connection.</param>
    ''' <returns>clsDbqPayment.clsDrqPayment (Might NOT be a part of clsDsqPayment). If there is no data, the return is nothing.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbqPayment.clsDrqPayment

        Dim drqPayment As clsDbqPayment.clsDrqPayment = Nothing

        Try

            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

            ' The caller owns scConnection, and it is neither opened nor closed here. If it is
            ' closed, Fill opens it and closes it again afterwards. If it is open, it stays open.
            Using scQuery As New SqlCommand(strSQL, scConnection)
                scQuery.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scQuery)
                    Using dtqPayment As New clsDbqPayment.clsDtqPayment
                        sdaAdapter.Fill(dtqPayment)
                        ' No ORDER BY is sent, so which row comes first is up to the server. With
                        ' no rows the function returns Nothing rather than throwing.
                        If dtqPayment.Rows.Count > 0 Then
                            ' The cast holds only if clsDtqPayment creates its rows as
                            ' clsDrqPayment. The returned row stays attached to dtqPayment, not to
                            ' a clsDsqPayment.
                            drqPayment = CType(dtqPayment.Rows(0), clsDbqPayment.clsDrqPayment)
                        End If
                    End Using

                End Using
            End Using

            Return drqPayment

        Catch ex1 As System.Threading.ThreadAbortException
            ' Do not log this.
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsDbqPayment.GetDataRow: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>Returns the first row of qPayment in a dsqPayment.qPayment_dtqPayment data table</summary>
    ''' <param name="scConnection">An already open database connection.</param>
    ''' <returns>clsDbqPayment.clsDrqPayment (Might NOT be a part of clsDsqPayment). If there is no data, the return is nothing.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ParamArray ByVal aspParams() As SqlParameter) As clsDbqPayment.clsDrqPayment

        Dim drqPayment As clsDbqPayment.clsDrqPayment = Nothing

        Try

            Dim lstWhere As New List(Of String)

            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' Names map to columns as in GetDataSet. With no parameters, the first row of the
                ' whole table is returned.
                lstWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & objParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scQuery As New SqlCommand(strSQL, scConnection)
                scQuery.CommandTimeout = 30

                ' The parameter instances join this command's collection and cannot be passed to
                ' another call.
                scQuery.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scQuery)
                    Using dtqPayment As New clsDbqPayment.clsDtqPayment
                        sdaAdapter.Fill(dtqPayment)
                        If dtqPayment.Rows.Count > 0 Then
                            drqPayment = CType(dtqPayment.Rows(0), clsDbqPayment.clsDrqPayment)
                        End If
                    End Using

                End Using
            End Using

            Return drqPayment

        Catch ex1 As System.Threading.ThreadAbortException
            ' Do not log this.
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsDbqPayment.GetDataRow: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>Returns the first row of qPayment in a dsqPayment.qPayment_dtqPayment data table</summary>
    ''' <param name="scConnection">An already open database connection.</param>
    ''' <returns>clsDbqPayment.clsDrqPayment (Might NOT be a part of clsDsqPayment). If there is no data, the return is nothing.</returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ParamArray ByVal aspParams() As SqlParameter) As clsDbqPayment.clsDrqPayment

        Dim drqPayment As clsDbqPayment.clsDrqPayment = Nothing

        Try

            Dim lstWhere As New List(Of String)

            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' String values get LIKE and others get "=". Only the first matching row comes
                ' back, in whatever order the server returns.
                If TypeOf objParam.Value Is String Then
                    lstWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & objParam.ParameterName)
                Else
                    lstWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & objParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scQuery As New SqlCommand(strSQL, scConnection)
                scQuery.CommandTimeout = 30

                scQuery.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scQuery)
                    Using dtqPayment As New clsDbqPayment.clsDtqPayment
                        sdaAdapter.Fill(dtqPayment)
                        If dtqPayment.Rows.Count > 0 Then
                            drqPayment = CType(dtqPayment.Rows(0), clsDbqPayment.clsDrqPayment)
                        End If
                    End Using

                End Using
            End Using

            Return drqPayment

        Catch ex1 As System.Threading.ThreadAbortException
            ' Do not log this.
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsDbqPayment.GetDataRow: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>Returns the first row of qPayment in a dsqPayment.qPayment_dtqPayment data table</summary>
    ''' <param name="scConnection">An already open database connection.</param>
    ''' <param name="lngPaymentID">PaymentID</param>
    ''' <returns>clsDbqPayment.clsDrqPayment (Might NOT be a part of clsDsqPayment). If there is no data, the return is nothing.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngPaymentID As Int64) As clsDbqPayment.clsDrqPayment

        Dim drqPayment As clsDbqPayment.clsDrqPayment = Nothing

        Try

            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID"

            Using scQuery As New SqlCommand(strSQL, scConnection)
                scQuery.CommandTimeout = 30
                ' A missing id returns Nothing, not an exception. scConnection stays under the
                ' caller's control, as in the other GetDataRow overloads.
                scQuery.Parameters.AddWithValue("@PaymentID", lngPaymentID)

                Using sdaAdapter As New SqlDataAdapter(scQuery)
                    Using dtqPayment As New clsDbqPayment.clsDtqPayment
                        sdaAdapter.Fill(dtqPayment)
                        If dtqPayment.Rows.Count > 0 Then
                            drqPayment = CType(dtqPayment.Rows(0), clsDbqPayment.clsDrqPayment)
                        End If
                    End Using

                End Using
            End Using

            Return drqPayment

        Catch ex1 As System.Threading.ThreadAbortException
            ' Do not log this.
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsDbqPayment.GetDataRow: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTable"
    ''' <summary>Returns the table data of qPayment in a dsqPayment.qPayment_dtqPayment data table</summary>
    ''' <param name="scConnection">An already open database connection.</param>
    ''' <returns>dsqPayment.qPayment_dtqPayment instance filled with data.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDbqPayment.clsDtqPayment

        Dim dtqPayment As clsDbqPayment.clsDtqPayment

        Try

            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

            Using scQuery As New SqlCommand(strSQL, scConnection)
                scQuery.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scQuery)
                    dtqPayment = New clsDbqPayment.clsDtqPayment
                    ' Unlike GetDataRow, this returns an empty table rather than Nothing when
                    ' there are no rows. No filter is applied, so all rows are loaded.
                    sdaAdapter.Fill(dtqPayment)
                End Using
            End Using

            Return dtqPayment

        Catch ex1 As System.Threading.ThreadAbortException
            ' Do not log this.
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>Returns the table data of qPayment in a dsqPayment.qPayment_dtqPayment data table</summary>
    ''' <param name="scConnection">An already open database connection.</param>
    ''' <returns>dsqPayment.qPayment_dtqPayment instance filled with data.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDbqPayment.clsDtqPayment

        Dim dtqPayment As clsDbqPayment.clsDtqPayment

        Try

            ' There is no WHERE clause here, so strOrderBy follows the table name directly and
            ' must be a complete sort list.
            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using scQuery As New SqlCommand(strSQL, scConnection)
                scQuery.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scQuery)
                    dtqPayment = New clsDbqPayment.clsDtqPayment
                    sdaAdapter.Fill(dtqPayment)
                End Using
            End Using

            Return dtqPayment

        Catch ex1 As System.Threading.ThreadAbortException
            ' Do not log this.
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>Returns the table data of qPayment in a dsqPayment.qPayment_dtqPayment data table</summary>
    ''' <param name="scConnection">An already open database connection.</param>
    ''' <returns>dsqPayment.qPayment_dtqPayment instance filled with data.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ParamArray ByVal aspParams() As SqlParameter) As clsDbqPayment.clsDtqPayment

        Dim dtqPayment As clsDbqPayment.clsDtqPayment

        Try

            Dim lstWhere As New List(Of String)

            Dim strSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"

            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' Names map to columns as in GetDataSet. An empty parameter list returns every
                ' row.
                lstWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & objParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scQuery As New SqlCommand(strSQL, scConnection)
                scQuery.CommandTimeout = 30

                scQuery.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scQuery)
                    dtqPayment = New clsDbqPayment.clsDtqPayment
                    ' Fill writes into this table directly, so the rows land in dtqPayment
                    ' whatever its TableName is.
                    sdaAdapter.Fill(dtqPayment)
                End Using
            End Using

            Return dtqPayment

        Catch ex1 As System.Threading.ThreadAbortException
            ' Do not log this.
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try

    End Function


#End Region

#End Region

End Class
