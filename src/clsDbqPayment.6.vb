Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqPayment
#Region "Public SELECT Methods"
    ''' <summary>Gets a strongly typed dataset containing all records found with like search criteria.</summary>
    ''' <returns>A strongly typed dataset containing all records found (or an empty dataset if no records are currently in the table).</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqPayment
        ' An open scConnection is left open, and a closed one is opened and closed again by the
        ' adapter's Fill. stTransaction must be the connection's pending transaction when there is
        ' one, or Nothing when there is none.
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            Dim lspParam As SqlParameter
            Dim llstWhere As New List(Of String)

            ' Each parameter adds one condition and the conditions are joined with AND, so every
            ' extra parameter narrows the result. A DBNull value takes the '=' branch and produces
            ' "= @name", which under SQL Server's default ANSI_NULLS setting matches no row.
            For Each lspParam In aspParams
                ' The name check runs before any SQL is sent. Its ApplicationException is raised
                ' inside the Try, so the caller receives it wrapped in the outer "Error retrieving
                ' data" exception, with this one as InnerException.
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                Else
                    'Enabled Like Logic
                    'Use an SQL Like since it is a string and retrieve all obviously
                    If TypeOf lspParam.Value Is String Then
                        ' The column name is the parameter name with every leading and trailing
                        ' '@' trimmed, wrapped in brackets, so "@PaymentDescription" becomes
                        ' "[PaymentDescription] LIKE @PaymentDescription". Only a String value
                        ' gets LIKE, so the caller supplies any % or _ wildcards; without them the
                        ' match behaves like an equality test. A name that matches no column fails
                        ' only when SQL Server runs the query.
                        llstWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                    Else
                        'Use an SQL = since it is not a string
                        llstWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                    End If

                End If
            Next
            ' With no parameters the WHERE clause is left out and every row in qPayment is
            ' returned.
            If llstWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(llstWhere.ToArray(), " AND ")
            End If
            ' The sort text is checked after the WHERE clause is built but before the command
            ' exists, so an invalid ORDER BY throws without touching the database.
            lstrSQL &= " ORDER BY " & CheckOrderByClause6(strOrderBy)
            'Initialize the command object
            Using loadCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                ' Thirty seconds matches the SqlCommand default. A query that runs longer raises a
                ' SqlException, which the outer catch wraps.
                loadCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one parameter collection at a time. The caller
                ' must therefore pass parameter objects that are not already attached to another
                ' command, including a command from an earlier call.
                loadCommand.Parameters.AddRange(aspParams)
                'Initialize the dataset
                Using loadAdapter As New SqlDataAdapter(loadCommand)
                    ' A new dataset is made on each call, so no rows from earlier calls are
                    ' carried over.
                    Dim lds As New clsDsqPayment
                    'Load the table and return
                    loadAdapter.Fill(lds, "qPayment")
                    ' Filling under the name "qPayment" puts the rows into the dataset table of
                    ' that name. The Using blocks dispose the command and adapter after the return
                    ' value is taken, and the dataset stays usable because it holds no connection.
                    Return lds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' The abort is rethrown unchanged so it is not hidden inside an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, a bad parameter name or ORDER BY included, is wrapped with the
            ' inner message in the text and the original exception kept as InnerException.
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Gets a strongly typed dataset containing all records found.</summary>
    ''' <returns>A strongly typed dataset containing all records found (or an empty dataset if no records are currently in the table).</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
   ByVal lngPaymentID As Long) As clsDsqPayment
        ' The ID is sent as a parameter, never concatenated. When no row has that ID, an empty
        ' table is returned rather than an exception.
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID"
            'Initialize the command object
            Using loadCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                loadCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, so @PaymentID is sent as bigint.
                loadCommand.Parameters.AddWithValue("@PaymentID", lngPaymentID)
                'Initialize the dataset
                Using loadAdapter As New SqlDataAdapter(loadCommand)
                    Dim lds As New clsDsqPayment
                    'Load the table and return
                    loadAdapter.Fill(lds, "qPayment")
                    Return lds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>Gets a strongly typed dataset containing the record with the specified [PaymentID].</summary>
    ''' <param name="lngPaymentID">[PaymentID] of the record to retrieve.</param>
    ''' <returns>A strongly typed dataset containing records that meet the criteria (or an empty dataset if no records are currently in the table).</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
   ByVal lngPaymentID As Long) As clsDsqPayment
        ' Same query and result as GetDataSet by ID; only the method name in the error message
        ' differs.
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID"
            'Initialize the command object
            Using loadCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                loadCommand.CommandTimeout = 30
                loadCommand.Parameters.AddWithValue("@PaymentID", lngPaymentID)
                'Initialize the dataset
                Using loadAdapter As New SqlDataAdapter(loadCommand)
                    Dim lds As New clsDsqPayment
                    'Load the table and return
                    loadAdapter.Fill(lds, "qPayment")
                    Return lds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetRecord: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Gets a strongly typed dataset containing all records found (only match records that match the paramters passed in).</summary>
    ''' <param name="aspParams">
    ''' The parameter pairs must first contain the name of the parameter, followed by the value of the parameter. The parameter pairs must be valid pairs or 
    ''' an exception will occur.
    ''' </param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqPayment
        ' Unlike GetRecordLike, every parameter here is compared with '=', string values included,
        ' so a % in a value is matched literally.
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            Dim lspParam As SqlParameter
            Dim llstWhere As New List(Of String)

            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                Else
                    'Use an SQL =
                    llstWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next
            If llstWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(llstWhere.ToArray(), " AND ")
            End If
            'Initialize the command object
            Using loadCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                loadCommand.CommandTimeout = 30
                loadCommand.Parameters.AddRange(aspParams)
                'Initialize the dataset
                Using loadAdapter As New SqlDataAdapter(loadCommand)
                    Dim lds As New clsDsqPayment
                    'Load the table and return
                    loadAdapter.Fill(lds, "qPayment")
                    Return lds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetRecord: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Gets a strongly typed dataset containing all records found with like search criteria (only match records that match the paramters passed in).</summary>
    ''' <param name="aspParams">
    ''' The parameter pairs must first contain the name of the parameter, followed by the value of the parameter. The parameter pairs must be valid pairs or 
    ''' an exception will occur.
    ''' </param>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqPayment
        ' Same filter rules as GetDataSetLikeSort but with no ORDER BY, so row order is whatever
        ' SQL Server returns.
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            Dim lspParam As SqlParameter
            Dim llstWhere As New List(Of String)

            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                Else
                    'Enabled Like Logic
                    'Use an SQL Like since it is a string and retrieve all obviously
                    If TypeOf lspParam.Value Is String Then
                        llstWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                    Else
                        'Use an SQL = since it is not a string
                        llstWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                    End If

                End If
            Next
            If llstWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(llstWhere.ToArray(), " AND ")
            End If
            'Initialize the command object
            Using loadCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                loadCommand.CommandTimeout = 30
                loadCommand.Parameters.AddRange(aspParams)
                'Initialize the dataset
                Using loadAdapter As New SqlDataAdapter(loadCommand)
                    Dim lds As New clsDsqPayment
                    'Load the table and return
                    loadAdapter.Fill(lds, "qPayment")
                    Return lds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.GetRecord: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>Fills an existing dataset with all records on the table.</summary>
    ''' <param name="dsDataSet">A strongly typed dataset that has previously been created.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' This overload opens its own connection from mdlDeclarations.g_strConnectionString, so it
        ' runs outside any transaction the caller may hold.
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            'Open the database connection
            Using loadConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                ' Rows are added to whatever the dataset's qPayment table already holds. Only a
                ' primary key on that table makes re-fetched rows replace matching rows instead of
                ' being added again.
                loadConnection.Open()
                'Initialize the command object
                Using loadCommand As New SqlCommand(lstrSQL, loadConnection)
                    loadCommand.CommandTimeout = 30
                    'Initialize the dataadapter object
                    Using loadAdapter As New SqlDataAdapter(loadCommand)
                        'Load the table and return
                        loadAdapter.Fill(dsDataSet, "qPayment")
                    End Using
                End Using
                ' The Using block closes and disposes the connection even when Fill throws, so
                ' this Close only runs on success.
                loadConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills an existing dataset with all records on the table.</summary>
    ''' <param name="dsDataSet">A strongly typed dataset that has previously been created.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' The ORDER BY text is validated while the SQL string is built, before a connection is
        ' opened.
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] ORDER BY " & CheckOrderByClause6(strOrderBy)
            'Open the database connection
            Using loadConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                loadConnection.Open()
                'Initialize the command object
                Using loadCommand As New SqlCommand(lstrSQL, loadConnection)
                    loadCommand.CommandTimeout = 30
                    'Initialize the dataadapter object
                    Using loadAdapter As New SqlDataAdapter(loadCommand)
                        'Load the table and return
                        loadAdapter.Fill(dsDataSet, "qPayment")
                    End Using
                End Using
                loadConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills an existing dataset with records based on the input parameter list.</summary>
    ''' <param name="dsDataSet">A strongly typed dataset that has previously been created.</param>
    ''' <param name="aspParams">
    ''' The parameter pairs must first contain the name of the parameter, followed by the value of the parameter. The parameter pairs must be valid pairs or 
    ''' an exception will occur.
    ''' </param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Exact-match filtering as in GetRecord with parameters, but rows go into the caller's
        ' dataset on a connection opened here.
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            Dim lspParam As SqlParameter
            Dim llstWhere As New List(Of String)

            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                Else
                    'Use an SQL =
                    llstWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next
            If llstWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(llstWhere.ToArray(), " AND ")
            End If
            'Open the database connection
            Using loadConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                loadConnection.Open()
                'Initialize the command object
                Using loadCommand As New SqlCommand(lstrSQL, loadConnection)
                    loadCommand.CommandTimeout = 30
                    loadCommand.Parameters.AddRange(aspParams)
                    'Initialize the dataadapter object
                    Using loadAdapter As New SqlDataAdapter(loadCommand)
                        'Load the table and return
                        loadAdapter.Fill(dsDataSet, "qPayment")
                    End Using
                End Using
                loadConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills an existing dataset with records based on the input parameter list.</summary>
    ''' <param name="dsDataSet">A strongly typed dataset that has previously been created.</param>
    ''' <param name="aspParams">
    ''' The parameter pairs must first contain the name of the parameter, followed by the value of the parameter. The parameter pairs must be valid pairs or 
    ''' an exception will occur.
    ''' </param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' All conditions use '=', and the ORDER BY is appended after the WHERE clause, so an empty
        ' parameter list sorts the whole table.
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            Dim lspParam As SqlParameter
            Dim llstWhere As New List(Of String)

            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                Else
                    'Use an SQL =
                    llstWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next
            If llstWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(llstWhere.ToArray(), " AND ")
            End If
            lstrSQL &= " ORDER BY " & CheckOrderByClause6(strOrderBy)
            'Open the database connection
            Using loadConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                loadConnection.Open()
                'Initialize the command object
                Using loadCommand As New SqlCommand(lstrSQL, loadConnection)
                    loadCommand.CommandTimeout = 30
                    loadCommand.Parameters.AddRange(aspParams)
                    'Initialize the dataadapter object
                    Using loadAdapter As New SqlDataAdapter(loadCommand)
                        'Load the table and return
                        loadAdapter.Fill(dsDataSet, "qPayment")
                    End Using
                End Using
                loadConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>Fills an existing dataset with records based on the input parameter list - LIKE Statement.</summary>
    ''' <param name="dsDataSet">A strongly typed dataset that has previously been created.</param>
    ''' <param name="aspParams">
    ''' The parameter pairs must first contain the name of the parameter, followed by the value of the parameter. The parameter pairs must be valid pairs or 
    ''' an exception will occur.
    ''' </param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' String values use LIKE and other values '=', as in GetDataSetLikeSort, on a connection
        ' opened here.
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            Dim lspParam As SqlParameter
            Dim llstWhere As New List(Of String)

            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                Else
                    'Enabled Like Logic
                    'Use an SQL Like since it is a string and retrieve all obviously
                    If TypeOf lspParam.Value Is String Then
                        llstWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                    Else
                        'Use an SQL = since it is not a string
                        llstWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                    End If
                End If
            Next
            If llstWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(llstWhere.ToArray(), " AND ")
            End If
            'Open the database connection
            Using loadConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                loadConnection.Open()
                'Initialize the command object
                Using loadCommand As New SqlCommand(lstrSQL, loadConnection)
                    loadCommand.CommandTimeout = 30
                    loadCommand.Parameters.AddRange(aspParams)
                    'Initialize the dataadapter object
                    Using loadAdapter As New SqlDataAdapter(loadCommand)
                        'Load the table and return
                        loadAdapter.Fill(dsDataSet, "qPayment")
                    End Using
                End Using
                loadConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills an existing dataset with records based on the input parameter list - LIKE Statement.</summary>
    ''' <param name="dsDataSet">A strongly typed dataset that has previously been created.</param>
    ''' <param name="aspParams">
    ''' The parameter pairs must first contain the name of the parameter, followed by the value of the parameter. The parameter pairs must be valid pairs or 
    ''' an exception will occur.
    ''' </param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' LIKE filtering as in FillLike, followed by a validated ORDER BY; an invalid sort throws
        ' before the connection is opened.
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            Dim lspParam As SqlParameter
            Dim llstWhere As New List(Of String)

            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                Else
                    'Enabled Like Logic
                    'Use an SQL Like since it is a string and retrieve all obviously
                    If TypeOf lspParam.Value Is String Then
                        llstWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                    Else
                        'Use an SQL = since it is not a string
                        llstWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                    End If
                End If
            Next
            If llstWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(llstWhere.ToArray(), " AND ")
            End If
            lstrSQL &= " ORDER BY " & CheckOrderByClause6(strOrderBy)
            'Open the database connection
            Using loadConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                loadConnection.Open()
                'Initialize the command object
                Using loadCommand As New SqlCommand(lstrSQL, loadConnection)
                    loadCommand.CommandTimeout = 30
                    loadCommand.Parameters.AddRange(aspParams)
                    'Initialize the dataadapter object
                    Using loadAdapter As New SqlDataAdapter(loadCommand)
                        'Load the table and return
                        loadAdapter.Fill(dsDataSet, "qPayment")
                    End Using
                End Using
                loadConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>Fills an existing dataset with a specified record.</summary>
    ''' <param name="dsDataSet">A strongly typed dataset that has previously been created.</param>
    ''' <param name="lngPaymentID">[PaymentID] of the record to fill the dataset.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngPaymentID As Long)
        ' Rows with this ID are added to the dataset's qPayment table alongside any rows already
        ' there.
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID"
            'Open the database
            Using loadConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                loadConnection.Open()
                'Initialize the command object
                Using loadCommand As New SqlCommand(lstrSQL, loadConnection)
                    loadCommand.CommandTimeout = 30
                    loadCommand.Parameters.AddWithValue("@PaymentID", lngPaymentID)
                    'Initialize the dataadapter object
                    Using loadAdapter As New SqlDataAdapter(loadCommand)
                        'Load the table and return
                        loadAdapter.Fill(dsDataSet, "qPayment")
                    End Using
                End Using
                loadConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills an existing dataset with a specified record.</summary>
    ''' <param name="dsDataSet">A strongly typed dataset that has previously been created.</param>
    ''' <param name="lngPaymentID">[PaymentID] of the record to fill the dataset.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngPaymentID As Long)
        ' Only one PaymentID is selected, so the ORDER BY affects order only if several rows share
        ' that ID. It is still validated, and an invalid one throws.
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID ORDER BY " & CheckOrderByClause6(strOrderBy)
            'Open the database
            Using loadConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)
                loadConnection.Open()
                'Initialize the command object
                Using loadCommand As New SqlCommand(lstrSQL, loadConnection)
                    loadCommand.CommandTimeout = 30
                    loadCommand.Parameters.AddWithValue("@PaymentID", lngPaymentID)
                    'Initialize the dataadapter object
                    Using loadAdapter As New SqlDataAdapter(loadCommand)
                        'Load the table and return
                        loadAdapter.Fill(dsDataSet, "qPayment")
                    End Using
                End Using
                loadConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Public SELECT Methods using specified connections and transactions."

#Region " Fill methods using a specified connection and transaction "

    ''' <summary>Fills an existing dataset with all records on the table.</summary>
    ''' <param name="dsDataSet">A strongly typed dataset that has previously been created.</param>
    ''' <param name="scConnection">An already opened connection that the fill will run on.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' These overloads set no transaction, so scConnection must not have a pending transaction;
        ' SqlClient refuses to run a command on such a connection unless its Transaction is set.
        ' The connection is left open or closed as it was found.
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            'Initialize the command object
            Using loadCommand As New SqlCommand(lstrSQL, scConnection)
                loadCommand.CommandTimeout = 30
                'Initialize the dataadapter object
                Using loadAdapter As New SqlDataAdapter(loadCommand)
                    'Load the table and return
                    loadAdapter.Fill(dsDataSet, "qPayment")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills an existing dataset with all records on the table.</summary>
    ''' <param name="dsDataSet">A strongly typed dataset that has previously been created.</param>
    ''' <param name="scConnection">An already opened connection that the fill will run on.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] ORDER BY " & CheckOrderByClause6(strOrderBy)
            'Initialize the command object
            Using loadCommand As New SqlCommand(lstrSQL, scConnection)
                loadCommand.CommandTimeout = 30
                'Initialize the dataadapter object
                Using loadAdapter As New SqlDataAdapter(loadCommand)
                    'Load the table and return
                    loadAdapter.Fill(dsDataSet, "qPayment")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills an existing dataset with records based on the input parameter list.</summary>
    ''' <param name="dsDataSet">A strongly typed dataset that has previously been created.</param>
    ''' <param name="scConnection">An already opened connection that the fill will run on.</param>
    ''' <param name="aspParams">
    ''' The parameter pairs must first contain the name of the parameter, followed by the value of the parameter. The parameter pairs must be valid pairs or 
    ''' an exception will occur.
    ''' </param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Each call needs parameter objects not attached to another command, for the same reason
        ' as in GetDataSetLikeSort.
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            Dim lspParam As SqlParameter
            Dim llstWhere As New List(Of String)

            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                Else
                    'Use an SQL =
                    llstWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next
            If llstWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(llstWhere.ToArray(), " AND ")
            End If
            'Initialize the command object
            Using loadCommand As New SqlCommand(lstrSQL, scConnection)
                loadCommand.CommandTimeout = 30
                loadCommand.Parameters.AddRange(aspParams)
                'Initialize the dataadapter object
                Using loadAdapter As New SqlDataAdapter(loadCommand)
                    'Load the table and return
                    loadAdapter.Fill(dsDataSet, "qPayment")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills an existing dataset with records based on the input parameter list.</summary>
    ''' <param name="dsDataSet">A strongly typed dataset that has previously been created.</param>
    ''' <param name="scConnection">An already opened connection that the fill will run on.</param>
    ''' <param name="aspParams">
    ''' The parameter pairs must first contain the name of the parameter, followed by the value of the parameter. The parameter pairs must be valid pairs or 
    ''' an exception will occur.
    ''' </param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Conditions are all '=' here, and the ORDER BY is appended after the WHERE clause.
        Try
            'Build the SQL string
            Dim lstrSQL As String = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            Dim lspParam As SqlParameter
            Dim llstWhere As New List(Of String)

            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                Else
                    'Use an SQL =
                    llstWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next
            If llstWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(llstWhere.ToArray(), " AND ")
            End If
            lstrSQL &= " ORDER BY " & CheckOrderByClause6(strOrderBy)
            'Initialize the command object
            Using loadCommand As New SqlCommand(lstrSQL, scConnection)
                loadCommand.CommandTimeout = 30
                loadCommand.Parameters.AddRange(aspParams)
                'Initialize the dataadapter object
                Using loadAdapter As New SqlDataAdapter(loadCommand)
                    'Load the table and return
                    loadAdapter.Fill(dsDataSet, "qPayment")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqPayment.Fill: Error retrieving data from table ""qPayment"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#End Region

    ''' <summary>Accepts an ORDER BY list made only of column names with optional ASC/DESC.</summary>
    Private Shared Function CheckOrderByClause6(ByVal strOrderBy As String) As String
        ' A column is either a bracketed name, which may hold any character except a closing
        ' bracket, or a run of letters, digits and underscores. Dotted parts such as
        ' qPayment.PaymentID are allowed, and each column may end in ASC or DESC in any case.
        Const lstrColumn As String = "(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?"
        ' The whole string must be one or more such columns separated by commas, with only
        ' whitespace around them. For example, "[PaymentDescription] DESC, PaymentID" passes,
        ' while Nothing, an empty string, a semicolon, parentheses or any other keyword fail and
        ' throw. Only the shape is checked, so a well-formed name that is not a column still
        ' reaches SQL Server and fails there.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & lstrColumn & "(\s*,\s*" & lstrColumn & ")*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The clause is returned exactly as given, spacing and case included, because callers
        ' append it straight into the SQL text.
        Return strOrderBy
    End Function

End Class
