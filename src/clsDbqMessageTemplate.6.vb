Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqMessageTemplate

    ''' <summary>
    '''   Reads records from the qMessageTemplate database table and returns them via a strongly typed DataSet.
    ''' </summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause text - sort specification</param>
    ''' <param name="scConnection">An open database connection to read the data with.</param>
    ''' <param name="stTransaction">An optional database transaction to read the data with. This parameter can be given as Nothing (VB.NET) or null (C#) to not use a transaction.</param>
    ''' <returns>A strongly-typed DataSet containing the requested data.</returns>
    ''' <remarks>
    '''   <para>
    '''     The DataSet contains a single DataTable named "qMessageTemplate" with the following structure:
    '''   </para>
    '''   <list type="table">
    '''     <listheader>
    '''       <term>Column Name</term>
    '''       <description>Column Type [ this is a sample column for illustration only, see XML schema within DataSet for full details ]</description>
    '''     </listheader>
    '''     <item>
    '''       <term>MessageTemplateID</term>
    '''       <description>Int32</description>
    '''     </item>
    '''     <item>
    '''       <term>Name</term>
    '''       <description>String [ optional ]</description>
    '''     </item>
    '''     <item>
    '''       <term>Message</term>
    '''       <description>String</description>
    '''     </item>
    '''     <item>
    '''       <term>MessageTypeID</term>
    '''       <description>Int32</description>
    '''     </item>
    '''   </list>
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction _
        ) As clsDsqMessageTemplate
        ' Returns every row in the order given by strOrderBy. The spec is validated by
        ' BuildOrderBy, so Nothing or "" throws rather than returning unsorted rows.
        Try
            ' BuildOrderBy runs inside the Try, so an invalid sort spec reaches the caller as
            ' ApplicationException, not ArgumentException.
            Dim strSelectCmd As String = _
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate] " & _
                "ORDER BY " & BuildOrderBy(strOrderBy)
            ' stTransaction must be Nothing or belong to scConnection. SqlCommand refuses to
            ' execute with a transaction from another connection or one already completed.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daTableAccess As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsqMessageTemplate
                    ' SqlDataAdapter.Fill opens a closed connection itself and closes it again
                    ' afterwards. An already open connection is left open.
                    daTableAccess.Fill(dsDataSet, "qMessageTemplate")
                    Return dsDataSet
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " + excError.Message, excError)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    '''   Reads records from the qMessageTemplate database table and returns them via a strongly typed DataSet.
    ''' </summary>
    ''' <param name="scConnection">An open database connection to read the data with.</param>
    ''' <param name="stTransaction">An optional database transaction to read the data with. This parameter can be given as Nothing (VB.NET) or null (C#) to not use a transaction.</param>
    ''' <param name="aspParams">An array of SqlParameter objects, one for each column to filter on. See Remarks for details.</param>
    ''' <returns>A strongly-typed DataSet containing the requested data.</returns>
    ''' <remarks>
    '''   <para>
    '''     The DataSet contains a single DataTable named "qMessageTemplate" with the following structure:
    '''   </para>
    '''   <list type="table">
    '''     <listheader>
    '''       <term>Column Name</term>
    '''       <description>Column Type [ this is a sample column for illustration only, see XML schema within DataSet for full details ]</description>
    '''     </listheader>
    '''     <item>
    '''       <term>MessageTemplateID</term>
    '''       <description>Int32</description>
    '''     </item>
    '''     <item>
    '''       <term>Name</term>
    '''       <description>String [ optional ]</description>
    '''     </item>
    '''     <item>
    '''       <term>Message</term>
    '''       <description>String</description>
    '''     </item>
    '''     <item>
    '''       <term>MessageTypeID</term>
    '''       <description>Int32</description>
    '''     </item>
    '''   </list>
    '''   <para>
    '''     The values in the <paramref name="aspParams"/> array will be used to select only rows that 
    '''     have specified values for the given columns.  For example,
    '''     to filter on the Ticker value, the caller would construct a function call like this:
    '''   </para>
    '''   <para>
    '''     <c>
    '''       Dim dsData as dsqStock = GetDataSet( scMyConnection, stMyTransaction, New SqlParameter() { New SqlParameter( "@Ticker", "XCV" ) } )
    '''     </c>
    '''   </para>
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDsqMessageTemplate
        ' Filters by exact match, with the column taken from each parameter name: "@Name" gives
        ' "[Name] = @Name". An empty parameter list adds no WHERE, so every row is returned. A new
        ' dataset is returned each call. The connection and transaction remain the caller's to
        ' open, commit and close.
        Try
            Dim lstWhere As New List(Of String)
            Dim prmParameter As SqlParameter
            Dim strSelectCmd As String
            strSelectCmd = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each prmParameter In aspParams
                ' The column is derived from the parameter name, so a name without '@' is refused
                ' before any SQL is sent. A Nothing element fails on this line with
                ' NullReferenceException, which the catch below wraps.
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
                End If
                ' Trim removes every leading and trailing '@', so "@@Name" also maps to [Name].
                ' The rest of the parameter name must be spelled as the column is.
                lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy every parameter. For
                ' example, "@MessageTypeID" and "@Name" give "WHERE [MessageTypeID] =
                ' @MessageTypeID AND [Name] = @Name".
                strSelectCmd = strSelectCmd & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, scConnection, stTransaction)
                ' A query running past 30 seconds raises a timeout SqlException, which reaches the
                ' caller as ApplicationException.
                cmdSelect.CommandTimeout = 30
                ' AddRange attaches these very parameter objects to the command. ADO.NET rejects a
                ' SqlParameter already held by another command's collection, so passing the same
                ' objects to a later call fails.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTableAccess As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsqMessageTemplate
                    daTableAccess.Fill(dsDataSet, "qMessageTemplate")
                    Return dsDataSet
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unwrapped. This catch must stay above the general
            ' one, which would otherwise wrap it.
            Throw
        Catch excError As System.Exception
            ' Every other failure, including SQL errors, timeouts and bad parameter names, becomes
            ' an ApplicationException carrying the original as InnerException.
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " + excError.Message, excError)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    '''   Reads records from the qMessageTemplate database table and returns them via a strongly typed DataSet.
    ''' </summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause text - sort specification</param>
    ''' <param name="scConnection">An open database connection to read the data with.</param>
    ''' <param name="stTransaction">An optional database transaction to read the data with. This parameter can be given as Nothing (VB.NET) or null (C#) to not use a transaction.</param>
    ''' <param name="aspParams">An array of SqlParameter objects, one for each column to filter on. See Remarks for details.</param>
    ''' <returns>A strongly-typed DataSet containing the requested data.</returns>
    ''' <remarks>
    '''   <para>
    '''     The DataSet contains a single DataTable named "qMessageTemplate" with the following structure:
    '''   </para>
    '''   <list type="table">
    '''     <listheader>
    '''       <term>Column Name</term>
    '''       <description>Column Type [ this is a sample column for illustration only, see XML schema within DataSet for full details ]</description>
    '''     </listheader>
    '''     <item>
    '''       <term>MessageTemplateID</term>
    '''       <description>Int32</description>
    '''     </item>
    '''     <item>
    '''       <term>Name</term>
    '''       <description>String [ optional ]</description>
    '''     </item>
    '''     <item>
    '''       <term>Message</term>
    '''       <description>String</description>
    '''     </item>
    '''     <item>
    '''       <term>MessageTypeID</term>
    '''       <description>Int32</description>
    '''     </item>
    '''   </list>
    '''   <para>
    '''		The values in the <paramref name="aspParams"/> array will be used to select only rows that 
    '''     have specified values for the given columns.  For example,
    '''     to filter on the Ticker value, the caller would construct a function call like this:
    '''	  </para>
    '''   <para>
    '''			<c>
    '''				Dim dsData as dsqStock = GetDataSet( scMyConnection, stMyTransaction, New SqlParameter() { New SqlParameter( "@Ticker", "XCV" ) } )
    '''			</c>
    '''   </para>
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDsqMessageTemplate
        ' Exact-match filter as in GetDataSet, plus a validated sort. With no parameters, every
        ' row is returned, sorted.
        Try
            Dim lstWhere As New List(Of String)
            Dim prmParameter As SqlParameter
            Dim strSelectCmd As String
            strSelectCmd = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each prmParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
                End If
                lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSelectCmd = strSelectCmd & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' ORDER BY has to follow WHERE in SQL, so it is appended only after the filter text is
            ' complete.
            strSelectCmd = strSelectCmd & " ORDER BY " & BuildOrderBy(strOrderBy)
            Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTableAccess As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsqMessageTemplate
                    daTableAccess.Fill(dsDataSet, "qMessageTemplate")
                    Return dsDataSet
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " + excError.Message, excError)
        End Try
        Return Nothing
    End Function


    ''' <summary>
    '''   Reads records from the qMessageTemplate database table and returns them via a strongly typed DataSet.
    ''' </summary>
    ''' <param name="scConnection">An open database connection to read the data with.</param>
    ''' <param name="stTransaction">An optional database transaction to read the data with. This parameter can be given as Nothing (VB.NET) or null (C#) to not use a transaction.</param>
    ''' <param name="aspParams">An array of SqlParameter objects, one for each column to filter on. See Remarks for details.</param>
    ''' <returns>A strongly-typed DataSet containing the requested data.</returns>
    ''' <remarks>
    '''   <para>
    '''     The DataSet contains a single DataTable named "qMessageTemplate" with the following structure:
    '''   </para>
    '''   <list type="table">
    '''     <listheader>
    '''       <term>Column Name</term>
    '''       <description>Column Type [ this is a sample column for illustration only, see XML schema within DataSet for full details ]</description>
    '''     </listheader>
    '''     <item>
    '''       <term>MessageTemplateID</term>
    '''       <description>Int32</description>
    '''     </item>
    '''     <item>
    '''       <term>Name</term>
    '''       <description>String [ optional ]</description>
    '''     </item>
    '''     <item>
    '''       <term>Message</term>
    '''       <description>String</description>
    '''     </item>
    '''     <item>
    '''       <term>MessageTypeID</term>
    '''       <description>Int32</description>
    '''     </item>
    '''   </list>
    '''   <para>
    '''     The values in the <paramref name="aspParams"/> array will be used to select rows that have
    '''     matching values in the table.  For example,
    '''     to filter on the Ticker value, the caller would construct a function call like this:
    '''	  </para>
    '''   <para>
    '''			<c>
    '''				Dim dsData as dsqStock = GetDataSetLike( scMyConnection, stMyTransaction, New SqlParameter() { New SqlParameter( "@Ticker", "XC%" ) } )
    '''			</c>
    '''   </para>
    '''   <para>
    '''     If the value to filter on is a string value, this function will do a fuzzy match using the 
    '''     SQL "LIKE" syntax.  For other data types, only exact matches will be returned.
    '''   </para>
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDsqMessageTemplate
        ' Like GetDataSet, except that String values are matched with LIKE. An empty parameter
        ' list returns every row.
        Try
            Dim lstWhere As New List(Of String)
            Dim prmParameter As SqlParameter
            Dim strSelectCmd As String
            strSelectCmd = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each prmParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
                End If
                ' Only a String value gets LIKE, so % and _ inside it act as wildcards. "XC%"
                ' matches every value starting with XC, and a string with no wildcard behaves as
                ' an exact match. Numbers, DBNull and Nothing are not String, so they take the =
                ' branch.
                If TypeOf prmParameter.Value Is String Then
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParameter.ParameterName)
                Else
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSelectCmd = strSelectCmd & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTableAccess As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsqMessageTemplate
                    daTableAccess.Fill(dsDataSet, "qMessageTemplate")
                    Return dsDataSet
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " + excError.Message, excError)
        End Try
        Return Nothing
    End Function


    ''' <summary>
    '''   Reads records from the qMessageTemplate database table and returns them via a strongly typed DataSet.
    ''' </summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause text - sort specification</param>
    ''' <param name="scConnection">An open database connection to read the data with.</param>
    ''' <param name="stTransaction">An optional database transaction to read the data with. This parameter can be given as Nothing (VB.NET) or null (C#) to not use a transaction.</param>
    ''' <param name="aspParams">An array of SqlParameter objects, one for each column to filter on. See Remarks for details.</param>
    ''' <returns>A strongly-typed DataSet containing the requested data.</returns>
    ''' <remarks>
    '''   <para>
    '''     The DataSet contains a single DataTable named "qMessageTemplate" with the following structure:
    '''   </para>
    '''   <list type="table">
    '''     <listheader>
    '''       <term>Column Name</term>
    '''       <description>Column Type [ this is a sample column for illustration only, see XML schema within DataSet for full details ]</description>
    '''     </listheader>
    '''     <item>
    '''       <term>MessageTemplateID</term>
    '''       <description>Int32</description>
    '''     </item>
    '''     <item>
    '''       <term>Name</term>
    '''       <description>String [ optional ]</description>
    '''     </item>
    '''     <item>
    '''       <term>Message</term>
    '''       <description>String</description>
    '''     </item>
    '''     <item>
    '''       <term>MessageTypeID</term>
    '''       <description>Int32</description>
    '''     </item>
    '''   </list>
    '''   <para>
    '''     The values in the <paramref name="aspParams"/> array will be used to select rows that have
    '''     matching values in the table.  For example,
    '''     to filter on the Ticker value, the caller would construct a function call like this:
    '''	  </para>
    '''   <para>
    '''			<c>
    '''				Dim dsData as dsqStock = GetDataSetLike( scMyConnection, stMyTransaction, New SqlParameter() { New SqlParameter( "@Ticker", "XC%" ) } )
    '''			</c>
    '''   </para>
    '''   <para>
    '''     If the value to filter on is a string value, this function will do a fuzzy match using the 
    '''     SQL "LIKE" syntax.  For other data types, only exact matches will be returned.
    '''   </para>
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDsqMessageTemplate
        ' LIKE filtering as in GetDataSetLike, followed by a sort checked by BuildOrderBy.
        Try
            Dim lstWhere As New List(Of String)
            Dim prmParameter As SqlParameter
            Dim strSelectCmd As String
            strSelectCmd = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each prmParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
                End If
                ' Only a String value gets LIKE, so % and _ in it are wildcards. Every other
                ' value, including DBNull, is compared with =.
                If TypeOf prmParameter.Value Is String Then
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParameter.ParameterName)
                Else
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSelectCmd = strSelectCmd & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' ORDER BY is appended after the WHERE text, as SQL requires.
            strSelectCmd = strSelectCmd & " ORDER BY " & BuildOrderBy(strOrderBy)
            Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTableAccess As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsqMessageTemplate
                    daTableAccess.Fill(dsDataSet, "qMessageTemplate")
                    Return dsDataSet
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " + excError.Message, excError)
        End Try
        Return Nothing
    End Function


    ''' <summary>
    '''   Reads records from the qMessageTemplate database table and returns them via a strongly typed DataSet.
    ''' </summary>
    ''' <param name="scConnection">An open database connection to read the data with.</param>
    ''' <param name="stTransaction">An optional database transaction to read the data with. This parameter can be given as Nothing (VB.NET) or null (C#) to not use a transaction.</param>
    ''' <param name="intMessageTemplateID">The value to filter the <c>MessageTemplateID</c> column on.</param>
    ''' <returns>A strongly-typed DataSet containing the requested data.</returns>
    ''' <remarks>
    '''   <para>
    '''     The DataSet contains a single DataTable named "qMessageTemplate" with the following structure:
    '''   </para>
    '''   <list type="table">
    '''     <listheader>
    '''       <term>Column Name</term>
    '''       <description>Column Type [ this is a sample column for illustration only, see XML schema within DataSet for full details ]</description>
    '''     </listheader>
    '''     <item>
    '''       <term>MessageTemplateID</term>
    '''       <description>Int32</description>
    '''     </item>
    '''     <item>
    '''       <term>Name</term>
    '''       <description>String [ optional ]</description>
    '''     </item>
    '''     <item>
    '''       <term>Message</term>
    '''       <description>String</description>
    '''     </item>
    '''     <item>
    '''       <term>MessageTypeID</term>
    '''       <description>Int32</description>
    '''     </item>
    '''   </list>
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal intMessageTemplateID As System.Int32 _
        ) As clsDsqMessageTemplate
        ' An id with no row gives a dataset with an empty table, not Nothing and not an error.
        Try
            Dim strSelectCmd As String = _
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate] " & _
                "WHERE [MessageTemplateID] = @MessageTemplateID"
            Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' An Int32 value makes AddWithValue send the parameter as SQL int.
                cmdSelect.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)
                Using daTableAccess As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsqMessageTemplate
                    daTableAccess.Fill(dsDataSet, "qMessageTemplate")
                    Return dsDataSet
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetDataSet: Error retrieving data from table ""qMessageTemplate"": " + excError.Message, excError)
        End Try
        Return Nothing
    End Function


	''' <summary>
	'''   Read a record from the qMessageTemplate database table and return its values via a strongly typed DataSet.
	''' </summary>
	''' <param name="scConnection">An open database connection to read the data with.</param>
	''' <param name="stTransaction">An optional database transaction to read the data with. This parameter can be given as Nothing (VB.NET) or null (C#) to not use a transaction.</param>
	''' <param name="intMessageTemplateID">The value to filter the <c>MessageTemplateID</c> column on.</param>
	''' <returns>A strongly-typed DataSet containing the requested data.</returns>
	''' <remarks>
	'''   <para>
	'''     The DataSet contains a single DataTable named "qMessageTemplate" with the following structure:
	'''   </para>
	'''   <list type="table">
	'''     <listheader>
	'''       <term>Column Name</term>
	'''       <description>Column Type [ this is a sample column for illustration only, see XML schema within DataSet for full details ]</description>
	'''     </listheader>
	'''     <item>
	'''       <term>MessageTemplateID</term>
	'''       <description>Int32</description>
	'''     </item>
	'''     <item>
	'''       <term>Name</term>
	'''       <description>String [ optional ]</description>
	'''     </item>
	'''     <item>
	'''       <term>Message</term>
	'''       <description>String</description>
	'''     </item>
	'''     <item>
	'''       <term>MessageTypeID</term>
	'''       <description>Int32</description>
	'''     </item>
	'''   </list>
	''' </remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal intMessageTemplateID As System.Int32 _
        ) As clsDsqMessageTemplate
        ' Runs the same query as GetDataSet with an id; only the label in the error message
        ' differs. A missing id gives an empty table.
        Try
            Dim strSelectCmd As String = _
                "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate] " & _
                "WHERE [MessageTemplateID] = @MessageTemplateID"
            Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)
                Using daTableAccess As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsqMessageTemplate
                    daTableAccess.Fill(dsDataSet, "qMessageTemplate")
                    Return dsDataSet
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetRecord: Error retrieving data from table ""qMessageTemplate"": " + excError.Message, excError)
        End Try
        Return Nothing
    End Function


	''' <summary>
	'''   Reads records from the qMessageTemplate database table and returns them via a strongly typed DataSet.
	''' </summary>
	''' <param name="scConnection">An open database connection to read the data with.</param>
	''' <param name="stTransaction">An optional database transaction to read the data with. This parameter can be given as Nothing (VB.NET) or null (C#) to not use a transaction.</param>
	''' <param name="aspParams">An array of SqlParameter objects, one for each column to filter on. See Remarks for details.</param>
	''' <returns>A strongly-typed DataSet containing the requested data.</returns>
	''' <remarks>
	'''   <para>
	'''     The DataSet contains a single DataTable named "qMessageTemplate" with the following structure:
	'''   </para>
	'''   <list type="table">
	'''     <listheader>
	'''       <term>Column Name</term>
	'''       <description>Column Type [ this is a sample column for illustration only, see XML schema within DataSet for full details ]</description>
	'''     </listheader>
	'''     <item>
	'''       <term>MessageTemplateID</term>
	'''       <description>Int32</description>
	'''     </item>
	'''     <item>
	'''       <term>Name</term>
	'''       <description>String [ optional ]</description>
	'''     </item>
	'''     <item>
	'''       <term>Message</term>
	'''       <description>String</description>
	'''     </item>
	'''     <item>
	'''       <term>MessageTypeID</term>
	'''       <description>Int32</description>
	'''     </item>
	'''   </list>
	'''   <para>
	'''		The values in the <paramref name="aspParams"/> array will be used to select only rows that 
    '''     have specified values for the given columns.  For example,
	'''     to filter on the Ticker value, the caller would construct a function call like this:
	'''	  </para>
	'''   <para>
	'''			<c>
	'''				Dim dsData as dsqStock = GetDataSet( scMyConnection, stMyTransaction, New SqlParameter() { New SqlParameter( "@Ticker", "XCV" ) } )
	'''			</c>
	'''   </para>
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDsqMessageTemplate
        ' Despite the name, nothing limits the result to one row. Every row matching all
        ' parameters is returned, and with no parameters that is the whole table.
        Try
            Dim lstWhere As New List(Of String)
            Dim prmParameter As SqlParameter
            Dim strSelectCmd As String
            strSelectCmd = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each prmParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
                End If
                lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSelectCmd = strSelectCmd & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTableAccess As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsqMessageTemplate
                    daTableAccess.Fill(dsDataSet, "qMessageTemplate")
                    Return dsDataSet
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetRecord: Error retrieving data from table ""qMessageTemplate"": " + excError.Message, excError)
        End Try
        Return Nothing
    End Function


	''' <summary>
	'''   Reads records from the qMessageTemplate database table and returns them via a strongly typed DataSet.
	''' </summary>
	''' <param name="scConnection">An open database connection to read the data with.</param>
	''' <param name="stTransaction">An optional database transaction to read the data with. This parameter can be given as Nothing (VB.NET) or null (C#) to not use a transaction.</param>
	''' <param name="aspParams">An array of SqlParameter objects, one for each column to filter on. See Remarks for details.</param>
	''' <returns>A strongly-typed DataSet containing the requested data.</returns>
	''' <remarks>
	'''   <para>
	'''     The DataSet contains a single DataTable named "qMessageTemplate" with the following structure:
	'''   </para>
	'''   <list type="table">
	'''     <listheader>
	'''       <term>Column Name</term>
	'''       <description>Column Type [ this is a sample column for illustration only, see XML schema within DataSet for full details ]</description>
	'''     </listheader>
	'''     <item>
	'''       <term>MessageTemplateID</term>
	'''       <description>Int32</description>
	'''     </item>
	'''     <item>
	'''       <term>Name</term>
	'''       <description>String [ optional ]</description>
	'''     </item>
	'''     <item>
	'''       <term>Message</term>
	'''       <description>String</description>
	'''     </item>
	'''     <item>
	'''       <term>MessageTypeID</term>
	'''       <description>Int32</description>
	'''     </item>
	'''   </list>
	'''   <para>
	'''     The values in the <paramref name="aspParams"/> array will be used to select rows that have
	'''     matching values in the table.  For example,
	'''     to filter on the Ticker value, the caller would construct a function call like this:
	'''	  </para>
	'''   <para>
	'''			<c>
	'''				Dim dsData as dsqStock = GetDataSetLike( scMyConnection, stMyTransaction, New SqlParameter() { New SqlParameter( "@Ticker", "XC%" ) } )
	'''			</c>
	'''   </para>
	'''   <para>
	'''     If the value to filter on is a string value, this function will do a fuzzy match using the 
	'''     SQL "LIKE" syntax.  For other data types, only exact matches will be returned.
	'''   </para>
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDsqMessageTemplate
        ' Nothing limits the result to one row. String values match with LIKE, so a pattern such
        ' as "A%" can return many rows.
        Try
            Dim lstWhere As New List(Of String)
            Dim prmParameter As SqlParameter
            Dim strSelectCmd As String
            strSelectCmd = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each prmParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
                End If
                ' Only a String value gets LIKE, so % and _ in it are wildcards. Every other
                ' value, including DBNull, is compared with =.
                If TypeOf prmParameter.Value Is String Then
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParameter.ParameterName)
                Else
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSelectCmd = strSelectCmd & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daTableAccess As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsqMessageTemplate
                    daTableAccess.Fill(dsDataSet, "qMessageTemplate")
                    Return dsDataSet
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.GetRecord: Error retrieving data from table ""qMessageTemplate"": " + excError.Message, excError)
        End Try
        Return Nothing
    End Function


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Reads records from the qMessageTemplate database table and returns them via 
    ''' a strongly typed DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">dataset to fill</param>
    '''-----------------------------------------------------------------------------
    Friend Shared Sub Fill(dsDataSet As DataSet)
        ' Opens its own connection from g_strConnectionString and closes it before returning.
        ' Because it takes no transaction, the read happens outside any transaction the caller
        ' holds.
        Dim strSelectCmd As String
        Try
            strSelectCmd = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                    cmdSelect.CommandTimeout = 30
                    Using daTableAccess As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Rows go into the caller's table named "qMessageTemplate", which is
                        ' created if absent. If that table has a primary key, rows with the same
                        ' key are refreshed. Without one, repeated calls add duplicate rows. A
                        ' Nothing dataset makes Fill throw, and the catch below wraps that.
                        daTableAccess.Fill(dsDataSet, "qMessageTemplate")
                    End Using
                End Using
                ' If Fill throws, this Close is skipped, but leaving the Using block still
                ' disposes the connection, which closes it.
                scConnection.Close()
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " + excError.Message, excError)
        End Try
    End Sub

    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Reads records from the qMessageTemplate database table and returns them via 
    ''' a strongly typed DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">dataset to fill</param>
    ''' <param name="strOrderBy">SQL Order By clauses</param>
    '''-----------------------------------------------------------------------------
    Friend Shared Sub FillSort(dsDataSet As DataSet, _
        strOrderBy As String)
        ' Fills the caller's dataset with every row in the validated sort order. An invalid spec
        ' throws before any connection is opened.
        Dim strSelectCmd As String
        Try
            strSelectCmd = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]" & _
                " ORDER BY " & BuildOrderBy(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                    cmdSelect.CommandTimeout = 30
                    Using daTableAccess As New SqlClient.SqlDataAdapter(cmdSelect)
                        daTableAccess.Fill(dsDataSet, "qMessageTemplate")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " + excError.Message, excError)
        End Try
    End Sub

	''' <summary>
	'''   Reads records from the qMessageTemplate database table and returns them via a strongly typed DataSet.
	''' </summary>
	''' <param name="dsDataSet">dataset to fill</param>
	''' <param name="aspParams">An array of SqlParameter objects, one for each column to filter on. See Remarks for details.</param>
	''' <remarks>
	'''   <para>
	'''     The values in the <paramref name="aspParams"/> array will be used to select only rows that 
    '''     have specified values for the given columns.
	'''	  </para>
    ''' </remarks>
    Friend Shared Sub Fill(dsDataSet As DataSet, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter
    )
        ' Exact-match filter, with columns taken from the parameter names, into the caller's
        ' dataset on a private connection. No parameters means every row.
        Dim strSelectCmd As String
        Dim prmParameter As SqlClient.SqlParameter
        Try
            Dim lstWhere As New List(Of String)
            strSelectCmd = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each prmParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
                End If
                ' "@Name" gives "[Name] = @Name". All leading and trailing '@' characters are
                ' removed.
                lstWhere.Add("[" & prmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & _
                    prmParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSelectCmd = strSelectCmd & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                    cmdSelect.CommandTimeout = 30
                    ' These parameter objects become part of this command, so the same objects
                    ' cannot be attached to another command afterwards.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using daTableAccess As New SqlClient.SqlDataAdapter(cmdSelect)
                        daTableAccess.Fill(dsDataSet, "qMessageTemplate")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " + excError.Message, excError)
        End Try
    End Sub

    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Reads records from the qMessageTemplate database table and returns them via 
    ''' a strongly typed DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">dataset to fill</param>
    ''' <param name="strOrderBy">SQL Order By clauses</param>
    ''' <param name="aspParams">An array of SqlParameter objects, one for each column to filter on. See Remarks for details.</param>
    ''' <remarks>
    ''' The values in the <paramref name="aspParams"/> array will be used to select only rows that 
    ''' have specified values for the given columns.
    ''' </remarks>
    '''-----------------------------------------------------------------------------
    Friend Shared Sub FillSort(dsDataSet As DataSet, _
        strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter
    )
        ' Exact-match filter and validated sort into the caller's dataset, on a private connection
        ' with no transaction.
        Dim strSelectCmd As String
        Dim prmParameter As SqlClient.SqlParameter
        Try
            Dim lstWhere As New List(Of String)
            strSelectCmd = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each prmParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
                End If
                lstWhere.Add("[" & prmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & _
                    prmParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSelectCmd = strSelectCmd & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' The sort is validated here, after the WHERE text and before the connection opens. An
            ' invalid spec therefore costs no round trip.
            strSelectCmd = strSelectCmd & " ORDER BY " & BuildOrderBy(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using daTableAccess As New SqlClient.SqlDataAdapter(cmdSelect)
                        daTableAccess.Fill(dsDataSet, "qMessageTemplate")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " + excError.Message, excError)
        End Try
    End Sub


    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Reads records from the qMessageTemplate database table and returns them via 
    ''' a strongly typed DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">dataset to fill</param>
    ''' <param name="aspParams">An array of SqlParameter objects, one for each column to filter on. See Remarks for details.</param>
    ''' <remarks>
    ''' The values in the <paramref name="aspParams"/> array will be used to select rows that have
    ''' matching values in the table.
    ''' <para>
    ''' If the value to filter on is a string value, this function will do a fuzzy match using the 
    ''' SQL "LIKE" syntax.  For other data types, only exact matches will be returned.
    ''' </para>
    ''' </remarks>
    '''-----------------------------------------------------------------------------
    Friend Shared Sub FillLike(dsDataSet As DataSet, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter
    )
        ' String parameters filter with LIKE, others with =. Results are added into the caller's
        ' dataset on a private connection.
        Dim strSelectCmd As String
        Dim prmParameter As SqlClient.SqlParameter
        Try
            Dim lstWhere As New List(Of String)
            strSelectCmd = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each prmParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
                End If
                ' Only a String value gets LIKE, so % and _ in it are wildcards. Every other
                ' value, including DBNull, is compared with =.
                If TypeOf prmParameter.Value Is String Then
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & _
                        prmParameter.ParameterName)
                Else
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & _
                        prmParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSelectCmd = strSelectCmd & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using daTableAccess As New SqlClient.SqlDataAdapter(cmdSelect)
                        daTableAccess.Fill(dsDataSet, "qMessageTemplate")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " + excError.Message, excError)
        End Try
    End Sub

    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Reads records from the qMessageTemplate database table and returns them via 
    ''' a strongly typed DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">dataset to fill</param>
    ''' <param name="strOrderBy">SQL Order By clauses</param>
    ''' <param name="aspParams">An array of SqlParameter objects, one for each column to filter on. See Remarks for details.</param>
    ''' <remarks>
    ''' The values in the <paramref name="aspParams"/> array will be used to select rows that have
    ''' matching values in the table.
    ''' <para>
    ''' If the value to filter on is a string value, this function will do a fuzzy match using the 
    ''' SQL "LIKE" syntax.  For other data types, only exact matches will be returned.
    ''' </para>
    ''' </remarks>
    '''-----------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(dsDataSet As DataSet, _
        strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter
    )
        ' LIKE filtering plus a validated sort into the caller's dataset. Conditions combine with
        ' AND.
        Dim strSelectCmd As String
        Dim prmParameter As SqlClient.SqlParameter
        Try
            Dim lstWhere As New List(Of String)
            strSelectCmd = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate]"
            For Each prmParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
                End If
                ' Only a String value gets LIKE, so % and _ in it are wildcards. Every other
                ' value, including DBNull, is compared with =.
                If TypeOf prmParameter.Value Is String Then
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & _
                        prmParameter.ParameterName)
                Else
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & _
                        prmParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSelectCmd = strSelectCmd & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE, so it is added only once the filter text is complete.
            strSelectCmd = strSelectCmd & " ORDER BY " & BuildOrderBy(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using daTableAccess As New SqlClient.SqlDataAdapter(cmdSelect)
                        daTableAccess.Fill(dsDataSet, "qMessageTemplate")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " + excError.Message, excError)
        End Try
    End Sub

	''' <summary>
	'''   Read a record from the qMessageTemplate database table and return it via a strongly typed DataSet.
	''' </summary>
	''' <param name="dsDataSet">dataset to fill</param>
	''' <param name="intMessageTemplateID">The value to filter the <c>MessageTemplateID</c> column on.</param>
	Friend Shared Sub Fill(dsDataSet As DataSet, _
        intMessageTemplateID As System.Int32
    )
        ' Adds the row for one id, if it exists, to the caller's dataset. A missing id adds
        ' nothing and raises no error.
        Dim strSelectCmd As String
        Try
            strSelectCmd = "SELECT [MessageTemplateID], [Name], [Message], [MessageTypeID] FROM [qMessageTemplate] WHERE [MessageTemplateID] = @MessageTemplateID"
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                    cmdSelect.CommandTimeout = 30
                    ' An Int32 value makes AddWithValue send the parameter as SQL int.
                    cmdSelect.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)
                    Using daTableAccess As New SqlClient.SqlDataAdapter(cmdSelect)
                        daTableAccess.Fill(dsDataSet, "qMessageTemplate")
                    End Using
                End Using
                ' If Fill throws, this Close is skipped, but disposing the connection at the end
                ' of Using still closes it.
                scConnection.Close()
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch excError As System.Exception
            Throw New System.ApplicationException("clsDbqMessageTemplate.Fill: Error retrieving data from table ""qMessageTemplate"": " + excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    '''   Builds the ORDER BY text from a sort specification made of column names or
    '''   column ordinals, each optionally followed by ASC or DESC, separated by commas.
    ''' </summary>
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
        ' Only these four names can reach the SQL text. The returned clause is built from this
        ' list and the two direction keywords, never from the caller's characters. Ordinals index
        ' it from 1, so 1 is MessageTemplateID and 4 is MessageTypeID.
        Dim astrColumns() As String = {"MessageTemplateID", "Name", "Message", "MessageTypeID"}
        Dim lstTerms As New List(Of String)
        ' A null spec is treated as empty, and an empty spec still splits into one empty term,
        ' which the length check rejects. So Nothing, "", a blank spec and a trailing comma all
        ' throw rather than leaving the rows unsorted.
        For Each strTerm As String In If(strOrderBy, String.Empty).Split(","c)
            ' Any run of spaces, tabs or line breaks separates the column from its direction, so
            ' "Name   DESC" and "Name" followed by a tab and "DESC" both give two parts.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' A term with no word, or with three or more words such as "Name DESC X", is rejected
            ' here.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                ' The ArgumentException thrown here reaches callers of the public methods wrapped
                ' in an ApplicationException by their catch blocks, with this exception as
                ' InnerException.
                Throw New System.ArgumentException("Invalid sort specification: " & strOrderBy)
            End If
            Dim strColumn As String = astrParts(0)
            ' The length test keeps "[]" from being cut down to an empty name. A bracketed name
            ' such as "[Name]" is unwrapped and then matched like a bare one.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            Dim strMatch As String = Nothing
            Dim intOrdinal As Integer
            ' A number outside 1 to 4, for example 0 or 5, does not throw here. It falls through
            ' to the name lookup, matches no name and is rejected below.
            If Integer.TryParse(strColumn, intOrdinal) AndAlso intOrdinal >= 1 AndAlso intOrdinal <= astrColumns.Length Then
                strMatch = astrColumns(intOrdinal - 1)
            Else
                For Each strKnown As String In astrColumns
                    ' Matching ignores case, but the spelling from the list is what gets emitted,
                    ' so "messagetypeid" becomes [MessageTypeID].
                    If String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase) Then
                        strMatch = strKnown
                        Exit For
                    End If
                Next
            End If
            If strMatch Is Nothing Then
                Throw New System.ArgumentException("Invalid sort specification: " & strOrderBy)
            End If
            ' A term with no direction is emitted bare, and SQL Server then sorts it ascending.
            Dim strDirection As String = String.Empty
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    Throw New System.ArgumentException("Invalid sort specification: " & strOrderBy)
                End If
            End If
            ' Worked example: "2 desc, [messagetemplateid]" gives "[Name] DESC,
            ' [MessageTemplateID]".
            lstTerms.Add("[" & strMatch & "]" & strDirection)
        Next
        ' Terms keep the caller's order, so the first term is the primary sort key.
        Return Join(lstTerms.ToArray, ", ")
    End Function

End Class
