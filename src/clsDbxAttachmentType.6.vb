#Region " Compiler Options "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region " Namespaces to Import "

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

#End Region

''' -----------------------------------------------------------------------------------
''' Project	 : clsDbxAttachmentType
''' -----------------------------------------------------------------------------------
''' <summary>
''' A series of overload methods to retrieve multiple records or a single record from 
''' table xAttachmentType.
''' </summary>
''' -----------------------------------------------------------------------------------
Partial Friend NotInheritable Class clsDbxAttachmentType

#Disable Warning CA1044 ' Properties should not be write only
#Disable Warning CA1806 ' Do not ignore method results
#Disable Warning UseLogClass01

#Region " Select-type Methods "

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allow row selection from the database with a compound WHERE clause, an 
    ''' ORDER BY clause, and return the records in a strongly typed DataSet.
    ''' </summary> 
    ''' <param name="strOrderBy">
    ''' The desired sort sequence.
    ''' </param> 
    ''' <param name="scConnection">
    ''' Database connection to be used by the query.
    ''' </param> 
    ''' <param name="stTransaction">
    ''' Database transaction within which the query should be executed.
    ''' </param> 
    ''' <param name="aspParams">
    ''' An array of pairs of field names and field values.
    ''' </param> 
    ''' <return>
    ''' Returns a strongly typed DataSet.
    ''' </return>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort( _
                    ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachmentType

        ' A String value gives a LIKE test, so % and _ in the value act as wildcards. Any other
        ' value gives an = test, and that includes Nothing and DBNull because neither is a String.
        ' For example "Inv%" for @AttachmentTypeDescription and 3L for @AttachmentTypeID give
        ' WHERE [AttachmentTypeDescription] LIKE @AttachmentTypeDescription AND [AttachmentTypeID]
        ' = @AttachmentTypeID. Called with no parameters, the array is empty and every row is
        ' returned.
        Try

            ' AddRange puts these same parameter objects into the command's collection. A
            ' SqlParameter can belong to only one parameter collection at a time, so callers pass
            ' new parameter objects for each call rather than ones already added to another
            ' command.
            Dim spParam As SqlParameter
            ' Each entry holds one condition, and the entries are joined with AND. The column name
            ' is the parameter name with every leading and trailing '@' trimmed, so each parameter
            ' must be named after its column. For example "@AttachmentTypeDescription" becomes
            ' [AttachmentTypeDescription] LIKE @AttachmentTypeDescription. A name that does not
            ' match a column passes this loop and fails at the server.
            Dim astrWhere As New List(Of String)
            Dim strSQLCmd As String

            ' Establish SQL Command prototype.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription] " & _
                    "FROM " & _
                        "[xAttachmentType]"

            ' Walk through parameter array.  
            For Each spParam In aspParams

                ' Verify that parameter conforms to convention: @ as leading char in 
                ' parameter name.                 
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is raised inside the Try, so the general Catch below wraps it and adds
                    ' the method label. It fires on the first parameter that breaks the rule,
                    ' before any SQL is sent.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If

                ' Add parameters for missing values but not structure values.
                If TypeOf spParam.Value Is String Then
                    ' Add a "like" parameter.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] LIKE " & spParam.ParameterName)
                Else
                    ' Add an "=" parameter.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' Concatenate individual where clauses together.
            If astrWhere.Count > 0 Then
                ' Concatenate where clauses together as part of select command.
                strSQLCmd &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Verify that the sort sequence holds only column names and directions.
            ValidateOrderBy6(strOrderBy)

            ' Specify the ORDER BY
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLCmd = strSQLCmd & " ORDER BY " & strOrderBy

            ' Open a SqlCommand and automatically close it.
            Using sccCommand As New SqlCommand(strSQLCmd, scConnection, stTransaction)

                ' Set the Timeout to 30 seconds.
                sccCommand.CommandTimeout = 30

                ' Add parameter(s) to command. Note that the AddRange function adds 
                ' the whole parameter array.
                sccCommand.Parameters.AddRange(aspParams)

                ' Open a SqlDataAdapter using that command and automatically close it.
                ' The SqlDataAdapter, named sdaAdapter, contains the SQL command which
                ' returns a SqlDataReader.
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    ' Create an instance of a strongly typed DataSet as the return
                    ' value. Fill it with records returned by the SqlDataAdapter
                    ' sdaAdapter.
                    GetDataSetLikeSort = New clsDsxAttachmentType
                    ' The adapter opens the caller's connection if it is closed and closes it
                    ' again afterwards; a connection that was already open is left open. The
                    ' source table name "xAttachmentType" sends the rows to the data set table of
                    ' that name.
                    sdaAdapter.Fill(GetDataSetLikeSort, "xAttachmentType")

                End Using ' SqlDataAdapter
            End Using ' SqlCommand

        Catch ex As Threading.ThreadAbortException

            ' This Catch stands before the general Catch, so a thread abort keeps its own type
            ' instead of being wrapped in an ApplicationException. Moving it below the general
            ' Catch would change that.
            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.GetDataSet: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allow a single row selection from the database for a specific ID, and 
    ''' return the record in a strongly typed DataSet.
    ''' </summary> 
    ''' <param name="scConnection">
    ''' Database connection to be used by the query.
    ''' </param> 
    ''' <param name="stTransaction">
    ''' Database transaction within which the query should be executed.
    ''' </param> 
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetDataSet( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal lngAttachmentTypeID As Int64) As clsDsxAttachmentType

        ' This filters on the ID alone. An ID with no matching row gives an empty table rather
        ' than an error, so callers check the row count. AddWithValue takes its SQL type from the
        ' Int64 argument, which maps to bigint. The transaction rule is the same as for
        ' GetDataSetLikeSort: pass the connection's pending transaction, or Nothing when none is
        ' pending.
        Try

            Dim strSQLCmd As String

            ' Create the SQL command with parameters.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription]" & _
                        " FROM " & _
                        "[xAttachmentType] " & _
                        "WHERE [AttachmentTypeID] = @AttachmentTypeID"

            ' Open a SqlCommand and automatically close it.
            Using sccCommand As New SqlCommand(strSQLCmd, scConnection, stTransaction)

                ' Set the Timeout to 30 seconds.
                sccCommand.CommandTimeout = 30

                ' Add parameter(s) to command.  Buid the parameter using AddWithValue.
                sccCommand.Parameters.AddWithValue _
                    ("@AttachmentTypeID", lngAttachmentTypeID)

                ' Open a SqlDataAdapter using that command and automatically close it.
                ' The SqlDataAdapter, named sdaAdapter, contains the SQL command which
                ' returns a SqlDataReader.
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    ' Create an instance of a strongly typed DataSet as the return
                    ' value. Fill it with records returned by the SqlDataAdapter
                    ' sdaAdapter.
                    GetDataSet = New clsDsxAttachmentType
                    ' The adapter opens a closed connection for this call and closes it again
                    ' afterwards; an open connection stays open.
                    sdaAdapter.Fill(GetDataSet, "xAttachmentType")

                End Using ' SqlDataAdapter
            End Using ' SqlCommand

        Catch ex As Threading.ThreadAbortException

            ' Kept ahead of the general Catch so an abort is not wrapped.
            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.GetDataSet: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allow a single row selection from the database for a specific ID.
    ''' </summary> 
    ''' <param name="scConnection">
    ''' Database connection to be used by the query.
    ''' </param> 
    ''' <param name="stTransaction">
    ''' Database transaction within which the query should be executed.
    ''' </param>
    ''' <remarks>
    ''' This routine is superfluous, but it is useful for symmetry with the Set
    ''' </remarks>
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetRecord( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal lngAttachmentTypeID As Int64) As clsDsxAttachmentType

        ' This runs the same query with the same parameter as GetDataSet, so for a given ID both
        ' return the same rows. Only the label in the error message differs.
        Try

            Dim strSQLCmd As String

            ' Create the SQL command with parameters.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription]" & _
                        " FROM " & _
                        "[xAttachmentType] " & _
                        "WHERE [AttachmentTypeID] = @AttachmentTypeID"

            ' Open a SqlCommand and automatically close it.
            Using sccCommand As New SqlCommand(strSQLCmd, scConnection, stTransaction)

                ' Set the Timeout to 30 seconds.
                sccCommand.CommandTimeout = 30

                ' Add parameter(s) to command.  Buid the parameter using AddWithValue.
                sccCommand.Parameters.AddWithValue _
                    ("@AttachmentTypeID", lngAttachmentTypeID)

                ' Open a SqlDataAdapter using that command and automatically close it.
                ' The SqlDataAdapter, named sdaAdapter, contains the SQL command which
                ' returns a SqlDataReader.
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    ' Create an instance of a strongly typed DataSet as the return
                    ' value. Fill it with records returned by the SqlDataAdapter
                    ' sdaAdapter.
                    GetRecord = New clsDsxAttachmentType
                    ' An unmatched ID leaves the returned table empty, and no exception is raised.
                    sdaAdapter.Fill(GetRecord, "xAttachmentType")

                End Using ' SqlDataAdapter
            End Using ' SqlCommand

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.GetRecord: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allow a row selection from the database with a simple WHERE clause and
    ''' return the records in a strongly typed DataSet.
    ''' </summary> 
    ''' <param name="scConnection">
    ''' Database connection to be used by the query.
    ''' </param> 
    ''' <param name="stTransaction">
    ''' Database transaction within which the query should be executed.
    ''' </param> 
    ''' <param name="aspParams">
    ''' An array of pairs of field names and field values.
    ''' </param> 
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetRecord( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachmentType

        ' Every parameter gives an = test, String values included, so % and _ are matched as
        ' literal characters, not wildcards. For pattern matching on the same arguments,
        ' GetRecordLike applies LIKE to String values. With no parameters there is no WHERE clause
        ' and every row is returned.
        Try

            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            Dim strSQLCmd As String

            ' Establish SQL Command prototype.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription] " & _
                    "FROM " & _
                        "[xAttachmentType]"

            ' Walk through parameter array.  
            For Each spParam In aspParams

                ' Verify that parameter conforms to convention: @ as leading char in 
                ' parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is wrapped by the general Catch below, so the caller sees it after the
                    ' GetRecord label.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If

                ' Add parameters for missing values but not structure values.
                ' Add an "=" parameter.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)


            Next spParam

            ' Concatenate individual where clauses together.
            If astrWhere.Count > 0 Then
                ' Concatenate where clauses together as part of select command.
                strSQLCmd &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Open a SqlCommand and automatically close it.
            Using sccCommand As New SqlCommand(strSQLCmd, scConnection, stTransaction)

                ' Set the Timeout to 30 seconds.
                sccCommand.CommandTimeout = 30

                ' Add parameter(s) to command. Note that the AddRange function adds 
                ' the whole parameter array.
                sccCommand.Parameters.AddRange(aspParams)

                ' Open a SqlDataAdapter using that command and automatically close it.
                ' The SqlDataAdapter, named sdaAdapter, contains the SQL command which
                ' returns a SqlDataReader.
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    ' Create an instance of a strongly typed DataSet as the return
                    ' value. Fill it with records returned by the SqlDataAdapter
                    ' sdaAdapter.
                    GetRecord = New clsDsxAttachmentType
                    ' The connection and transaction rules are those of GetDataSetLikeSort. The
                    ' adapter opens and closes the connection only when it was closed on entry.
                    sdaAdapter.Fill(GetRecord, "xAttachmentType")

                End Using ' SqlDataAdapter
            End Using ' SqlCommand

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.GetRecord: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allow a row selection from the database with a compound WHERE clause, and 
    ''' return the records in a strongly typed DataSet.
    ''' </summary> 
    ''' <param name="scConnection">
    ''' Database connection to be used by the query.
    ''' </param> 
    ''' <param name="stTransaction">
    ''' Database transaction within which the query should be executed.
    ''' </param> 
    ''' <param name="aspParams">
    ''' An array of pairs of field names and field values.
    ''' </param> 
    ''' -------------------------------------------------------------------------------
    Friend Shared Function GetRecordLike( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachmentType

        ' This builds the same conditions as GetDataSetLikeSort but adds no ORDER BY, so the
        ' server decides the row order. A String value gives LIKE and any other value, Nothing and
        ' DBNull included, gives =. The parameter objects end up in this command's collection and
        ' cannot be added to another collection while they stay there.
        Try

            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            Dim strSQLCmd As String

            ' Establish SQL Command prototype.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription] " & _
                    "FROM " & _
                        "[xAttachmentType]"

            ' Walk through parameter array. 
            For Each spParam In aspParams

                ' Verify that parameter conforms to convention: @ as leading char in 
                ' parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If

                ' Add parameters for missing values but not structure values.
                If TypeOf spParam.Value Is String Then
                    ' Add a "like" parameter.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] LIKE " & spParam.ParameterName)
                Else
                    ' Add an "=" parameter.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' Concatenate individual where clauses together.
            If astrWhere.Count > 0 Then
                ' Concatenate where clauses together as part of select command.
                strSQLCmd &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Open a SqlCommand and automatically close it.
            Using sccCommand As New SqlCommand(strSQLCmd, scConnection, stTransaction)

                ' Set the Timeout to 30 seconds.
                sccCommand.CommandTimeout = 30

                ' Add parameter(s) to command. Note that the AddRange function adds 
                ' the whole parameter array.
                sccCommand.Parameters.AddRange(aspParams)

                ' Open a SqlDataAdapter using that command and automatically close it.
                ' The SqlDataAdapter, named sdaAdapter, contains the SQL command which
                ' returns a SqlDataReader.
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    ' Create an instance of a strongly typed DataSet as the return
                    ' value. Fill it with records returned by the SqlDataAdapter
                    ' sdaAdapter.
                    GetRecordLike = New clsDsxAttachmentType
                    ' The rows go into a new typed data set, so each call returns only this
                    ' query's rows.
                    sdaAdapter.Fill(GetRecordLike, "xAttachmentType")

                End Using ' SqlDataAdapter
            End Using ' SqlCommand

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.GetRecord: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Function

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allows filling a DataSet in calling routine.  Uses the global connection
    ''' string and opens its own connection.  No sort order.
    ''' </summary> 
    ''' <param name="dsDataSet">
    ''' A dataset to receive data.
    ''' </param> 
    ''' -------------------------------------------------------------------------------
    Friend Shared Sub Fill( _
                ByVal dsDataSet As DataSet)

        ' This opens its own connection from g_strConnectionString, so it runs outside any
        ' transaction the caller holds on another connection. With no ORDER BY the server decides
        ' the row order.
        Try

            Dim strSQLCmd As String

            ' Create the SQL command with parameters.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription]" & _
                        " FROM " & _
                        "[xAttachmentType]"

            ' Note that this call starts a connection.
            ' Open a SqlConnection and automatically close it.
            Using scConnection As New SqlConnection(g_strConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Open a SqlCommand and automatically close it.
                Using sccCommand As New SqlCommand(strSQLCmd, scConnection)

                    ' Set the Timeout to 30 seconds.
                    sccCommand.CommandTimeout = 30

                    ' Open a SqlDataAdapter using that command and automatically close 
                    ' it. The SqlDataAdapter, named sdaAdapter, contains the SQL 
                    ' command which returns a SqlDataReader.
                    Using sdaAdapter As New SqlDataAdapter(sccCommand)

                        ' Fill the table dsDataSet with records returned from the
                        ' SqlDataAdapter sdaAdapter.
                        sdaAdapter.Fill(dsDataSet, "xAttachmentType")

                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                ' Close the SqlConnection.
                scConnection.Close()

            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException

            ' Kept ahead of the general Catch so an abort is not wrapped.
            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.Fill: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Sub

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allows filling a DataSet in calling routine.  Uses the global connection
    ''' string and opens its own connection.  Includes ORDER BY clause.
    ''' </summary> 
    ''' <param name="strOrderBy">
    ''' The desired sort sequence.
    ''' </param> 
    ''' -------------------------------------------------------------------------------
    Friend Shared Sub FillSort( _
                ByVal dsDataSet As DataSet, _
                ByVal strOrderBy As String)

        ' The sort sequence is checked before the command text is built and before the connection
        ' opens, so an invalid sequence never reaches the server. Rows are merged into the
        ' caller's data set as in Fill.
        Try

            Dim strSQLCmd As String

            ' Verify that the sort sequence holds only column names and directions.
            ValidateOrderBy6(strOrderBy)

            ' Create the SQL command with parameters.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription]" & _
                        " FROM " & _
                        "[xAttachmentType]" & _
                        If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Open a SqlConnection and automatically close it.
            Using scConnection As New SqlConnection(g_strConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Open a SqlCommand and automatically close it.
                Using sccCommand As New SqlCommand(strSQLCmd, scConnection)

                    ' Set the Timeout to 30 seconds.
                    sccCommand.CommandTimeout = 30

                    ' Open a SqlDataAdapter using that command and automatically close 
                    ' it. The SqlDataAdapter, named sdaAdapter, contains the SQL 
                    ' command which returns a SqlDataReader.
                    Using sdaAdapter As New SqlDataAdapter(sccCommand)

                        ' Fill the table dsDataSet with records returned from the
                        ' SqlDataAdapter sdaAdapter.
                        sdaAdapter.Fill(dsDataSet, "xAttachmentType")

                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                ' Close the SqlConnection.
                scConnection.Close()

            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException

            ' Kept ahead of the general Catch so an abort is not wrapped.
            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.Fill: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Sub

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allows filling a DataSet in calling routine.  Uses the global connection
    ''' string and opens its own connection.  Includes a WHERE clause.
    ''' </summary> 
    ''' <param name="aspParams">
    ''' An array of SqlParameter variables with the field names and values for a
    ''' WHERE clause
    ''' </param>
    ''' -------------------------------------------------------------------------------
    Friend Shared Sub Fill( _
                ByVal dsDataSet As DataSet, _
                ByVal ParamArray aspParams() As SqlParameter)

        ' Every parameter gives an = test, so a String value matches only its exact text and % or
        ' _ are not wildcards. FillLike applies LIKE to String values instead. With no parameters
        ' the whole table is read. The connection is opened here from g_strConnectionString and
        ' closed by the Using block, even when Fill throws.
        Try

            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            Dim strSQLCmd As String

            ' Establish SQL Command prototype.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription]" & _
                        " FROM " & _
                        "[xAttachmentType]"

            ' Walk through parameter array.  
            For Each spParam In aspParams

                ' Verify that parameter conforms to convention: @ as leading char in 
                ' parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The general Catch below wraps this in an ApplicationException. The
                    ' connection has not been opened yet when it is raised.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If

                ' Add parameters for missing values but not structure values.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & spParam.ParameterName)

            Next spParam

            ' Concatenate individual where clauses together.
            If astrWhere.Count > 0 Then
                ' Concatenate where clauses together as part of select command.
                strSQLCmd &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Open a SqlConnection and automatically close it.
            Using scConnection As New SqlConnection(g_strConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Open a SqlCommand and automatically close it.
                Using sccCommand As New SqlCommand(strSQLCmd, scConnection)

                    ' Set the Timeout to 30 seconds.
                    sccCommand.CommandTimeout = 30

                    ' Add parameter(s) to command. Note that the AddRange function 
                    ' adds the whole parameter array.
                    sccCommand.Parameters.AddRange(aspParams)

                    ' Open a SqlDataAdapter using that command and automatically close 
                    ' it. The SqlDataAdapter, named sdaAdapter, contains the SQL 
                    ' command which returns a SqlDataReader.
                    Using sdaAdapter As New SqlDataAdapter(sccCommand)

                        ' Fill the table dsDataSet with records returned from the
                        ' SqlDataAdapter sdaAdapter.
                        sdaAdapter.Fill(dsDataSet, "xAttachmentType")

                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                ' Close the SqlConnection.
                scConnection.Close()

            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException

            ' Kept ahead of the general Catch so an abort is not wrapped.
            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.Fill: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Sub

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allows filling a DataSet in calling routine.  Uses the global connection
    ''' string and opens its own connection.  Includes a WHERE clause and ORDER BY
    ''' clause.
    ''' </summary> 
    ''' <param name="strOrderBy">
    ''' The desired sort sequence.
    ''' </param> 
    ''' <param name="aspParams">
    ''' An array of SqlParameter variables with the field names and values for a
    ''' WHERE clause
    ''' </param>
    ''' -------------------------------------------------------------------------------
    Friend Shared Sub FillSort( _
                ByVal dsDataSet As DataSet, _
                ByVal strOrderBy As String, _
                ByVal ParamArray aspParams() As SqlParameter)

        ' The WHERE clause is built before ORDER BY is appended, because SQL requires WHERE to
        ' come before ORDER BY. Every parameter gives an = test, String values included. The sort
        ' sequence is checked after the parameter names and before the connection opens.
        Try

            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            Dim strSQLCmd As String

            ' Establish SQL Command prototype.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription]" & _
                        " FROM " & _
                        "[xAttachmentType]"

            ' Walk through parameter array.  
            For Each spParam In aspParams

                ' Verify that parameter conforms to convention: @ as leading char in 
                ' parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The general Catch below wraps this before the caller sees it.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If

                ' Add parameters for missing values but not structure values.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & spParam.ParameterName)

            Next spParam

            ' Concatenate individual where clauses together.
            If astrWhere.Count > 0 Then
                ' Concatenate where clauses together as part of select command.
                strSQLCmd &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Verify that the sort sequence holds only column names and directions.
            ValidateOrderBy6(strOrderBy)

            ' Specify the ORDER BY
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLCmd = strSQLCmd & " ORDER BY " & strOrderBy

            ' Open a SqlConnection and automatically close it.
            Using scConnection As New SqlConnection(g_strConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Open a SqlCommand and automatically close it.
                Using sccCommand As New SqlCommand(strSQLCmd, scConnection)

                    ' Set the Timeout to 30 seconds.
                    sccCommand.CommandTimeout = 30

                    ' Add parameter(s) to command. Note that the AddRange function 
                    ' adds the whole parameter array.
                    sccCommand.Parameters.AddRange(aspParams)

                    ' Open a SqlDataAdapter using that command and automatically close 
                    ' it. The SqlDataAdapter, named sdaAdapter, contains the SQL 
                    ' command which returns a SqlDataReader.
                    Using sdaAdapter As New SqlDataAdapter(sccCommand)

                        ' Fill the table dsDataSet with records returned from the
                        ' SqlDataAdapter sdaAdapter.
                        sdaAdapter.Fill(dsDataSet, "xAttachmentType")

                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                ' Close the SqlConnection.
                scConnection.Close()

            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException

            ' Kept ahead of the general Catch so an abort is not wrapped.
            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.Fill: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Sub

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allows filling a DataSet in calling routine.  Uses the global connection
    ''' string and opens its own connection.  Includes an extended WHERE clause that 
    ''' allows "Like" and "=" comparisons.
    ''' </summary> 
    ''' <param name="aspParams">
    ''' An array of SqlParameter variables with the field names and values for a
    ''' WHERE clause
    ''' </param>
    ''' -------------------------------------------------------------------------------
    Friend Shared Sub FillLike( _
                ByVal dsDataSet As DataSet, _
                ByVal ParamArray aspParams() As SqlParameter)

        ' A String value gives LIKE and any other value gives =. For example "%Quote%" for
        ' @AttachmentTypeDescription keeps descriptions containing "Quote". No ORDER BY is added,
        ' so the server decides the row order. Rows are merged into the caller's data set as in
        ' Fill.
        Try

            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            Dim strSQLCmd As String

            ' Establish SQL Command prototype.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription]" & _
                        " FROM " & _
                        "[xAttachmentType]"

            ' Walk through parameter array.  
            For Each spParam In aspParams

                ' Verify that parameter conforms to convention: @ as leading char in 
                ' parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The general Catch below wraps this before the caller sees it.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If

                ' Add parameters for missing values but not structure values.
                If TypeOf spParam.Value Is String Then
                    ' Add a "like" parameter.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] LIKE " & spParam.ParameterName)
                Else
                    ' Add an "=" parameter.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' Concatenate individual where clauses together.
            If astrWhere.Count > 0 Then
                ' Concatenate where clauses together as part of select command.
                strSQLCmd &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Open a SqlConnection and automatically close it.
            Using scConnection As New SqlConnection(g_strConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Open a SqlCommand and automatically close it.
                Using sccCommand As New SqlCommand(strSQLCmd, scConnection)

                    ' Set the Timeout to 30 seconds.
                    sccCommand.CommandTimeout = 30

                    ' Add parameter(s) to command. Note that the AddRange function 
                    ' adds the whole parameter array.
                    sccCommand.Parameters.AddRange(aspParams)

                    ' Open a SqlDataAdapter using that command and automatically close 
                    ' it. The SqlDataAdapter, named sdaAdapter, contains the SQL 
                    ' command which returns a SqlDataReader.
                    Using sdaAdapter As New SqlDataAdapter(sccCommand)

                        ' Fill the table dsDataSet with records returned from the
                        ' SqlDataAdapter sdaAdapter.
                        sdaAdapter.Fill(dsDataSet, "xAttachmentType")

                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                ' Close the SqlConnection.
                scConnection.Close()

            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException

            ' Kept ahead of the general Catch so an abort is not wrapped.
            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.Fill: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Sub

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allows filling a DataSet in calling routine.  Uses the global connection
    ''' string and opens its own connection.  Includes an extended WHERE clause that
    ''' allows "Like" and "=" comparisons, plus an ORDER BY clause.
    ''' </summary> 
    ''' <param name="strOrderBy">
    ''' The desired sort sequence.
    ''' </param> 
    ''' <param name="aspParams">
    ''' An array of SqlParameter variables with the field names and values for a
    ''' WHERE clause
    ''' </param>
    ''' -------------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort( _
                ByVal dsDataSet As DataSet, _
                ByVal strOrderBy As String, _
                ByVal ParamArray aspParams() As SqlParameter)

        ' This is FillLike with ORDER BY appended after the WHERE clause. The sort sequence is
        ' checked only after every parameter name has passed, and before the connection opens.
        Try

            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            Dim strSQLCmd As String

            ' Establish SQL Command prototype.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription]" & _
                        " FROM " & _
                        "[xAttachmentType]"

            ' Walk through parameter array.  
            For Each spParam In aspParams

                ' Verify that parameter conforms to convention: @ as leading char in 
                ' parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The general Catch below wraps this before the caller sees it.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If

                ' Add parameters for missing values but not structure values.
                If TypeOf spParam.Value Is String Then
                    ' Add a "like" parameter.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] LIKE " & spParam.ParameterName)
                Else
                    ' Add an "=" parameter.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' Concatenate individual where clauses together.
            If astrWhere.Count > 0 Then
                ' Concatenate where clauses together as part of select command.
                strSQLCmd &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Verify that the sort sequence holds only column names and directions.
            ValidateOrderBy6(strOrderBy)

            ' Specify the ORDER BY
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLCmd = strSQLCmd & " ORDER BY " & strOrderBy

            ' Open a SqlConnection and automatically close it.
            Using scConnection As New SqlConnection(g_strConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Open a SqlCommand and automatically close it.
                Using sccCommand As New SqlCommand(strSQLCmd, scConnection)

                    ' Set the Timeout to 30 seconds.
                    sccCommand.CommandTimeout = 30

                    ' Add parameter(s) to command. Note that the AddRange function 
                    ' adds the whole parameter array.
                    sccCommand.Parameters.AddRange(aspParams)

                    ' Open a SqlDataAdapter using that command and automatically close 
                    ' it. The SqlDataAdapter, named sdaAdapter, contains the SQL 
                    ' command which returns a SqlDataReader.
                    Using sdaAdapter As New SqlDataAdapter(sccCommand)

                        ' Fill the table dsDataSet with records returned from the
                        ' SqlDataAdapter sdaAdapter.
                        sdaAdapter.Fill(dsDataSet, "xAttachmentType")

                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                ' Close the SqlConnection.
                scConnection.Close()

            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException

            ' Kept ahead of the general Catch so an abort is not wrapped.
            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.Fill: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Sub

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allows filling a DataSet in calling routine.  Uses the global connection
    ''' string and opens its own connection. Includes a static WHERE clause.
    ''' </summary> 
    ''' <param name="lngAttachmentTypeID">
    ''' The unique ID for the desired attachment type.
    ''' </param>
    ''' -------------------------------------------------------------------------------
    Friend Shared Sub Fill( _
                ByVal dsDataSet As DataSet, _
                ByVal lngAttachmentTypeID As Int64)

        ' This filters on the ID alone, passed as a bigint by AddWithValue. An ID with no row adds
        ' nothing to the caller's table and raises no error. It uses its own connection from
        ' g_strConnectionString.
        Try

            Dim strSQLCmd As String

            ' Create the SQL command with parameters.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription]" & _
                        " FROM " & _
                        "[xAttachmentType] " & _
                        "WHERE [AttachmentTypeID] = @AttachmentTypeID"

            ' Open a SqlConnection and automatically close it.
            Using scConnection As New SqlConnection(g_strConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Open a SqlCommand and automatically close it.
                Using sccCommand As New SqlCommand(strSQLCmd, scConnection)

                    ' Set the Timeout to 30 seconds.
                    sccCommand.CommandTimeout = 30

                    ' Add parameter(s) to command.  Buid the parameter using 
                    ' AddWithValue.
                    sccCommand.Parameters.AddWithValue _
                        ("@AttachmentTypeID", lngAttachmentTypeID)

                    ' Open a SqlDataAdapter using that command and automatically close 
                    ' it. The SqlDataAdapter, named sdaAdapter, contains the SQL 
                    ' command which returns a SqlDataReader.
                    Using sdaAdapter As New SqlDataAdapter(sccCommand)

                        ' Fill the table dsDataSet with records returned from the
                        ' SqlDataAdapter sdaAdapter.
                        sdaAdapter.Fill(dsDataSet, "xAttachmentType")

                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                ' Close the SqlConnection.
                scConnection.Close()

            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException

            ' Kept ahead of the general Catch so an abort is not wrapped.
            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.Fill: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Sub

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allows filling a DataSet in calling routine.  Uses the global connection
    ''' string and opens its own connection. Includes a static WHERE clause and an
    ''' ORDER BY clause.
    ''' </summary> 
    ''' <param name="lngAttachmentTypeID">
    ''' The unique ID for the desired attachment type.
    ''' </param>
    ''' <param name="strOrderBy">
    ''' The desired sort sequence.
    ''' </param>
    ''' -------------------------------------------------------------------------------
    Friend Shared Sub FillSort( _
                ByVal dsDataSet As DataSet, _
                ByVal strOrderBy As String, _
                ByVal lngAttachmentTypeID As Int64)

        ' The sort sequence is checked before the text is built. ORDER BY orders only the rows
        ' that match the ID. Note the argument order: the sort sequence comes before the ID.
        Try

            Dim strSQLCmd As String

            ' Verify that the sort sequence holds only column names and directions.
            ValidateOrderBy6(strOrderBy)

            ' Create the SQL command with parameters.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription]" & _
                        " FROM " & _
                        "[xAttachmentType] " & _
                        "WHERE [AttachmentTypeID] = @AttachmentTypeID" & _
                        If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Open a SqlConnection and automatically close it.
            Using scConnection As New SqlConnection(g_strConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Open a SqlCommand and automatically close it.
                Using sccCommand As New SqlCommand(strSQLCmd, scConnection)

                    ' Set the Timeout to 30 seconds.
                    sccCommand.CommandTimeout = 30

                    ' Add parameter(s) to command.  Buid the parameter using 
                    ' AddWithValue.
                    sccCommand.Parameters.AddWithValue _
                        ("@AttachmentTypeID", lngAttachmentTypeID)

                    ' Open a SqlDataAdapter using that command and automatically close 
                    ' it. The SqlDataAdapter, named sdaAdapter, contains the SQL 
                    ' command which returns a SqlDataReader.
                    Using sdaAdapter As New SqlDataAdapter(sccCommand)

                        ' Fill the table dsDataSet with records returned from the
                        ' SqlDataAdapter sdaAdapter.
                        sdaAdapter.Fill(dsDataSet, "xAttachmentType")

                    End Using ' SqlDataAdapter
                End Using ' SqlCommand

                ' Close the SqlConnection.
                scConnection.Close()

            End Using ' SqlConnection

        Catch ex As Threading.ThreadAbortException

            ' Kept ahead of the general Catch so an abort is not wrapped.
            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.Fill: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Select-type Methods with SqlConnection "

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allows filling a DataSet in calling routine with an existing SqlConnection. 
    ''' </summary> 
    ''' <param name="dsDataSet">
    ''' A dataset to receive data.
    ''' </param> 
    ''' <param name="scConnection">
    ''' Database connection to be used by the query.
    ''' </param> 
    ''' -------------------------------------------------------------------------------
    Friend Shared Sub Fill( _
                ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlConnection)

        ' The adapter opens the caller's connection if it is closed and closes it afterwards, and
        ' leaves an open connection open. No transaction is set on the command, so the connection
        ' must not have a pending local transaction. Without ORDER BY the server decides the row
        ' order.
        Try

            Dim strSQLCmd As String

            ' Create the SQL command with parameters.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription]" & _
                        " FROM " & _
                        "[xAttachmentType]"

            ' Open a SqlCommand and automatically close it.
            Using sccCommand As New SqlCommand(strSQLCmd, scConnection)

                ' Set the Timeout to 30 seconds.
                sccCommand.CommandTimeout = 30

                ' Open a SqlDataAdapter using that command and automatically close it.
                ' The SqlDataAdapter, named sdaAdapter, contains the SQL command which
                ' returns a SqlDataReader.
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    ' Fill the table dsDataSet with records returned from the
                    ' SqlDataAdapter sdaAdapter.
                    sdaAdapter.Fill(dsDataSet, "xAttachmentType")

                End Using ' SqlDataAdapter
            End Using ' SqlCommand

        Catch ex As Threading.ThreadAbortException

            ' Kept ahead of the general Catch so an abort is not wrapped.
            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.Fill: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Sub

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allows filling a DataSet in calling routine.  Includes ORDER BY clause.
    ''' </summary> 
    ''' <param name="strOrderBy">
    ''' The desired sort sequence.
    ''' </param> 
    ''' <param name="scConnection">
    ''' Database connection to be used by the query.
    ''' </param> 
    ''' -------------------------------------------------------------------------------
    Friend Shared Sub FillSort( _
                ByVal dsDataSet As DataSet, _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection)

        ' Validation runs before the command text is built. The connection rules are those of the
        ' Fill overload that takes a SqlConnection: open or closed is accepted, but no pending
        ' local transaction, because the command carries none.
        Try

            Dim strSQLCmd As String

            ' Verify that the sort sequence holds only column names and directions.
            ValidateOrderBy6(strOrderBy)

            ' Create the SQL command with parameters.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription]" & _
                        " FROM " & _
                        "[xAttachmentType]" & _
                        If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            ' Open a SqlCommand and automatically close it.
            Using sccCommand As New SqlCommand(strSQLCmd, scConnection)

                ' Set the Timeout to 30 seconds.
                sccCommand.CommandTimeout = 30

                ' Open a SqlDataAdapter using that command and automatically close it.
                ' The SqlDataAdapter, named sdaAdapter, contains the SQL command which
                ' returns a SqlDataReader.
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    ' Fill the table dsDataSet with records returned from the
                    ' SqlDataAdapter sdaAdapter.
                    sdaAdapter.Fill(dsDataSet, "xAttachmentType")

                End Using ' SqlDataAdapter
            End Using ' SqlCommand

        Catch ex As Threading.ThreadAbortException

            ' Kept ahead of the general Catch so an abort is not wrapped.
            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.Fill: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Sub

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allows filling a DataSet in calling routine with an existing SqlConnection and
    ''' with an WHERE clause.
    ''' </summary> 
    ''' <param name="scConnection">
    ''' Database connection to be used by the query.
    ''' </param> 
    ''' <param name="aspParams">
    ''' An array of SqlParameter variables with the field names and values for a
    ''' WHERE clause
    ''' </param>
    ''' -------------------------------------------------------------------------------
    Friend Shared Sub Fill( _
                ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter)

        ' Every parameter gives an = test, String values included. The command carries no
        ' transaction, so the connection must not have a pending local transaction. With no
        ' parameters every row is read.
        Try

            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            Dim strSQLCmd As String

            ' Establish SQL Command prototype.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription]" & _
                        " FROM " & _
                        "[xAttachmentType]"

            ' Walk through parameter array.  
            For Each spParam In aspParams

                ' Verify that parameter conforms to convention: @ as leading char in 
                ' parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The general Catch below wraps this before the caller sees it.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If

                ' Add parameters for missing values but not structure values.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & spParam.ParameterName)

            Next spParam

            ' Concatenate individual where clauses together.
            If astrWhere.Count > 0 Then
                ' Concatenate where clauses together as part of select command.
                strSQLCmd &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Open a SqlCommand and automatically close it.
            Using sccCommand As New SqlCommand(strSQLCmd, scConnection)

                ' Set the Timeout to 30 seconds.
                sccCommand.CommandTimeout = 30

                ' Add parameter(s) to command. Note that the AddRange function adds 
                ' the whole parameter array.
                sccCommand.Parameters.AddRange(aspParams)

                ' Open a SqlDataAdapter using that command and automatically close it.
                ' The SqlDataAdapter, named sdaAdapter, contains the SQL command which
                ' returns a SqlDataReader.
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    ' Fill the table dsDataSet with records returned from the
                    ' SqlDataAdapter sdaAdapter.
                    sdaAdapter.Fill(dsDataSet, "xAttachmentType")

                End Using ' SqlDataAdapter
            End Using ' SqlCommand

        Catch ex As Threading.ThreadAbortException

            ' Kept ahead of the general Catch so an abort is not wrapped.
            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.Fill: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Sub

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Allows filling a DataSet in calling routine with an existing SqlConnection and
    ''' with an WHERE clause and ORDER BY clause.
    ''' </summary> 
    ''' <param name="strOrderBy">
    ''' The desired sort sequence.
    ''' </param> 
    ''' <param name="scConnection">
    ''' Database connection to be used by the query.
    ''' </param> 
    ''' <param name="aspParams">
    ''' An array of SqlParameter variables with the field names and values for a
    ''' WHERE clause
    ''' </param>
    ''' -------------------------------------------------------------------------------
    Friend Shared Sub FillSort( _
                ByVal dsDataSet As DataSet, _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter)

        ' The WHERE clause is built from the parameters first, then the sort sequence is checked
        ' and ORDER BY is appended last. Every parameter gives an = test. The connection must not
        ' have a pending local transaction.
        Try

            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            Dim strSQLCmd As String

            ' Establish SQL Command prototype.
            strSQLCmd = "SELECT " & _
                        "[AttachmentTypeID], " & _
                        "[AttachmentTypeDescription]" & _
                        " FROM " & _
                        "[xAttachmentType]"

            ' Walk through parameter array.  
            For Each spParam In aspParams

                ' Verify that parameter conforms to convention: @ as leading char in 
                ' parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The general Catch below wraps this before the caller sees it.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If

                ' Add parameters for missing values but not structure values.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & spParam.ParameterName)

            Next spParam

            ' Concatenate individual where clauses together.
            If astrWhere.Count > 0 Then
                ' Concatenate where clauses together as part of select command.
                strSQLCmd &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Verify that the sort sequence holds only column names and directions.
            ValidateOrderBy6(strOrderBy)

            ' Specify the ORDER BY
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLCmd = strSQLCmd & " ORDER BY " & strOrderBy

            ' Open a SqlCommand and automatically close it.
            Using sccCommand As New SqlCommand(strSQLCmd, scConnection)

                ' Set the Timeout to 30 seconds.
                sccCommand.CommandTimeout = 30

                ' Add parameter(s) to command. Note that the AddRange function adds 
                ' the whole parameter array.
                sccCommand.Parameters.AddRange(aspParams)

                ' Open a SqlDataAdapter using that command and automatically close it.
                ' The SqlDataAdapter, named sdaAdapter, contains the SQL command which
                ' returns a SqlDataReader.
                Using sdaAdapter As New SqlDataAdapter(sccCommand)

                    ' Fill the table dsDataSet with records returned from the
                    ' SqlDataAdapter sdaAdapter.
                    sdaAdapter.Fill(dsDataSet, "xAttachmentType")

                End Using ' SqlDataAdapter
            End Using ' SqlCommand

        Catch ex As Threading.ThreadAbortException

            ' Kept ahead of the general Catch so an abort is not wrapped.
            Throw

        Catch ex As Exception
            ' Rethrow exception with additional information.
            Throw New ApplicationException _
                ("clsDbxAttachmentType.Fill: " & _
                 "Error retrieving data from table ""xAttachmentType"": " & _
                 ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Helpers "

    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Rejects a sort sequence that is anything other than a comma-separated list of
    ''' column names, each optionally followed by ASC or DESC.
    ''' </summary> 
    ''' <param name="strOrderBy">
    ''' The desired sort sequence.
    ''' </param> 
    ''' -------------------------------------------------------------------------------
    Private Shared Sub ValidateOrderBy6(ByVal strOrderBy As String)

        ' Nothing and an empty string return here without any pattern check.
        If String.IsNullOrEmpty(strOrderBy) Then Return

        ' The pattern is anchored at both ends, so the whole string must match. It accepts a
        ' comma-separated list of names, each name either a bare word or a bracketed part,
        ' optionally joined by dots, and each optionally followed by ASC or DESC in any letter
        ' case. Spaces are allowed around commas and at either end. For example
        ' "AttachmentTypeDescription desc, [AttachmentTypeID]" and
        ' "xAttachmentType.AttachmentTypeID ASC" pass. A semicolon, a parenthesis or a quote
        ' outside brackets makes the string fail, and so does a trailing comma. A bracketed part
        ' may hold any character except a closing bracket, spaces included.
        If Not Regex.IsMatch(strOrderBy, _
                "^\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?" & _
                "(\s*,\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?)*\s*$", _
                RegexOptions.IgnoreCase) Then
            ' The callers invoke this inside their Try blocks, so their general Catch wraps this
            ' exception in a second ApplicationException. The caller sees the method label, the
            ' table text and then this message. It is raised before the command is built, so no
            ' connection is opened and no SQL is sent.
            Throw New ApplicationException("Invalid sort sequence: " & strOrderBy)
        End If

    End Sub

#End Region

#Enable Warning CA1044 ' Properties should not be write only
#Enable Warning CA1806 ' Do not ignore method results
#Enable Warning UseLogClass01

End Class
