Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqItem

#Region " Custom Methods "
    ''' <summary>
    ''' Returns a new clsDsqItem whose "qItem" table holds the rows matching all parameters. The
    ''' query runs on the caller's connection inside stTransaction. Because the command is enlisted
    ''' in the transaction, this works on a connection with a pending local transaction, where the
    ''' connection-only overloads get an InvalidOperationException from SqlClient. The connection is
    ''' neither opened nor closed here. SqlDataAdapter.Fill opens a closed connection just for the
    ''' call and leaves an open one open.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsqItem

        Try

            Dim strSQL As String
            ' These same SqlParameter objects are added to the command below. A SqlParameter can
            ' belong to only one command's collection, so each call needs freshly built
            ' parameters.
            Dim spParameter As SqlParameter

            ' Each clause takes its column name from the parameter name with the at-signs trimmed
            ' off both ends, so every parameter must be named after a qItem column: "@ItemPrice"
            ' filters [ItemPrice]. An empty parameter list adds no WHERE and returns every row.
            ' Several parameters are joined with AND, so a row must match all of them.
            Dim lstrWhereClause As New List(Of String)

            ' Define SQL Command.
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            ' Define parameters.
            For Each spParameter In aspParams

                ' Check that the parameter name starts with an 
                ' at-sign. If not throw exception.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParameter.ParameterName)

                ' Add the column name and double equals to value
                ' in parameter to the where clause.
                If TypeOf (spParameter.Value) Is String Then
                    ' A String value is compared with LIKE, so '%' and '_' in it act as wildcards.
                    ' For example, "@ItemCode" with value "AB%" adds "[ItemCode] LIKE @ItemCode"
                    ' and matches every code starting with AB.
                    lstrWhereClause.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    ' Any value that is not a String, including Nothing and DBNull, falls to "="
                    ' here, so numbers and Booleans always filter exactly.
                    lstrWhereClause.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If

            Next

            ' Add any where clauses to SQL Command.
            If lstrWhereClause.Count > 0 Then
                ' Two parameters give, for example, " WHERE [ItemCode] LIKE @ItemCode AND
                ' [ItemIsActive] = @ItemIsActive".
                strSQL &= " WHERE " & Join(lstrWhereClause.ToArray(), " AND ")
            End If

            ' Create command object.
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set SQL command timeout.
                scmdCommand.CommandTimeout = 30

                ' Add parameters.
                scmdCommand.Parameters.AddRange(aspParams)

                ' Create data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)

                    ' Create dataset object.
                    GetRecordLike = New clsDsqItem()

                    ' Load data into the dataset.
                    sdaDataAdapter.Fill(GetRecordLike, "qItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            ' The abort is rethrown unchanged so it does not get wrapped in an
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' Every failure is rethrown as ApplicationException with the original kept as
            ' InnerException, so callers see only this type. That includes the missing at-sign
            ' check above.
            Throw New ApplicationException( _
                "clsDbqItem.GetRecord: Error retrieving data from table ""qItem"": " & _
                ex.Message, ex)

        End Try

    End Function
#End Region

    ''' <summary>
    ''' Loads every qItem row into the "qItem" table of dsDataSet on a new connection from
    ''' g_strConnectionString. Rows are added to any table already there. If that table has a
    ''' primary key, matching rows are refreshed rather than duplicated.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try

            ' Define SQL Command.
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            ' Create connection object.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)

                ' Open connection.
                scConnection.Open()

                ' Create command object.
                Using scmdCommand As New SqlCommand(strSQL, scConnection)

                    ' Set SQL command timeout.
                    scmdCommand.CommandTimeout = 30

                    ' Create data adapter.
                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)

                        ' Load data into the dataset.
                        sdaDataAdapter.Fill(dsDataSet, "qItem")

                    End Using

                End Using

                ' Close connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same as Fill, but ordered by strOrderBy, which goes into the SQL text as is once it passes
    ''' the pattern check below.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        Try

            ' Reject sort expressions that are not plain column lists.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*((\[[^\]]+\]|\w+)\.)*(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?(\s*,\s*((\[[^\]]+\]|\w+)\.)*(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                ' The pattern admits only comma-separated column names, in any letter case. Each
                ' name may be bare or in brackets, may carry dotted prefixes, and may be followed
                ' by ASC or DESC. "[ItemPrice] DESC, ItemCode" passes; "ItemPrice * 2" fails.
                ' Whether the column exists is left to the server. A null or empty order skips
                ' this check, and ORDER BY is then left out. This ArgumentException is wrapped by
                ' the catch below like any other error.
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy, "strOrderBy")
            End If

            ' Define SQL Command.
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create connection object.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)

                ' Open connection.
                scConnection.Open()

                ' Create command object.
                Using scmdCommand As New SqlCommand(strSQL, scConnection)

                    ' Set SQL command timeout.
                    scmdCommand.CommandTimeout = 30

                    ' Create data adapter.
                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)

                        ' Load data into the dataset.
                        sdaDataAdapter.Fill(dsDataSet, "qItem")

                    End Using

                End Using

                ' Close connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Exact-match filter on a new connection. Every parameter, String or not, is compared with
    ''' "=", so '%' and '_' in a string value are matched literally.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParameter As SqlParameter

            ' Column names come from the parameter names with the at-signs trimmed. No parameters
            ' means no WHERE and every row returned.
            Dim lstrWhereClause As New List(Of String)

            ' Define SQL Command.
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            ' Define parameters.
            For Each spParameter In aspParams

                ' Check that the parameter name starts with an 
                ' at-sign. If not throw exception.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParameter.ParameterName)

                ' Add the column name and double equals to value
                ' in parameter to the where clause.
                lstrWhereClause.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)

            Next

            ' Add any where clauses to SQL Command.
            If lstrWhereClause.Count > 0 Then
                ' For example, " WHERE [CompanyID] = @CompanyID AND [ItemTypeID] = @ItemTypeID".
                strSQL &= " WHERE " & Join(lstrWhereClause.ToArray(), " AND ")
            End If

            ' Create connection object.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)

                ' Open connection.
                scConnection.Open()

                ' Create command object.
                Using scmdCommand As New SqlCommand(strSQL, scConnection)

                    ' Set SQL command timeout.
                    scmdCommand.CommandTimeout = 30

                    ' Add parameters.
                    scmdCommand.Parameters.AddRange(aspParams)

                    ' Create data adapter.
                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)

                        ' Load data into the dataset.
                        sdaDataAdapter.Fill(dsDataSet, "qItem")

                    End Using

                End Using

                ' Close connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Exact-match filter plus sort on a new connection. WHERE is built before ORDER BY is
    ''' appended, because ORDER BY must end the statement.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParameter As SqlParameter

            Dim lstrWhereClause As New List(Of String)

            ' Define SQL Command.
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            ' Define parameters.
            For Each spParameter In aspParams

                ' Check that the parameter name starts with an 
                ' at-sign. If not throw exception.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParameter.ParameterName)

                ' Add the column name and double equals to value
                ' in parameter to the where clause.
                lstrWhereClause.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)

            Next

            ' Add any where clauses to SQL Command.
            If lstrWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereClause.ToArray(), " AND ")
            End If

            ' Reject sort expressions that are not plain column lists.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*((\[[^\]]+\]|\w+)\.)*(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?(\s*,\s*((\[[^\]]+\]|\w+)\.)*(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                ' Same pattern check as the other sorted loads. For a null or empty order ORDER BY
                ' is left out.
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy, "strOrderBy")
            End If

            ' Add sort order to SQL Command.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            ' Create connection object.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)

                ' Open connection.
                scConnection.Open()

                ' Create command object.
                Using scmdCommand As New SqlCommand(strSQL, scConnection)

                    ' Set SQL command timeout.
                    scmdCommand.CommandTimeout = 30

                    ' Add parameters.
                    scmdCommand.Parameters.AddRange(aspParams)

                    ' Create data adapter.
                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)

                        ' Load data into the dataset.
                        sdaDataAdapter.Fill(dsDataSet, "qItem")

                    End Using

                End Using

                ' Close connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Pattern filter on a new connection. String values use LIKE and all other values use "=".
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParameter As SqlParameter

            Dim lstrWhereClause As New List(Of String)

            ' Define SQL Command.
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            ' Define parameters.
            For Each spParameter In aspParams

                ' Check that the parameter name starts with an 
                ' at-sign. If not throw exception.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParameter.ParameterName)

                ' Add the column name and double equals to value
                ' in parameter to the where clause.
                If TypeOf (spParameter.Value) Is String Then
                    ' String values go through LIKE, so "%" and "_" act as wildcards; for example,
                    ' "A%" on @ItemCode matches codes starting with A.
                    lstrWhereClause.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    lstrWhereClause.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If

            Next

            ' Add any where clauses to SQL Command.
            If lstrWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereClause.ToArray(), " AND ")
            End If

            ' Create connection object.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)

                ' Open connection.
                scConnection.Open()

                ' Create command object.
                Using scmdCommand As New SqlCommand(strSQL, scConnection)

                    ' Set SQL command timeout.
                    scmdCommand.CommandTimeout = 30

                    ' Add parameters.
                    scmdCommand.Parameters.AddRange(aspParams)

                    ' Create data adapter.
                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)

                        ' Load data into the dataset.
                        sdaDataAdapter.Fill(dsDataSet, "qItem")

                    End Using

                End Using

                ' Close connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Pattern filter plus sort on a new connection. String values use LIKE and other values use
    ''' "=", then ORDER BY is appended last.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParameter As SqlParameter

            Dim lstrWhereClause As New List(Of String)

            ' Define SQL Command.
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            ' Define parameters.
            For Each spParameter In aspParams

                ' Check that the parameter name starts with an 
                ' at-sign. If not throw exception.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParameter.ParameterName)

                ' Add the column name and double equals to value
                ' in parameter to the where clause.
                If TypeOf (spParameter.Value) Is String Then
                    ' String values use LIKE with wildcards; non-strings fall to "=" on the next
                    ' branch.
                    lstrWhereClause.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    lstrWhereClause.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If

            Next

            ' Add any where clauses to SQL Command.
            If lstrWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereClause.ToArray(), " AND ")
            End If

            ' Reject sort expressions that are not plain column lists.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*((\[[^\]]+\]|\w+)\.)*(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?(\s*,\s*((\[[^\]]+\]|\w+)\.)*(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                ' A null or empty order passes this check, and ORDER BY is then left out.
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy, "strOrderBy")
            End If

            ' Add sort order to SQL Command.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            ' Create connection object.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)

                ' Open connection.
                scConnection.Open()

                ' Create command object.
                Using scmdCommand As New SqlCommand(strSQL, scConnection)

                    ' Set SQL command timeout.
                    scmdCommand.CommandTimeout = 30

                    ' Add parameters.
                    scmdCommand.Parameters.AddRange(aspParams)

                    ' Create data adapter.
                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)

                        ' Load data into the dataset.
                        sdaDataAdapter.Fill(dsDataSet, "qItem")

                    End Using

                End Using

                ' Close connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the rows whose ItemID equals lngItemID on a new connection. An ID with no row adds
    ''' nothing to the table. AddWithValue sends the Long as bigint.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngItemID As Long)

        Try

            ' Define SQL Command.
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem] WHERE [ItemID] = @ItemID"

            ' Create connection object.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)

                ' Open connection.
                scConnection.Open()

                ' Create command object.
                Using scmdCommand As New SqlCommand(strSQL, scConnection)

                    ' Set SQL command timeout.
                    scmdCommand.CommandTimeout = 30

                    ' Add parameters.
                    scmdCommand.Parameters.AddWithValue("@ItemID", lngItemID)

                    ' Create data adapter.
                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)

                        ' Load data into the dataset.
                        sdaDataAdapter.Fill(dsDataSet, "qItem")

                    End Using

                End Using

                ' Close connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Filters on one ItemID and still requires a sort expression that passes the pattern check.
    ''' Ordering only changes anything if several rows share the ID.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngItemID As Long)

        Try

            ' Reject sort expressions that are not plain column lists.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*((\[[^\]]+\]|\w+)\.)*(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?(\s*,\s*((\[[^\]]+\]|\w+)\.)*(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                ' A null or empty order skips this check, and ORDER BY is then left out.
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy, "strOrderBy")
            End If

            ' Define SQL Command.
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem] WHERE [ItemID] = @ItemID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create connection object.
            Using scConnection As New SqlConnection(mdlDeclarations.g_strConnectionString)

                ' Open connection.
                scConnection.Open()

                ' Create command object.
                Using scmdCommand As New SqlCommand(strSQL, scConnection)

                    ' Set SQL command timeout.
                    scmdCommand.CommandTimeout = 30

                    ' Add parameters.
                    scmdCommand.Parameters.AddWithValue("@ItemID", lngItemID)

                    ' Create data adapter.
                    Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)

                        ' Load data into the dataset.
                        sdaDataAdapter.Fill(dsDataSet, "qItem")

                    End Using

                End Using

                ' Close connection.
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Loads every row on the caller's connection, which is not opened, closed or disposed here.
    ''' Fill opens a closed connection for the call only. The command has no transaction, so this
    ''' overload cannot run on a connection with a pending local transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try

            ' Define SQL Command.
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            ' Create command object.
            Using scmdCommand As New SqlCommand(strSQL, scConnection)

                ' Set SQL command timeout.
                scmdCommand.CommandTimeout = 30

                ' Create data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)

                    ' Load data into the dataset.
                    sdaDataAdapter.Fill(dsDataSet, "qItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Sorted load of every row on the caller's connection. The connection rules are the same as
    ''' for Fill with a connection: no transaction, and a closed connection is opened only for the
    ''' call.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try

            ' Reject sort expressions that are not plain column lists.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*((\[[^\]]+\]|\w+)\.)*(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?(\s*,\s*((\[[^\]]+\]|\w+)\.)*(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                ' A null or empty order skips this check, and ORDER BY is then left out.
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy, "strOrderBy")
            End If

            ' Define SQL Command.
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Create command object.
            Using scmdCommand As New SqlCommand(strSQL, scConnection)

                ' Set SQL command timeout.
                scmdCommand.CommandTimeout = 30

                ' Create data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)

                    ' Load data into the dataset.
                    sdaDataAdapter.Fill(dsDataSet, "qItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Exact-match filter on the caller's connection, with "=" for every value. No parameters
    ''' returns every row.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParameter As SqlParameter

            Dim lstrWhereClause As New List(Of String)

            ' Define SQL Command.
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            ' Define parameters.
            For Each spParameter In aspParams

                ' Check that the parameter name starts with an 
                ' at-sign. If not throw exception.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParameter.ParameterName)

                ' Add the column name and double equals to value
                ' in parameter to the where clause.
                lstrWhereClause.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)

            Next

            ' Add any where clauses to SQL Command.
            If lstrWhereClause.Count > 0 Then
                ' Clauses are joined with AND, so a row must match every parameter.
                strSQL &= " WHERE " & Join(lstrWhereClause.ToArray(), " AND ")
            End If

            ' Create command object.
            Using scmdCommand As New SqlCommand(strSQL, scConnection)

                ' Set SQL command timeout.
                scmdCommand.CommandTimeout = 30

                ' Add parameters.
                scmdCommand.Parameters.AddRange(aspParams)

                ' Create data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)

                    ' Load data into the dataset.
                    sdaDataAdapter.Fill(dsDataSet, "qItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Exact-match filter plus sort on the caller's connection, with the WHERE built before ORDER
    ''' BY is appended.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParameter As SqlParameter

            Dim lstrWhereClause As New List(Of String)

            ' Define SQL Command.
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            ' Define parameters.
            For Each spParameter In aspParams

                ' Check that the parameter name starts with an 
                ' at-sign. If not throw exception.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParameter.ParameterName)

                ' Add the column name and double equals to value
                ' in parameter to the where clause.
                lstrWhereClause.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)

            Next

            ' Add any where clauses to SQL Command.
            If lstrWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereClause.ToArray(), " AND ")
            End If

            ' Reject sort expressions that are not plain column lists.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*((\[[^\]]+\]|\w+)\.)*(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?(\s*,\s*((\[[^\]]+\]|\w+)\.)*(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                ' Same sort-expression check as the other sorted loads; for a null or empty order
                ' ORDER BY is left out.
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy, "strOrderBy")
            End If

            ' Add sort order to SQL Command.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            ' Create command object.
            Using scmdCommand As New SqlCommand(strSQL, scConnection)

                ' Set SQL command timeout.
                scmdCommand.CommandTimeout = 30

                ' Add parameters.
                scmdCommand.Parameters.AddRange(aspParams)

                ' Create data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)

                    ' Load data into the dataset.
                    sdaDataAdapter.Fill(dsDataSet, "qItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Pattern filter on the caller's connection. String values use LIKE and all other values use
    ''' "=".
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParameter As SqlParameter

            Dim lstrWhereClause As New List(Of String)

            ' Define SQL Command.
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            ' Define parameters.
            For Each spParameter In aspParams

                ' Check that the parameter name starts with an 
                ' at-sign. If not throw exception.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParameter.ParameterName)

                ' Add the column name and double equals to value
                ' in parameter to the where clause.
                If TypeOf (spParameter.Value) Is String Then
                    ' String values go through LIKE, so wildcards apply; "AB%" on @ItemCode
                    ' matches codes starting with AB.
                    lstrWhereClause.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    lstrWhereClause.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If

            Next

            ' Add any where clauses to SQL Command.
            If lstrWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereClause.ToArray(), " AND ")
            End If

            ' Create command object.
            Using scmdCommand As New SqlCommand(strSQL, scConnection)

                ' Set SQL command timeout.
                scmdCommand.CommandTimeout = 30

                ' Add parameters.
                scmdCommand.Parameters.AddRange(aspParams)

                ' Create data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)

                    ' Load data into the dataset.
                    sdaDataAdapter.Fill(dsDataSet, "qItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Pattern filter plus sort on the caller's connection, with ORDER BY appended after the WHERE.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParameter As SqlParameter

            Dim lstrWhereClause As New List(Of String)

            ' Define SQL Command.
            strSQL = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            ' Define parameters.
            For Each spParameter In aspParams

                ' Check that the parameter name starts with an 
                ' at-sign. If not throw exception.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParameter.ParameterName)

                ' Add the column name and double equals to value
                ' in parameter to the where clause.
                If TypeOf (spParameter.Value) Is String Then
                    ' String values use LIKE; any non-string value, including Nothing, takes the
                    ' "=" branch.
                    lstrWhereClause.Add("[" & spParameter.ParameterName.Trim("@") & "] LIKE " & spParameter.ParameterName)
                Else
                    lstrWhereClause.Add("[" & spParameter.ParameterName.Trim("@") & "] = " & spParameter.ParameterName)
                End If

            Next

            ' Add any where clauses to SQL Command.
            If lstrWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereClause.ToArray(), " AND ")
            End If

            ' Reject sort expressions that are not plain column lists.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*((\[[^\]]+\]|\w+)\.)*(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?(\s*,\s*((\[[^\]]+\]|\w+)\.)*(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                ' A null or empty order passes this check, and ORDER BY is then left out.
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy, "strOrderBy")
            End If

            ' Add sort order to SQL Command.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            ' Create command object.
            Using scmdCommand As New SqlCommand(strSQL, scConnection)

                ' Set SQL command timeout.
                scmdCommand.CommandTimeout = 30

                ' Add parameters.
                scmdCommand.Parameters.AddRange(aspParams)

                ' Create data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)

                    ' Load data into the dataset.
                    sdaDataAdapter.Fill(dsDataSet, "qItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the rows for one ItemID on the caller's connection. AddWithValue sends the Long as
    ''' bigint, and an ID with no row adds nothing.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngItemID As Long)

        Try

            ' Define SQL Command.
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem] WHERE [ItemID] = @ItemID"

            ' Create command object.
            Using scmdCommand As New SqlCommand(strSQL, scConnection)

                ' Set SQL command timeout.
                scmdCommand.CommandTimeout = 30

                ' Add parameters.
                scmdCommand.Parameters.AddWithValue("@ItemID", lngItemID)

                ' Create data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommand)

                    ' Load data into the dataset.
                    sdaDataAdapter.Fill(dsDataSet, "qItem")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbqItem.Fill: Error retrieving data from table ""qItem"": " & _
                ex.Message, ex)

        End Try

    End Sub

End Class
