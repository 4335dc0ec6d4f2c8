Option Strict On


''' <summary>
''' Provides database access methods for working with the qPayment table.
''' </summary>
Partial Friend NotInheritable Class clsDbqPayment


#Region "Select"


    ''' <summary>Returns the row from the table matching the specified primary key.</summary>
    ''' <param name="scConnection">SqlConnection: The connection to use when querying the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Optional transaction object to use when querying the database.</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to be used in WHERE clause
    ''' filters on the SELECT command.</param>
    ''' <returns>clsDrqPayment: A clsDrqPayment object populated with values 
    ''' from the queried database row or Nothing if no matching 
    ''' record existed.</returns>
    ''' <remarks>NOTE: this was an upgraded method. Changes made to the original DBO for your review.
    '''The following notes relate to the changes made:
    '''    -- return value and Dim have been retyped from DataRow to clsDbqPayment.clsDrqPayment
    '''    -- interior variable name was changed  from dr  to drqPayment
    '''    -- Added use of DataTableTyped    (done automatically by upgrade tool)
    '''    -- Added Some error logging
    '''</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrqPayment

        ' Stays Nothing unless the query returns at least one row; callers test for Nothing to
        ' detect "not found". The filter is built entirely from the names of the parameters passed
        ' in, one equality test per parameter.
        Dim drqPayment As clsDrqPayment = Nothing

        Try
            ''It may have wherein it is totally built here for in the DAO it needs to be built by the invoking object as the exact values
            ''are only known to it.
            Dim strSQL As String
            Dim spa As SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            ' Each parameter name doubles as the column name: "@PaymentIsActive" becomes
            ' "[PaymentIsActive] = @PaymentIsActive". A name that is not a qPayment column
            ' therefore fails at the server, not here. With no parameters the loop adds nothing,
            ' no WHERE is written, and the first row of the whole table is returned.
            For Each spa In aspParams
                ' This check runs inside the Try, so the caller receives this ApplicationException
                ' wrapped again by the general catch below, with this one as the inner exception.
                If Not spa.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spa.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name, not only the leading one checked
                ' above.
                aList.Add("[" & spa.ParameterName.Trim("@"c) & "] = " & spa.ParameterName)
            Next

            If aList.Count > 0 Then
                ' All filters are joined with AND. For example, two parameters give "WHERE
                ' [PaymentDescription] = @PaymentDescription AND [PaymentIsActive] =
                ' @PaymentIsActive".
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            ' The following code uses an SqlCommand to fill a DataTable, which 
            ' in turn is used to construct a 'strongly typed' clsDrqPayment, 
            ' which is returned to the caller.
            ' This verbose way of returning a single record loses in efficiency
            ' to a data reader, but ensures that the logic in the 'strong' 
            '  DataTable's LoadDataRow event is employed if required, 
            ' and reduces the need to write special field conversion logic 
            ' here if the published view has different field names to the 
            ' table columns in the underlying DataTable.
            ' If you prefer better performance at the cost of more work, you 
            ' could return the record directly from a data reader ... you
            ' do not have to call the 'single record' methods on the other DAOs.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds and applies to this command only.
                cmdTemp.CommandTimeout = 30
                ' A SqlParameter can belong to only one SqlParameterCollection at a time. Callers
                ' therefore pass new parameter objects on each call rather than reusing ones
                ' already handed to this or another command.
                cmdTemp.Parameters.AddRange(aspParams)
                Using da As New SqlClient.SqlDataAdapter(cmdTemp)
                    Using dtTemp As New clsDtqPayment
                        ' Fill opens a closed connection and closes it again afterwards; an
                        ' already open connection is left open. stTransaction must be Nothing or a
                        ' transaction begun on scConnection.
                        da.Fill(dtTemp)
                        If dtTemp.Rows.Count > 0 Then
                            ' Only the first row is kept and any further matches are dropped. With
                            ' no ORDER BY, which of several matching rows comes first is up to the
                            ' server.
                            drqPayment = CType(dtTemp.Rows(0), clsDrqPayment)
                        End If
                    End Using
                End Using
            End Using

        Catch exc As Threading.ThreadAbortException
            ' Rethrown unwrapped so that an aborting thread is not reported to callers as a data
            ' retrieval error.
            Throw
        Catch exc As Exception
            ' Every other failure, including SQL errors and the "@" check above, is wrapped with
            ' the method and table name, and the original kept as the inner exception.
            Throw New ApplicationException("clsDbqPayment.GetDataRow: Error retrieving data from table ""qPayment"": " & exc.Message, exc)
        End Try

        Return drqPayment

    End Function

    ''' <summary>Returns the row from the table matching the specified primary key.</summary>
    ''' <param name="scConnection">SqlConnection: The connection to use when querying the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Optional transaction object to use when querying the database.</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to be used in WHERE clause
    ''' filters on the SELECT command.  Default comparision is Equals, but a paramater that is a string will be wildcarded.</param>
    ''' <returns>clsDrqPayment: A clsDrqPayment object populated with values 
    ''' from the queried database row or Nothing if no matching 
    ''' record existed.</returns>
    ''' <remarks>NOTE: this was an upgraded method. Changes made to the original DBO for your review.
    '''The following notes relate to the changes made:
    '''    -- return value and Dim have been retyped from DataRow to clsDbqPayment.clsDrqPayment
    '''    -- interior variable name was changed  from dr  to drqPayment
    '''    -- Added use of DataTableTyped
    '''    -- Added Some error logging 
    '''</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrqPayment

        ' Same name-to-column rule as the equality GetDataRow, except that string values are
        ' compared with LIKE instead of "=". Returns Nothing when no row matches.
        Dim drqPayment As clsDrqPayment = Nothing

        Try
            Dim strSQL As String
            Dim spa As SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each spa In aspParams
                If Not spa.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spa.ParameterName)
                End If
                ' The string value is sent unchanged, so the match is only as wide as the % or _
                ' the caller puts in it; a value without wildcards gets no pattern widening. A
                ' Nothing or DBNull value is not a String, so it takes the "=" branch like any
                ' number or boolean.
                If TypeOf spa.Value Is String Then
                    'Wildcard and use Like if this is a string.
                    aList.Add("[" & spa.ParameterName.Trim("@"c) & "] LIKE " & spa.ParameterName)
                Else
                    aList.Add("[" & spa.ParameterName.Trim("@"c) & "] = " & spa.ParameterName)
                End If
            Next

            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddRange(aspParams)
                Using da As New SqlClient.SqlDataAdapter(cmdTemp)
                    Using dtTemp As New clsDtqPayment
                        da.Fill(dtTemp)
                        If dtTemp.Rows.Count > 0 Then
                            ' As in GetDataRow, only the first matching row is returned. A broad
                            ' pattern can match several rows, and which one comes first is
                            ' unspecified.
                            drqPayment = CType(dtTemp.Rows(0), clsDrqPayment)
                        End If
                    End Using
                End Using
            End Using

        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataRow: Error retrieving data from table ""qPayment"": " & exc.Message, exc)
        End Try

        Return drqPayment

    End Function


    ''' <summary>Returns the row from the table matching the specified primary key.</summary>
    ''' <param name="scConnection">SqlConnection: The connection to use when querying the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Optional transaction object to use when querying the database.</param>
    ''' <param name="lngPaymentID">Type Long with a value for PaymentID to be used as a filter in
    ''' selecting the record to return.</param>
    ''' <returns>clsDrqPayment: A clsDrqPayment object populated with values 
    ''' from the queried database row or Nothing if no matching 
    ''' record existed.</returns>
    ''' <remarks>NOTE: this was an upgraded method. Changes made to the original DBO for your review.
    '''The following notes relate to the changes made:
    '''    -- return value and Dim have been retyped from DataRow to clsDbqPayment.clsDrqPayment
    '''    -- interior variable name was changed  from dr  to drqPayment
    '''    -- Added use of DataTableTyped
    '''    -- Added Some error logging    
    '''</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngPaymentID As Long) As clsDrqPayment

        ' Lookup by a single key. The SQL text is fixed, so no parameter-name checks are needed
        ' here.
        Dim drqPayment As clsDrqPayment = Nothing

        Try
            Dim strSQL As String
            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID"

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, so @PaymentID is sent
                ' as bigint.
                cmdTemp.Parameters.AddWithValue("@PaymentID", lngPaymentID)
                Using da As New SqlClient.SqlDataAdapter(cmdTemp)
                    Using dtTemp As New clsDtqPayment
                        da.Fill(dtTemp)
                        If dtTemp.Rows.Count > 0 Then
                            drqPayment = CType(dtTemp.Rows(0), clsDrqPayment)
                        End If
                    End Using
                End Using
            End Using

        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataRow: Error retrieving data from table ""qPayment"": " & exc.Message, exc)
        End Try

        Return drqPayment

    End Function


    ''' <summary>Returns a DataTable filled with all the values in the table.</summary>
    ''' <param name="scConnection">SqlConnection: The connection to use when querying the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Optional transaction object to use when querying the database.</param>
    ''' <returns>clsDtqPayment populated with keys and data values from the database table.</returns>
    ''' <remarks>NOTE: this was an upgraded method. Changes made to the original DBO for your review.
    '''The following notes relate to the changes made:
    '''    -- Instead of filling the return a DataSet and returning the dt stored within,
    '''      The clsDtqPayment of type DataTable is now returned with filled with Fill(dt).
    '''    -- Added use of DataTableTyped   
    '''    -- Add some type checking if a parameter has a value 
    '''</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtqPayment

        ' Returns an empty typed table, not Nothing, when qPayment has no rows. If Fill fails the
        ' exception propagates, so the Return below is reached only after a completed Fill.
        Dim dtqPayment As clsDtqPayment

        Try
            Dim strSQL As String
            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                Using da As New SqlClient.SqlDataAdapter(cmdTemp)
                    dtqPayment = New clsDtqPayment
                    da.Fill(dtqPayment)
                End Using
            End Using

        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & exc.Message, exc)
        End Try

        Return dtqPayment

    End Function


    ''' <summary>Returns a DataTable filled with all the values in the table.</summary>
    ''' <param name="scConnection">SqlConnection: The connection to use when querying the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Optional transaction object to use when querying the database.</param>
    ''' <returns>clsDtqPayment populated with keys and data values from the database table.</returns>
    ''' <remarks>NOTE: this was an upgraded method. Changes made to the original DBO for your review.
    '''The following notes relate to the changes made:
    '''    -- Instead of filling the return a DataSet and returning the dt stored within,
    '''      The clsDtqPayment of type DataTable is now returned with filled with Fill(dt).
    '''    -- Added use of DataTableTyped   
    '''    -- Add some type checking if a parameter has a value 
    '''</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtqPayment

        Dim dtqPayment As clsDtqPayment

        Try
            Dim strSQL As String
            ' CheckOrderByClause runs while the SQL text is built, before any command exists. A
            ' rejected clause therefore throws without touching the database and is wrapped by the
            ' catch below.
            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                Using da As New SqlClient.SqlDataAdapter(cmdTemp)
                    dtqPayment = New clsDtqPayment
                    da.Fill(dtqPayment)
                End Using
            End Using

        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & exc.Message, exc)
        End Try

        Return dtqPayment

    End Function

    ''' <summary>Returns a DataTable filled with data values from the view.</summary>
    ''' <param name="scConnection">SqlConnection: The connection to use when querying the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Optional transaction object to use when querying the database.</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to be used in WHERE clause
    ''' filters on the SELECT command.</param>
    ''' <returns>clsDtqPayment populated with data values from the database view.</returns>
    ''' <remarks>NOTE: this was an upgraded method. Changes made to the original DBO for your review.
    '''The following notes relate to the changes made:
    '''    -- Instead of filling the return a DataSet and returning the dt stored within,
    '''      The clsDtqPayment of type DataTable is now returned with filled with Fill(dt).
    '''    -- Added use of DataTableTyped   
    '''    -- Add some type checking if a parameter has a value 
    '''</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqPayment

        ' Same name-to-column rule as the equality GetDataRow. With no parameters every row of
        ' qPayment is returned, and an empty table comes back when nothing matches.
        Dim dtqPayment As clsDtqPayment
        Try
            ''It may have wherein it is totally built here for in the DAO it needs to be built by the invoking object as the exact values
            ''are only known to it.
            Dim strSQL As String
            Dim spa As SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each spa In aspParams
                If Not spa.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spa.ParameterName)
                End If
                aList.Add("[" & spa.ParameterName.Trim("@"c) & "] = " & spa.ParameterName)
            Next

            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                ' The caller's parameter objects become part of this command's collection; see the
                ' single-collection rule in GetDataRow.
                cmdTemp.Parameters.AddRange(aspParams)
                Using da As New SqlClient.SqlDataAdapter(cmdTemp)
                    dtqPayment = New clsDtqPayment
                    da.Fill(dtqPayment)
                End Using
            End Using

        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & exc.Message, exc)
        End Try

        Return dtqPayment

    End Function

    ''' <summary>Returns a DataTable filled with data values from the view.</summary>
    ''' <param name="scConnection">SqlConnection: The connection to use when querying the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Optional transaction object to use when querying the database.</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to be used in WHERE clause
    ''' filters on the SELECT command.</param>
    ''' <returns>clsDtqPayment populated with data values from the database view.</returns>
    ''' <remarks>NOTE: this was an upgraded method. Changes made to the original DBO for your review.
    '''The following notes relate to the changes made:
    '''    -- Instead of filling the return a DataSet and returning the dt stored within,
    '''      The clsDtqPayment of type DataTable is now returned with filled with Fill(dt).
    '''    -- Added use of DataTableTyped   
    '''    -- Add some type checking if a parameter has a value 
    '''</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqPayment

        ' Same filter building as GetDataTable with parameters, followed by the checked ORDER BY.
        ' strOrderBy must be non-empty even when there are no filters.
        Dim dtqPayment As clsDtqPayment
        Try
            ''It may have wherein it is totally built here for in the DAO it needs to be built by the invoking object as the exact values
            ''are only known to it.
            Dim strSQL As String
            Dim spa As SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each spa In aspParams
                If Not spa.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spa.ParameterName)
                End If
                aList.Add("[" & spa.ParameterName.Trim("@"c) & "] = " & spa.ParameterName)
            Next

            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            'Add Order by
            strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddRange(aspParams)
                Using da As New SqlClient.SqlDataAdapter(cmdTemp)
                    dtqPayment = New clsDtqPayment
                    da.Fill(dtqPayment)
                End Using
            End Using

        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & exc.Message, exc)
        End Try

        Return dtqPayment

    End Function

    ''' <summary>Returns a DataTable filled with data values from the view.</summary>
    ''' <param name="scConnection">SqlConnection: The connection to use when querying the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Optional transaction object to use when querying the database.</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to be used in WHERE clause
    ''' filters on the SELECT command.  Default comparision is Equals, but a paramater that is a string will be wildcarded.</param>
    ''' <returns>clsDtqPayment populated with data values from the database view.</returns>
    ''' <remarks>NOTE: this was an upgraded method. Changes made to the original DBO for your review.
    '''The following notes relate to the changes made:
    '''    -- Instead of filling the return a DataSet and returning the dt stored within,
    '''      The clsDtqPayment of type DataTable is now returned with filled with Fill(dt).
    '''    -- Added use of DataTableTyped
    '''    -- Add some type checking if a parameter has a value 
    '''</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqPayment

        ' LIKE variant of GetDataTable. String values match only by the wildcards the caller
        ' includes, and all other values use "=".
        Dim dtqPayment As clsDtqPayment
        Try
            Dim strSQL As String
            Dim spa As SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each spa In aspParams
                If Not spa.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spa.ParameterName)
                End If

                ' Only the value's runtime type decides between LIKE and "=". The parameter's
                ' declared SqlDbType is not consulted.
                If TypeOf spa.Value Is String Then
                    'Wildcard and use Like if this is a string.
                    aList.Add("[" & spa.ParameterName.Trim("@"c) & "] LIKE " & spa.ParameterName)
                Else
                    aList.Add("[" & spa.ParameterName.Trim("@"c) & "] = " & spa.ParameterName)
                End If
            Next

            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddRange(aspParams)
                Using da As New SqlClient.SqlDataAdapter(cmdTemp)
                    dtqPayment = New clsDtqPayment
                    da.Fill(dtqPayment)
                End Using
            End Using

        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & exc.Message, exc)
        End Try

        Return dtqPayment

    End Function

    ''' <summary>Returns a DataTable filled with data values from the view.</summary>
    ''' <param name="scConnection">SqlConnection: The connection to use when querying the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Optional transaction object to use when querying the database.</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to be used in WHERE clause
    ''' filters on the SELECT command.  Default comparision is Equals, but a paramater that is a string will be wildcarded.</param>
    ''' <returns>clsDtqPayment populated with data values from the database view.</returns>
    ''' <remarks>NOTE: this was an upgraded method. Changes made to the original DBO for your review.
    '''The following notes relate to the changes made:
    '''    -- Instead of filling the return a DataSet and returning the dt stored within,
    '''      The clsDtqPayment of type DataTable is now returned with filled with Fill(dt).
    '''    -- Added use of DataTableTyped
    '''    -- Add some type checking if a parameter has a value 
    '''</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtqPayment

        ' LIKE filters as in GetDataTableLike, then the checked ORDER BY. strOrderBy must be
        ' non-empty.
        Dim dtqPayment As clsDtqPayment
        Try
            Dim strSQL As String
            Dim spa As SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each spa In aspParams
                If Not spa.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spa.ParameterName)
                End If

                If TypeOf spa.Value Is String Then
                    'Wildcard and use Like if this is a string.
                    aList.Add("[" & spa.ParameterName.Trim("@"c) & "] LIKE " & spa.ParameterName)
                Else
                    aList.Add("[" & spa.ParameterName.Trim("@"c) & "] = " & spa.ParameterName)
                End If
            Next

            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            'Add Order by
            strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddRange(aspParams)
                Using da As New SqlClient.SqlDataAdapter(cmdTemp)
                    dtqPayment = New clsDtqPayment
                    da.Fill(dtqPayment)
                End Using
            End Using

        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & exc.Message, exc)
        End Try

        Return dtqPayment

    End Function


    ''' <summary>Returns a DataTable object that contains just the matching row in the table.</summary>
    ''' <param name="scConnection">SqlConnection: The connection to use when querying the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Optional transaction object to use when querying the database.</param>
    ''' <param name="lngPaymentID">Type Long with a value for PaymentID to be used as a filter in
    ''' selecting the record to return.</param>
    ''' <returns>clsDtqPayment populated with a single record that matches the clustered index submitted
    ''' to this method.</returns>
    ''' <remarks>NOTE: this was an upgraded method. Changes made to the original DBO for your review.
    '''The following notes relate to the changes made:
    '''    -- Instead of filling the return a DataSet and returning the dt stored within,
    '''      The clsDtqPayment of type DataTable is now returned with filled with Fill(dt).
    '''    -- Added use of DataTableTyped   
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngPaymentID As Long) As clsDtqPayment

        ' The returned table holds only the rows whose PaymentID equals lngPaymentID. No match
        ' gives an empty table rather than Nothing.
        Dim dtqPayment As clsDtqPayment

        Try
            Dim strSQL As String
            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID"

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddWithValue("@PaymentID", lngPaymentID)
                Using da As New SqlClient.SqlDataAdapter(cmdTemp)
                    dtqPayment = New clsDtqPayment
                    da.Fill(dtqPayment)
                End Using
            End Using

        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & exc.Message, exc)
        End Try

        Return dtqPayment

    End Function

    ''' <summary>Returns a DataTable object that contains just the matching row in the table.</summary>
    ''' <param name="scConnection">SqlConnection: The connection to use when querying the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Optional transaction object to use when querying the database.</param>
    ''' <param name="lngPaymentID">Type Long with a value for PaymentID to be used as a filter in
    ''' selecting the record to return.<returns>clsDtqPayment populated with a single record that matches the clustered index submitted
    ''' to this method.</returns></param>
    ''' <remarks>NOTE: this was an upgraded method. Changes made to the original DBO for your review.
    '''The following notes relate to the changes made:
    '''    -- Instead of filling the return a DataSet and returning the dt stored within,
    '''      The clsDtqPayment of type DataTable is now returned with filled with Fill(dt).
    '''    -- Added use of DataTableTyped   
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngPaymentID As Long) As clsDtqPayment

        Dim dtqPayment As clsDtqPayment

        Try
            Dim strSQL As String
            ' The sort applies only to the rows that match lngPaymentID.
            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] WHERE [PaymentID] = @PaymentID ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                ' Sent as bigint, as in the key-based GetDataRow.
                cmdTemp.Parameters.AddWithValue("@PaymentID", lngPaymentID)

                Using da As New SqlClient.SqlDataAdapter(cmdTemp)
                    dtqPayment = New clsDtqPayment
                    da.Fill(dtqPayment)
                End Using
            End Using

        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataTable: Error retrieving data from table ""qPayment"": " & exc.Message, exc)
        End Try

        Return dtqPayment

    End Function


    ''' <summary>Returns a DataSet filled with all the values in the table.</summary>
    ''' <param name="scConnection">SqlConnection: The connection to use when querying the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Optional transaction object to use when querying the database.</param>
    ''' <returns>clsDsqPayment populated with keys and data values from the database table.</returns>
    ''' <remarks>NOTE: this was an upgraded method. Changes made to the original DBO for your review.
    '''The following notes relate to the changes made:
    '''    -- A clsDsqPayment is created, and has just one table added to it, based on the 
    '''       intersection of the desired table and the column list with which it will be 'strongly' typed.
    '''    -- Added use of DataTableTyped   
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsqPayment

        ' The whole qPayment table is loaded into a new clsDsqPayment. An empty table still
        ' returns the DataSet, not Nothing.
        Dim dtsPayment As clsDsqPayment

        Try
            Dim strSQL As String
            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                Using da As New SqlClient.SqlDataAdapter(cmdTemp)
                    dtsPayment = New clsDsqPayment
                    ' Rows go into the DataSet table named "qPayment". If clsDsqPayment holds no
                    ' table of that name, Fill adds a plain untyped table instead of filling a
                    ' typed one.
                    da.Fill(dtsPayment, "qPayment")
                End Using
            End Using

        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & exc.Message, exc)
        End Try

        Return dtsPayment

    End Function

    ''' <summary>Returns a DataSet filled with all the values in the table.</summary>
    ''' <param name="scConnection">SqlConnection: The connection to use when querying the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Optional transaction object to use when querying the database.</param>
    ''' <returns>clsDsqPayment populated with keys and data values from the database table.</returns>
    ''' <remarks>NOTE: this was an upgraded method. Changes made to the original DBO for your review.
    '''The following notes relate to the changes made:
    '''    -- A clsDsqPayment is created, and has just one table added to it, based on the 
    '''       intersection of the desired table and the column list with which it will be 'strongly' typed.
    '''    -- Added use of DataTableTyped   
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsqPayment

        Dim dtsPayment As clsDsqPayment

        Try
            Dim strSQL As String
            ' The ORDER BY clause is checked before the command is created, so an invalid sort
            ' never reaches the server.
            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment] ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                Using da As New SqlClient.SqlDataAdapter(cmdTemp)
                    dtsPayment = New clsDsqPayment
                    da.Fill(dtsPayment, "qPayment")
                End Using
            End Using

        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & exc.Message, exc)
        End Try

        Return dtsPayment

    End Function

    ''' <summary>Returns a DataSet filled with data values from the view.</summary>
    ''' <param name="scConnection">SqlConnection: The connection to use when querying the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Optional transaction object to use when querying the database.</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to be used in WHERE clause
    ''' filters on the SELECT command.</param>
    ''' <returns>clsDsqPayment populated with data values from the database view.</returns>
    ''' <remarks>NOTE: this was an upgraded method. Changes made to the original DBO for your review.
    '''The following notes relate to the changes made:
    '''    -- A clsDsqPayment is created, and has just one table added to it, based on the 
    '''       intersection of the desired table and the column list with which it will be 'strongly' typed.
    '''    -- Added use of DataTableTyped   
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqPayment

        ' Same name-to-column equality filter as GetDataTable, with the rows placed in the
        ' "qPayment" table of a new DataSet.
        Dim dtsPayment As clsDsqPayment
        Try
            ''It may have wherein it is totally built here for in the DAO it needs to be built by the invoking object as the exact values
            ''are only known to it.
            Dim strSQL As String
            Dim spa As SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each spa In aspParams
                If Not spa.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spa.ParameterName)
                End If
                aList.Add("[" & spa.ParameterName.Trim("@"c) & "] = " & spa.ParameterName)
            Next

            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddRange(aspParams)
                Using da As New SqlClient.SqlDataAdapter(cmdTemp)
                    dtsPayment = New clsDsqPayment
                    da.Fill(dtsPayment, "qPayment")
                End Using
            End Using

        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & exc.Message, exc)
        End Try

        Return dtsPayment

    End Function
    ''' <summary>Returns a DataSet filled with data values from the view.</summary>
    ''' <param name="scConnection">SqlConnection: The connection to use when querying the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Optional transaction object to use when querying the database.</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to be used in WHERE clause
    ''' filters on the SELECT command.</param>
    ''' <returns>clsDsqPayment populated with data values from the database view.</returns>
    ''' <remarks>NOTE: this was an upgraded method. Changes made to the original DBO for your review.
    '''The following notes relate to the changes made:
    '''    -- A clsDsqPayment is created, and has just one table added to it, based on the 
    '''       intersection of the desired table and the column list with which it will be 'strongly' typed.
    '''    -- Added use of DataTableTyped   
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqPayment

        ' Equality filters as in GetDataSet, then the checked ORDER BY. strOrderBy must be
        ' non-empty even when no parameters are passed.
        Dim dtsPayment As clsDsqPayment
        Try
            ''It may have wherein it is totally built here for in the DAO it needs to be built by the invoking object as the exact values
            ''are only known to it.
            Dim strSQL As String
            Dim spa As SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each spa In aspParams
                If Not spa.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spa.ParameterName)
                End If
                aList.Add("[" & spa.ParameterName.Trim("@"c) & "] = " & spa.ParameterName)
            Next

            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            'Add Order by
            strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddRange(aspParams)
                Using da As New SqlClient.SqlDataAdapter(cmdTemp)
                    dtsPayment = New clsDsqPayment
                    da.Fill(dtsPayment, "qPayment")
                End Using
            End Using

        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & exc.Message, exc)
        End Try

        Return dtsPayment

    End Function

    ''' <summary>Returns a DataSet filled with data values from the view.</summary>
    ''' <param name="scConnection">SqlConnection: The connection to use when querying the database.</param>
    ''' <param name="stTransaction">SqlTransaction: Optional transaction object to use when querying the database.</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to be used in WHERE clause
    ''' filters on the SELECT command.  Default comparision is Equals, but a paramater that is a string will be wildcarded.</param>
    ''' <returns>clsDsqPayment populated with data values from the database view.</returns>
    ''' <remarks>NOTE: this was an upgraded method. Changes made to the original DBO for your review.
    '''The following notes relate to the changes made:
    '''    -- A clsDsqPayment is created, and has just one table added to it, based on the 
    '''       intersection of the desired table and the column list with which it will be 'strongly' typed.
    '''    -- Added use of DataTableTyped 
    '''    -- Add some type checking if a parameter has a value   
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqPayment

        ' LIKE variant of GetDataSet. String values are matched as patterns using only the
        ' caller's own wildcards.
        Dim dtsPayment As clsDsqPayment
        Try
            Dim strSQL As String
            Dim spa As SqlClient.SqlParameter
            Dim aList As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [PaymentID], [PaymentDescription], [PaymentIsActive] FROM [qPayment]"
            For Each spa In aspParams
                If Not spa.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spa.ParameterName)
                End If
                ' Nothing and DBNull values are not Strings, so they are compared with "=" rather
                ' than LIKE.
                If TypeOf spa.Value Is String Then
                    'Wildcard and use Like if this is a string.
                    aList.Add("[" & spa.ParameterName.Trim("@"c) & "] LIKE " & spa.ParameterName)
                Else
                    aList.Add("[" & spa.ParameterName.Trim("@"c) & "] = " & spa.ParameterName)
                End If
            Next

            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")
            End If

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddRange(aspParams)
                Using da As New SqlClient.SqlDataAdapter(cmdTemp)
                    dtsPayment = New clsDsqPayment
                    da.Fill(dtsPayment, "qPayment")
                End Using
            End Using

        Catch exc As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbqPayment.GetDataSet: Error retrieving data from table ""qPayment"": " & exc.Message, exc)
        End Try

        Return dtsPayment

    End Function


#End Region

    ''' <summary>Rejects an ORDER BY clause that is not a comma-separated list of column names, each optionally followed by ASC or DESC.</summary>
    Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String
        ' A Nothing, empty or blank clause gives "(SELECT NULL)", which keeps the ORDER BY clause
        ' that every caller appends valid without choosing a column.
        If String.IsNullOrWhiteSpace(strOrderBy) Then Return "(SELECT NULL)"
        ' Only column names, plain or in square brackets and optionally dotted, pass. For example,
        ' "[PaymentDescription] DESC, PaymentID" is accepted, while any other word, semicolon,
        ' quote, dash or parenthesis makes it throw.
        If Not SQLHelper.IsColumnList(strOrderBy) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The accepted clause goes into the SQL text as given; it is not trimmed, re-cased or
        ' rebuilt.
        Return strOrderBy
    End Function

End Class
