Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuoteSection

#Region " Public Fill Sub-Routine(s) "

#Region " Fill(dsDataSet, scConnection, aspParams) "

    ''' <summary>
    ''' Loads rows of qQuoteSection into the "qQuoteSection" table of dsDataSet. The filter is an
    ''' equality test on every parameter, joined with AND, and no parameters loads every row. The
    ''' parameter objects are added to this command's collection, and SqlClient lets a parameter
    ''' belong to only one collection, so pass new instances on each call rather than ones already
    ''' given to another command.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************

        Dim strSQL As String               ' The SQL string to be used for the SqlCommand

        ' The loop variable shadows nothing; it is read only to build the predicates.
        Dim spParam As SqlParameter         ' An iterator for the aspParams array

        ' Holds one predicate per parameter, in the order the parameters were passed.
        Dim alstrParams As New System.Collections.Generic.List(Of String)

        Try

#Region " Build SQL string and parameters to retrieve all rows... "

            ' Create a SQL SELECT string - get all rows matching the parameters...
            strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"
            ' Add the WHERE predicate (if any) for each column specified as a omitted argument...
            For Each spParam In aspParams
                ' This exception is raised inside the Try, so the caller gets it wrapped by the
                ' general catch below. The final message starts with the Fill prefix and ends with
                ' this text.
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is taken from the parameter name. Trim strips '@' from both
                ' ends, so "@QuoteID" gives "[QuoteID] = @QuoteID". Each parameter name must
                ' therefore match a column of qQuoteSection, or the command fails with an invalid
                ' column name.
                alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Add the WHERE clause to the SQL SELECT string, if necessary, by joining 
            ' the array (i.e. alstrParams) using the Microsoft.VisualBasic function Join(SourceArray(), Delimiter)...
            If (alstrParams.Count > 0) Then strSQL &= " WHERE " & Join(alstrParams.ToArray, " AND ")

#End Region

            ' Open the select command...
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout...
                scCommand.CommandTimeout = 30

                ' Add each element of the 'aspParams' array as parameters for the command...
                scCommand.Parameters.AddRange(aspParams)

                ' Open the DataAdapter and fill it with the command we've prepared...
                Using aCommand As New SqlDataAdapter(scCommand)

                    ' Fill opens the connection if it is closed and closes it again afterwards; an
                    ' open connection is left open. Rows are added to any already in the table, so
                    ' repeated calls accumulate rows unless the table has a primary key to merge
                    ' on.
                    aCommand.Fill(dsDataSet, "qQuoteSection")

                End Using

            End Using           'scCommand As SqlCommand

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            ' This catch must stay ahead of the general Exception catch, which would otherwise
            ' wrap the abort. Rethrowing keeps it unwrapped.
            Throw

        Catch ex As Exception
            ' Every failure reaches the caller as ApplicationException with the original as
            ' InnerException, including the missing-'@' check above.
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************

        Dim strSQL As String               ' The SQL string to be used for the SqlCommand

        Dim spParam As SqlParameter         ' An iterator for the aspParams array

        Dim alstrParams As New System.Collections.Generic.List(Of String)

        Try

#Region " Build SQL string and parameters to retrieve all rows... "

            ' Create a SQL SELECT string - get all rows matching the parameters...
            strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"
            ' Add the WHERE predicate (if any) for each column specified as a omitted argument...
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Add the WHERE clause to the SQL SELECT string, if necessary, by joining 
            ' the array (i.e. alstrParams) using the Microsoft.VisualBasic function Join(SourceArray(), Delimiter)...
            If (alstrParams.Count > 0) Then strSQL &= " WHERE " & Join(alstrParams.ToArray, " AND ")

            ' strOrderBy is appended exactly as given, so it must be a valid ORDER BY list, such
            ' as "[QuoteSectionDesc], [QuoteSectionID] DESC". For Nothing or a blank string ORDER
            ' BY is left out.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

#End Region

            ' Open the select command...
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout...
                scCommand.CommandTimeout = 30

                ' Add each element of the 'aspParams' array as parameters for the command...
                scCommand.Parameters.AddRange(aspParams)

                ' Open the DataAdapter and fill it with the command we've prepared...
                Using aCommand As New SqlDataAdapter(scCommand)

                    aCommand.Fill(dsDataSet, "qQuoteSection")

                End Using

            End Using           'scCommand As SqlCommand

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            ' The message prefix is clsDbqQuoteSection.Fill here as well, so log searches on that
            ' prefix cover this overload too.
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub


#End Region

#Region " FillLike(dsDataSet, scConnection, aspParams) "

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************

        Dim strSQL As String               ' The SQL string to be used for the SqlCommand

        Dim spParam As SqlParameter         ' An iterator for the aspParams array

        Dim alstrParams As New System.Collections.Generic.List(Of String)

        Try

#Region " Build SQL string and parameters to retrieve all rows... "

            ' Create a SQL SELECT string - get all rows matching the parameters...
            strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"
            ' Add the WHERE predicate (if any) for each column specified as a omitted argument...
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType. A parameter
                ' declared NVarChar whose Value is Nothing or DBNull gets "=".
                If (TypeOf (spParam.Value) Is String) Then
                    ' The caller supplies any wildcards (% or _) inside the value. Without them,
                    ' LIKE matches only the whole value.
                    alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Add the WHERE clause to the SQL SELECT string, if necessary, by joining 
            ' the array (i.e. alstrParams) using the Microsoft.VisualBasic function Join(SourceArray(), Delimiter)...
            If (alstrParams.Count > 0) Then strSQL &= " WHERE " & Join(alstrParams.ToArray, " AND ")

#End Region

            ' Open the select command...
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout...
                scCommand.CommandTimeout = 30

                ' Add each element of the 'aspParams' array as parameters for the command...
                scCommand.Parameters.AddRange(aspParams)

                ' Open the DataAdapter and fill it with the command we've prepared...
                Using aCommand As New SqlDataAdapter(scCommand)

                    aCommand.Fill(dsDataSet, "qQuoteSection")

                End Using

            End Using           'scCommand As SqlCommand

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' FillLike with strOrderBy appended after the WHERE clause. String parameters still use LIKE
    ''' and the others "=".
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************

        Dim strSQL As String               ' The SQL string to be used for the SqlCommand

        Dim spParam As SqlParameter         ' An iterator for the aspParams array

        Dim alstrParams As New System.Collections.Generic.List(Of String)

        Try

#Region " Build SQL string and parameters to retrieve all rows... "

            ' Create a SQL SELECT string - get all rows matching the parameters...
            strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"
            ' Add the WHERE predicate (if any) for each column specified as a omitted argument...
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If (TypeOf (spParam.Value) Is String) Then
                    alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Add the WHERE clause to the SQL SELECT string, if necessary, by joining 
            ' the array (i.e. alstrParams) using the Microsoft.VisualBasic function Join(SourceArray(), Delimiter)...
            If (alstrParams.Count > 0) Then strSQL &= " WHERE " & Join(alstrParams.ToArray, " AND ")

            ' strOrderBy is appended verbatim. It must be a valid ORDER BY list, or the command
            ' fails and is wrapped below; for Nothing or a blank string ORDER BY is left out.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

#End Region

            ' Open the select command...
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout...
                scCommand.CommandTimeout = 30

                ' Add each element of the 'aspParams' array as parameters for the command...
                scCommand.Parameters.AddRange(aspParams)

                ' Open the DataAdapter and fill it with the command we've prepared...
                Using aCommand As New SqlDataAdapter(scCommand)

                    aCommand.Fill(dsDataSet, "qQuoteSection")

                End Using

            End Using           'scCommand As SqlCommand

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub


#End Region

#End Region

#Region " Public Single-row Fill Sub-Routines "

#Region " Fill(dsDataSet, scConnection, lngQuoteSectionID) "

    ''' <summary>
    ''' Loads the section with this id. An id that does not exist adds no rows and raises no error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngQuoteSectionID As Long)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************

        Dim strSQL As String               ' The SQL string to be used for the SqlCommand

        Try

            strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection] WHERE [QuoteSectionID] = @QuoteSectionID"

            ' Open the select command...
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout...
                scCommand.CommandTimeout = 30

                ' AddWithValue with a Long sends the value as bigint.
                scCommand.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)


                ' Open the DataAdapter and fill it with the command we've prepared...
                Using aCommand As New SqlDataAdapter(scCommand)

                    aCommand.Fill(dsDataSet, "qQuoteSection")

                End Using

            End Using           'scCommand As SqlCommand

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Single-id load with an ORDER BY. strOrderBy must still be a valid list, or the command
    ''' fails; for Nothing or a blank string ORDER BY is left out.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngQuoteSectionID As Long)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************

        Dim strSQL As String               ' The SQL string to be used for the SqlCommand

        Try

            ' strOrderBy follows the WHERE clause directly, so it must not itself start with ORDER
            ' BY.
            strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection] WHERE [QuoteSectionID] = @QuoteSectionID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Open the select command...
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout...
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)

                ' Open the DataAdapter and fill it with the command we've prepared...
                Using aCommand As New SqlDataAdapter(scCommand)

                    aCommand.Fill(dsDataSet, "qQuoteSection")

                End Using

            End Using           'scCommand As SqlCommand

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#End Region

#Region " Public Transaction-based Fill Sub-Routine(s) "

#Region " Fill(dsDataSet, scConnection, stTransaction) "

    ''' <summary>
    ''' Loads every row of qQuoteSection inside stTransaction. scConnection must be the open
    ''' connection that owns stTransaction. Rows inserted or deleted earlier in the same transaction
    ''' are reflected in the result.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************

        Dim strSQL As String               ' The SQL string to be used for the SqlCommand

        Try

            ' Create a SQL SELECT string - get all rows matching the parameters...
            strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"

            ' Open the select command...
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout...
                scCommand.CommandTimeout = 30

                ' Open the DataAdapter and fill it with the command we've prepared...
                Using aCommand As New SqlDataAdapter(scCommand)

                    ' The connection is already open for the transaction, so Fill leaves it open
                    ' and the transaction stays usable after the load.
                    aCommand.Fill(dsDataSet, "qQuoteSection")

                End Using

            End Using           'scCommand As SqlCommand

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same rows as the transaction Fill, ordered by strOrderBy, which is appended verbatim.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************

        Dim strSQL As String               ' The SQL string to be used for the SqlCommand

        Try

            ' Create a SQL SELECT string - get all rows matching the parameters...
            strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Open the select command...
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout...
                scCommand.CommandTimeout = 30

                ' Open the DataAdapter and fill it with the command we've prepared...
                Using aCommand As New SqlDataAdapter(scCommand)

                    aCommand.Fill(dsDataSet, "qQuoteSection")

                End Using

            End Using           'scCommand As SqlCommand

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Fill(dsDataSet, scConnection, stTransaction, aspParams) "

    ''' <summary>
    ''' Same parameter rules as Fill(dsDataSet, scConnection, aspParams), run inside stTransaction.
    ''' No parameters loads every row.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************

        Dim strSQL As String               ' The SQL string to be used for the SqlCommand

        Dim spParam As SqlParameter         ' An iterator for the aspParams array

        Dim alstrParams As New System.Collections.Generic.List(Of String)

        Try

#Region " Build SQL string and parameters to retrieve all rows... "

            ' Create a SQL SELECT string - get all rows matching the parameters...
            strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"
            ' Add the WHERE predicate (if any) for each column specified as a omitted argument...
            For Each spParam In aspParams
                ' A name without '@' is rejected before any SQL runs. The error reaches the caller
                ' wrapped, and the transaction itself is not touched here.
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Add the WHERE clause to the SQL SELECT string, if necessary, by joining 
            ' the array (i.e. alstrParams) using the Microsoft.VisualBasic function Join(SourceArray(), Delimiter)...
            If (alstrParams.Count > 0) Then strSQL &= " WHERE " & Join(alstrParams.ToArray, " AND ")

#End Region

            ' Open the select command...
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout...
                scCommand.CommandTimeout = 30

                ' Add each element of the 'aspParams' array as parameters for the command...
                scCommand.Parameters.AddRange(aspParams)

                ' Open the DataAdapter and fill it with the command we've prepared...
                Using aCommand As New SqlDataAdapter(scCommand)

                    aCommand.Fill(dsDataSet, "qQuoteSection")

                End Using

            End Using           'scCommand As SqlCommand

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transaction Fill with a parameter filter and strOrderBy appended after the WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************

        Dim strSQL As String               ' The SQL string to be used for the SqlCommand

        Dim spParam As SqlParameter         ' An iterator for the aspParams array

        Dim alstrParams As New System.Collections.Generic.List(Of String)

        Try

#Region " Build SQL string and parameters to retrieve all rows... "

            ' Create a SQL SELECT string - get all rows matching the parameters...
            strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"
            ' Add the WHERE predicate (if any) for each column specified as a omitted argument...
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Add the WHERE clause to the SQL SELECT string, if necessary, by joining 
            ' the array (i.e. alstrParams) using the Microsoft.VisualBasic function Join(SourceArray(), Delimiter)...
            If (alstrParams.Count > 0) Then strSQL &= " WHERE " & Join(alstrParams.ToArray, " AND ")

            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

#End Region

            ' Open the select command...
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout...
                scCommand.CommandTimeout = 30

                ' Add each element of the 'aspParams' array as parameters for the command...
                scCommand.Parameters.AddRange(aspParams)

                ' Open the DataAdapter and fill it with the command we've prepared...
                Using aCommand As New SqlDataAdapter(scCommand)

                    aCommand.Fill(dsDataSet, "qQuoteSection")

                End Using

            End Using           'scCommand As SqlCommand

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " FillLike(dsDataSet, scConnection, stTransaction, aspParams) "

    ''' <summary>
    ''' FillLike inside stTransaction: string values match with LIKE and others with "=".
    ''' scConnection must own stTransaction.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************

        Dim strSQL As String               ' The SQL string to be used for the SqlCommand

        Dim spParam As SqlParameter         ' An iterator for the aspParams array

        Dim alstrParams As New System.Collections.Generic.List(Of String)

        Try

#Region " Build SQL string and parameters to retrieve all rows... "

            ' Create a SQL SELECT string - get all rows matching the parameters...
            strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"
            ' Add the WHERE predicate (if any) for each column specified as a omitted argument...
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If (TypeOf (spParam.Value) Is String) Then
                    alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Add the WHERE clause to the SQL SELECT string, if necessary, by joining 
            ' the array (i.e. alstrParams) using the Microsoft.VisualBasic function Join(SourceArray(), Delimiter)...
            If (alstrParams.Count > 0) Then strSQL &= " WHERE " & Join(alstrParams.ToArray, " AND ")

#End Region

            ' Open the select command...
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout...
                scCommand.CommandTimeout = 30

                ' Add each element of the 'aspParams' array as parameters for the command...
                scCommand.Parameters.AddRange(aspParams)

                ' Open the DataAdapter and fill it with the command we've prepared...
                Using aCommand As New SqlDataAdapter(scCommand)

                    aCommand.Fill(dsDataSet, "qQuoteSection")

                End Using

            End Using           'scCommand As SqlCommand

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' FillLike inside stTransaction, with strOrderBy appended verbatim after the WHERE clause.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************

        Dim strSQL As String               ' The SQL string to be used for the SqlCommand

        Dim spParam As SqlParameter         ' An iterator for the aspParams array

        Dim alstrParams As New System.Collections.Generic.List(Of String)

        Try

#Region " Build SQL string and parameters to retrieve all rows... "

            ' Create a SQL SELECT string - get all rows matching the parameters...
            strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection]"
            ' Add the WHERE predicate (if any) for each column specified as a omitted argument...
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If (TypeOf (spParam.Value) Is String) Then
                    alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Add the WHERE clause to the SQL SELECT string, if necessary, by joining 
            ' the array (i.e. alstrParams) using the Microsoft.VisualBasic function Join(SourceArray(), Delimiter)...
            If (alstrParams.Count > 0) Then strSQL &= " WHERE " & Join(alstrParams.ToArray, " AND ")

            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

#End Region

            ' Open the select command...
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout...
                scCommand.CommandTimeout = 30

                ' Add each element of the 'aspParams' array as parameters for the command...
                scCommand.Parameters.AddRange(aspParams)

                ' Open the DataAdapter and fill it with the command we've prepared...
                Using aCommand As New SqlDataAdapter(scCommand)

                    aCommand.Fill(dsDataSet, "qQuoteSection")

                End Using

            End Using           'scCommand As SqlCommand

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#End Region

#Region " Public Transaction-based Single-row Fill Sub-Routine(s) "

#Region " Fill(dsDataSet, scConnection, stTransaction, lngQuoteSectionID) "

    ''' <summary>
    ''' Loads one section by id inside stTransaction. An id with no row adds nothing and raises no
    ''' error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteSectionID As Long)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************

        Dim strSQL As String               ' The SQL string to be used for the SqlCommand

        Try

            strSQL = "SELECT [QuoteSectionID], [QuoteID], [QuoteSectionDesc], [QuoteSectionSubTotal], [QuoteSectionCode], [HideQuoteItemPrice] FROM [qQuoteSection] WHERE [QuoteSectionID] = @QuoteSectionID"

            ' Open the select command...
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout...
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)

                ' Open the DataAdapter and fill it with the command we've prepared...
                Using aCommand As New SqlDataAdapter(scCommand)

                    aCommand.Fill(dsDataSet, "qQuoteSection")

                End Using

            End Using           'scCommand As SqlCommand

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Fill: Error retrieving data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub

#End Region


#End Region

#Region " Delete() "

    ''' <summary>
    ''' Opens its own connection from g_strConnectionString, so the delete commits independently of
    ''' any transaction the caller holds. An id that does not exist affects no rows and raises no
    ''' error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngQuoteSectionID As Long)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************
        Dim strSQL As String            ' The SQL string to be used for the SqlCommand

        Try
            ' Build the Delete query.
            strSQL = "DELETE FROM [qQuoteSection] " &
                     "WHERE [QuoteSectionID] = @QuoteSectionID"

            ' Using disposes the connection even when the delete throws, so the explicit Close
            ' below is reached only on success.
            Using scConnection As New SqlConnection(g_strConnectionString)

                ' Open the connection...
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set the command timeout...
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)
                    ' The affected-row count is discarded, so callers cannot tell from this call
                    ' whether a row was removed.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the connection...
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Delete: Error deleting data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Delete(ParamArray aspParams) "

    Friend Shared Sub Delete(ParamArray aspParams() As SqlParameter)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************
        Dim strSQL As String             ' The SQL string to be used for the SqlCommand

        Dim spParam As SqlParameter         ' An iterator for the aspParams array

        Dim alstrParams As New System.Collections.Generic.List(Of String)

        Try
            ' Build the Delete query.
            strSQL = "DELETE FROM [qQuoteSection]"

            ' The connection is opened before the parameter names are checked. A name missing '@'
            ' still closes it through Using.
            Using scConnection As New SqlConnection(g_strConnectionString)

                ' Open the connection...
                scConnection.Open()

#Region " Build SQL string and parameters to delete applicable rows... "

                ' Add the WHERE predicate (if any) for each column specified as a omitted argument...
                For Each spParam In aspParams
                    If (Not spParam.ParameterName.StartsWith("@")) Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' Same column-from-name rule as in Fill: "@QuoteID" gives "[QuoteID] =
                    ' @QuoteID".
                    alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next
                ' Add the WHERE clause to the SQL DELETE string, if necessary, by joining 
                ' the array (i.e. alstrParams) using the Microsoft.VisualBasic function Join(SourceArray(), Delimiter)...
                If (alstrParams.Count > 0) Then strSQL &= " WHERE " & Join(alstrParams.ToArray, " AND ")

#End Region

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set the command timeout...
                    scCommand.CommandTimeout = 30

                    ' Add each element of the 'aspParams' array as parameters for the command...
                    scCommand.Parameters.AddRange(aspParams)

                    ' The number of deleted rows is not returned. A filter matching nothing
                    ' completes without error.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the connection...
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Delete: Error deleting data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Delete(scConnection, lngQuoteSectionID) "

    ''' <summary>
    ''' scConnection must already be open, because ExecuteNonQuery does not open it, and it is left
    ''' open afterwards. If the connection has a pending transaction, use the overload taking
    ''' stTransaction instead.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngQuoteSectionID As Long)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************
        Dim strSQL As String            ' The SQL string to be used for the SqlCommand

        Try
            ' Build the Delete query.
            strSQL = "DELETE FROM [qQuoteSection] " &
                     "WHERE [QuoteSectionID] = @QuoteSectionID"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout...
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)
                ' A missing id deletes nothing and raises no error.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Delete: Error deleting data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Delete(scConnection, aspParams) "

    ''' <summary>
    ''' Same filter rules as Delete(aspParams): an empty array deletes every row in qQuoteSection.
    ''' The connection must already be open, because ExecuteNonQuery does not open it. No
    ''' transaction is attached, so SqlClient rejects this command while the connection has a
    ''' pending local transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************
        Dim strSQL As String             ' The SQL string to be used for the SqlCommand

        Dim spParam As SqlParameter         ' An iterator for the aspParams array

        Dim alstrParams As New System.Collections.Generic.List(Of String)

        Try
            ' Build the Delete query.
            strSQL = "DELETE FROM [qQuoteSection]"

#Region " Build SQL string and parameters to delete applicable rows... "

            ' Add the WHERE predicate (if any) for each column specified as a omitted argument...
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter name must match a column of qQuoteSection once '@' is trimmed.
                alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Add the WHERE clause to the SQL DELETE string, if necessary, by joining 
            ' the array (i.e. alstrParams) using the Microsoft.VisualBasic function Join(SourceArray(), Delimiter)...
            If (alstrParams.Count > 0) Then strSQL &= " WHERE " & Join(alstrParams.ToArray, " AND ")

#End Region

            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout...
                scCommand.CommandTimeout = 30

                ' Add each element of the 'aspParams' array as parameters for the command...
                scCommand.Parameters.AddRange(aspParams)

                ' The connection is neither opened nor closed here; its state is the caller's
                ' concern.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Delete: Error deleting data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Delete(scConnection, stTransaction, lngQuoteSectionID) "

    ''' <summary>
    ''' Runs inside stTransaction, so the delete is undone if the caller rolls back. stTransaction
    ''' must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngQuoteSectionID As Long)
        ' *****************************************************************************************
        ' Method declarations, constants, and variables...
        ' *****************************************************************************************
        Dim strSQL As String            ' The SQL string to be used for the SqlCommand

        Try
            ' Build the Delete query.
            strSQL = "DELETE FROM [qQuoteSection] " &
                     "WHERE [QuoteSectionID] = @QuoteSectionID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout...
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@QuoteSectionID", lngQuoteSectionID)
                ' The row count is discarded. A missing id leaves the transaction unchanged and
                ' raises no error.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException ' Do not handle any ThreadAbortException errors...
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteSection.Delete: Error deleting data from table ""qQuoteSection"": " & ex.Message, ex)

        End Try

    End Sub


#End Region

End Class
