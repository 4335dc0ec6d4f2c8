Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxCompanies

#Region "Database-related data handling"
    '''----------------------------------------------------------------------
    ''' <summary>
    ''' Delete values from table "xCompanies" where the given
    ''' parameters are true.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">SqlClient database connection used to
    ''' write to the database.</param>
    ''' 
    ''' <param name="stTransaction">Transaction processing object for writing
    ''' multiple updates transactionally.  Use a null pointer for writing to
    ''' the database without a transaction.  Nothing will be committed until
    ''' the transaction's Commit method is called.</param>
    ''' 
    ''' <param name="aspParams">Zero or more parameter values.</param>
    '''----------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() _
        As SqlParameter)
        ' Wrap inner exception in new exception if one occurs.
        Try
            ' Define the SQL statement to execute.
            Dim strSQL As String _
                = "DELETE FROM [xCompanies]"

            ' Build a list of "ParamName = ParamName" for each parameter
            Dim alstParams As New List(Of String)
            For Each spCurrentParam As SqlParameter In aspParams
                ' The column name is taken from the parameter name, so it must carry the same
                ' leading '@' that SqlClient expects for the placeholder. With no parameters at
                ' all, no WHERE clause is added below and every row in the table is deleted.
                If Not spCurrentParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " _
                        & spCurrentParam.ParameterName)
                ' Trim removes every leading and trailing '@', so "@CompanyID" gives "[CompanyID]
                ' = @CompanyID". Clauses are joined with AND, so a row must match all of the
                ' parameters to be deleted.
                alstParams.Add("[" & spCurrentParam.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
            Next spCurrentParam

            ' Add WHERE clause if necessary.
            If alstParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(alstParams.ToArray, " AND ")

            ' Create the command to execute.
            Using cmdToExecute As SqlCommand _
                    = New SqlCommand(strSQL, scConnection, stTransaction)

                ' The timeout is in seconds. A delete that runs longer throws, and the catch below
                ' wraps that error.
                cmdToExecute.CommandTimeout = 30

                ' Add parameters.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute the SqlCommand.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped with the other errors below.
            Throw

        Catch ex As Exception
            ' The original error is kept as InnerException, and the message names the method and
            ' the table.
            Throw New ApplicationException( _
                "clsDbxCompanies.Delete: Error deleting data from " _
                & "table ""xCompanies"": " _
                & ex.Message, ex)

        End Try
    End Sub

    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Selects the first row from table "xCompanies" in the 
    ''' passed-in data table matching the given parameterised SQL criteria.
    ''' </summary>
    ''' <param name="dtTable">Data table from which to filter the records</param>
    ''' <param name="aspParams">Zero or more parameter values to filter on.</param>
    ''' <returns>Zero or one rows from the passed-in data 
    ''' table</returns>
    '''------------------------------------------------------------------------------
    Friend Shared Function LookupDataRowFromTable( _
            ByVal dtTable As clsDtxCompanies, ByVal ParamArray aspParams() As SqlParameter) _
            As clsDrxCompanies
        ' Only import matching rows from input table.
        Dim alstSearchClauses As New List(Of String)

        ' Wrap inner exception in new exception if one occurs.
        Try
            ' For each parameter, check if it is a string, boolean, 
            ' date, numeric or GUID type, and select accordingly.
            For Each spCurrentParam As SqlParameter In aspParams
                ' The column name is the parameter name minus its first character, because of the
                ' Substring(1) calls below. With no parameters the filter is an empty string, and
                ' Select then returns every row, so the first row in the table comes back.
                If Not spCurrentParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " _
                        & spCurrentParam.ParameterName)
                ' String is tested before IsNumeric so a value such as "123" stays quoted text and
                ' is not matched as a number. Single quotes are doubled for the Select expression
                ' syntax, so O'Brien becomes 'O''Brien'.
                If TypeOf (spCurrentParam.Value) Is String Then
                    alstSearchClauses.Add(spCurrentParam.ParameterName.Substring(1) & " = " _
                        & "'" & CStr(spCurrentParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (spCurrentParam.Value) Is Boolean Then
                    ' CStr gives "True" or "False", which Select accepts as Boolean literals.
                    alstSearchClauses.Add(spCurrentParam.ParameterName.Substring(1) & " = " _
                        & CStr(CBool(spCurrentParam.Value)))
                ElseIf TypeOf (spCurrentParam.Value) Is Date Then
                    ' The invariant culture writes month before day with a 24-hour time inside
                    ' #...#, which is the date form Select parses, whatever the user's regional
                    ' settings are.
                    alstSearchClauses.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spCurrentParam.ParameterName.Substring(1) & " = #{0}#", spCurrentParam.Value))
                ElseIf IsNumeric(spCurrentParam.Value) Then
                    ' The invariant culture always uses '.' as the decimal separator, so 1234.5 is
                    ' written as "= 1234.5" and not "= 1234,5", which Select would misread.
                    alstSearchClauses.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spCurrentParam.ParameterName.Substring(1) & " = {0}", spCurrentParam.Value))
                ElseIf TypeOf (spCurrentParam.Value) Is System.Guid Then
                    ' A Guid is compared as quoted text in its default hyphenated form.
                    alstSearchClauses.Add(spCurrentParam.ParameterName.Substring(1) & " = " _
                        & "'" & spCurrentParam.Value.ToString() & "'")
                Else
                    ' A DBNull value ends up here. A value of Nothing also reaches this branch,
                    ' and its GetType call throws, which the outer catch then wraps.
                    Throw New ApplicationException( _
                    "Cannot select by data type '" _
                        & spCurrentParam.Value.GetType().ToString() _
                        & "' on field [" _
                        & spCurrentParam.ParameterName.Substring(1) & "]")
                End If
            Next spCurrentParam

            ' Now select the affected rows into an array.
            Dim adrSelectedRows() As clsDrxCompanies = CType(dtTable.Select( _
                String.Join(" AND ", alstSearchClauses.ToArray)), clsDrxCompanies())

            ' If there were no rows selected, return a null pointer.
            If adrSelectedRows Is Nothing OrElse adrSelectedRows.Length = 0 _
                    Then Return Nothing

            ' Otherwise, return the first row.
            Return adrSelectedRows(0)

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped with the other errors below.
            Throw

        Catch ex As Exception
            ' The original error is kept as InnerException, and the message names the method and
            ' the table.
            Throw New ApplicationException( _
                "clsDbxCompanies.LookupDataRowFromTable: " _
                & "Error filtering data in table ""xCompanies"": " _
                & ex.Message, ex)

        End Try
    End Function

    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Filters the input table named "xCompanies" for rows matching the
    ''' given parameters, and returns a table containing all the selected 
    ''' rows.
    ''' </summary>
    ''' <param name="dtTable">Data table of type "xCompanies" to filter</param>
    ''' <param name="aspParams">Zero to many parameters containing the 
    ''' field values to match against.</param>
    ''' <returns>Data table containing all rows matching the given 
    ''' criteria</returns>
    '''------------------------------------------------------------------------------
    Friend Shared Function LookupDataTableFromTable( _
            ByVal dtTable As clsDtxCompanies, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtxCompanies
        ' Only import matching rows from input table.
        Dim alstSearchClauses As New List(Of String)

        ' Wrap inner exception in new exception if one occurs.
        Try
            ' Create a new data table to hold the results.
            Dim dtResult As New clsDtxCompanies

            ' Parse the parameters and build a search statement.
            For Each spCurrentParam As SqlParameter In aspParams
                ' The column name is the parameter name minus its first character, because of the
                ' Substring(1) calls below. With no parameters the filter is an empty string, and
                ' Select then returns every row, so the result holds a copy of the whole input
                ' table.
                If Not spCurrentParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " _
                        & spCurrentParam.ParameterName)
                ' String is tested before IsNumeric so a value such as "123" stays quoted text.
                ' Single quotes are doubled for the Select expression syntax, so O'Brien becomes
                ' 'O''Brien'.
                If TypeOf (spCurrentParam.Value) Is String Then
                    alstSearchClauses.Add(spCurrentParam.ParameterName.Substring(1) _
                        & " = " & "'" & CStr(spCurrentParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (spCurrentParam.Value) Is Boolean Then
                    alstSearchClauses.Add(spCurrentParam.ParameterName.Substring(1) _
                        & " = " & CStr(CBool(spCurrentParam.Value)))
                ElseIf TypeOf (spCurrentParam.Value) Is Date Then
                    ' The invariant culture writes month before day with a 24-hour time inside
                    ' #...#, which is the date form Select parses, whatever the user's regional
                    ' settings are.
                    alstSearchClauses.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spCurrentParam.ParameterName.Substring(1) & " = #{0}#", _
                        spCurrentParam.Value))
                ElseIf IsNumeric(spCurrentParam.Value) Then
                    ' The invariant culture always uses '.' as the decimal separator, so 1234.5 is
                    ' written as "= 1234.5" and not "= 1234,5", which Select would misread.
                    alstSearchClauses.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.NumberFormat,
                        spCurrentParam.ParameterName.Substring(1) & " = {0}",
                        spCurrentParam.Value))
                ElseIf TypeOf (spCurrentParam.Value) Is System.Guid Then
                    alstSearchClauses.Add(spCurrentParam.ParameterName.Substring(1) _
                        & " = " _
                        & "'" & spCurrentParam.Value.ToString() & "'")
                Else
                    ' A DBNull value ends up here. A value of Nothing also reaches this branch,
                    ' and its GetType call throws, which the outer catch then wraps.
                    Throw New ApplicationException( _
                    "Cannot select by data type '" _
                        & spCurrentParam.Value.GetType().ToString() _
                        & "' on field [" _
                        & spCurrentParam.ParameterName.Substring(1) & "]")
                End If
            Next spCurrentParam

            ' Now select the affected rows into an array.
            Dim adrSelected() As clsDrxCompanies = CType(dtTable.Select( _
                    String.Join(" AND ", alstSearchClauses.ToArray)), clsDrxCompanies())
            ' Fill the results table with the valid rows from the input table.
            If Not adrSelected Is Nothing Then
                For Each clsCurrentRow As clsDrxCompanies In adrSelected
                    ' ImportRow copies each row's values and row state into dtResult. Edits made
                    ' to the returned table therefore do not change the rows of the input table.
                    dtResult.ImportRow(clsCurrentRow)
                Next
            End If

            ' Return the results.  May return an empty table.
            Return dtResult

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped with the other errors below.
            Throw

        Catch ex As Exception
            ' The original error is kept as InnerException, and the message names the method and
            ' the table.
            Throw New ApplicationException( _
                "clsDbxCompanies.LookupDataTableFromTable: " _
                & "Error filtering data in table ""xCompanies"": " _
                & ex.Message, ex)

        End Try
    End Function


#End Region

#Region "Parameter Creation Methods"
    'Note that LIKE does not imply wildcarding on the start or end
    'of a string; the Like operator actually includes the option
    'to wildcard any character(s) in the pattern.  However, this
    'is the easiest way to wildcard a substring in the middle of
    'a string and ensure that items found here will always be found 
    'in the parameterized search.

    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a SqlParameter for the "CompanyID" field (bigint)
    ''' </summary>
    ''' <returns>SqlParameter</returns>
    '''------------------------------------------------------------------------------
    Friend Shared Function ParamCompanyID(ByVal lngCompanyID As Long) As SqlParameter
        ' A Long value takes the IsNumeric branch in the lookup methods and is sent as BigInt to
        ' SQL Server.
        Return New SqlParameter() _
            With {.ParameterName = "@CompanyID", .SqlDbType = SqlDbType.BigInt, _
            .Value = lngCompanyID}
    End Function

    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a SqlParameter for the "CompanyCode" field (varchar)
    ''' </summary>
    ''' <returns>SqlParameter</returns>
    '''------------------------------------------------------------------------------
    Friend Shared Function ParamCompanyCode(ByVal strCompanyCode As String) As SqlParameter
        Return New SqlParameter() _
            With {.ParameterName = "@CompanyCode", .SqlDbType = SqlDbType.VarChar, _
            .Value = strCompanyCode}
    End Function
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a SqlParameter for the "CompanyCode" field (varchar)
    ''' </summary>
    ''' <returns>SqlParameter</returns>
    '''------------------------------------------------------------------------------
    Friend Shared Function LikeParamCompanyCode(ByVal strCompanyCode As String) As SqlParameter
        ' The value is wrapped in % on both sides, and any literal [, % or _ is escaped as [[], [%]
        ' or [_], so "10%" becomes "%10[%]%". A Nothing argument makes Replace throw.
        Return New SqlParameter() _
            With {.ParameterName = "@CompanyCode", .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & strCompanyCode.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a SqlParameter for the "CompanyName" field (varchar)
    ''' </summary>
    ''' <returns>SqlParameter</returns>
    '''------------------------------------------------------------------------------
    Friend Shared Function ParamCompanyName(ByVal strCompanyName As String) As SqlParameter
        Return New SqlParameter() _
            With {.ParameterName = "@CompanyName", .SqlDbType = SqlDbType.VarChar, _
            .Value = strCompanyName}
    End Function
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a SqlParameter for the "CompanyName" field (varchar)
    ''' </summary>
    ''' <returns>SqlParameter</returns>
    '''------------------------------------------------------------------------------
    Friend Shared Function LikeParamCompanyName(ByVal strCompanyName As String) As SqlParameter
        ' The value is wrapped in % on both sides, and any literal % is escaped as [%], so "A%B"
        ' becomes "%A[%]B%". A Nothing argument makes Replace throw.
        Return New SqlParameter() _
            With {.ParameterName = "@CompanyName", .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & strCompanyName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a SqlParameter for the "CompanyABN" field (varchar)
    ''' </summary>
    ''' <returns>SqlParameter</returns>
    '''------------------------------------------------------------------------------
    Friend Shared Function ParamCompanyABN(ByVal strCompanyABN As String) As SqlParameter
        Return New SqlParameter() _
            With {.ParameterName = "@CompanyABN", .SqlDbType = SqlDbType.VarChar, _
            .Value = strCompanyABN}
    End Function
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a SqlParameter for the "CompanyABN" field (varchar)
    ''' </summary>
    ''' <returns>SqlParameter</returns>
    '''------------------------------------------------------------------------------
    Friend Shared Function LikeParamCompanyABN(ByVal strCompanyABN As String) As SqlParameter
        ' The value is wrapped in % on both sides, and any literal % is escaped as [%]. A Nothing
        ' argument makes Replace throw.
        Return New SqlParameter() _
            With {.ParameterName = "@CompanyABN", .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & strCompanyABN.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a SqlParameter for the "CompanyDate" field (datetime)
    ''' </summary>
    ''' <returns>SqlParameter</returns>
    '''------------------------------------------------------------------------------
    Friend Shared Function ParamCompanyDate(ByVal dtCompanyDate As Date) As SqlParameter
        ' SQL Server datetime cannot hold Date.MinValue, so passing an unset Date fails when the
        ' command runs.
        Return New SqlParameter() _
            With {.ParameterName = "@CompanyDate", .SqlDbType = SqlDbType.DateTime, _
            .Value = dtCompanyDate}
    End Function
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a SqlParameter for the "CompanyIsActive" field (bit)
    ''' </summary>
    ''' <returns>SqlParameter</returns>
    '''------------------------------------------------------------------------------
    Friend Shared Function ParamCompanyIsActive(ByVal blnCompanyIsActive As Boolean) As SqlParameter
        ' A Boolean value takes the Boolean branch in the lookup methods and is sent as a bit.
        Return New SqlParameter() _
            With {.ParameterName = "@CompanyIsActive", .SqlDbType = SqlDbType.Bit, _
            .Value = blnCompanyIsActive}
    End Function
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a SqlParameter for the "CompanyNote" field (varchar)
    ''' </summary>
    ''' <returns>SqlParameter</returns>
    '''------------------------------------------------------------------------------
    Friend Shared Function ParamCompanyNote(ByVal strCompanyNote As String) As SqlParameter
        Return New SqlParameter() _
            With {.ParameterName = "@CompanyNote", .SqlDbType = SqlDbType.VarChar, _
            .Value = strCompanyNote}
    End Function
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a SqlParameter for the "CompanyNote" field (varchar)
    ''' </summary>
    ''' <returns>SqlParameter</returns>
    '''------------------------------------------------------------------------------
    Friend Shared Function LikeParamCompanyNote(ByVal strCompanyNote As String) As SqlParameter
        ' The value is wrapped in % on both sides, and any literal % is escaped as [%]. A Nothing
        ' argument makes Replace throw.
        Return New SqlParameter() _
            With {.ParameterName = "@CompanyNote", .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & strCompanyNote.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a SqlParameter for the "CompanyTypeID" field (bigint)
    ''' </summary>
    ''' <returns>SqlParameter</returns>
    '''------------------------------------------------------------------------------
    Friend Shared Function ParamCompanyTypeID(ByVal lngCompanyTypeID As Long) As SqlParameter
        Return New SqlParameter() _
            With {.ParameterName = "@CompanyTypeID", .SqlDbType = SqlDbType.BigInt, _
            .Value = lngCompanyTypeID}
    End Function
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a SqlParameter for the "CompanyWebsite" field (varchar)
    ''' </summary>
    ''' <returns>SqlParameter</returns>
    '''------------------------------------------------------------------------------
    Friend Shared Function ParamCompanyWebsite(ByVal strCompanyWebsite As String) As SqlParameter
        Return New SqlParameter() _
            With {.ParameterName = "@CompanyWebsite", .SqlDbType = SqlDbType.VarChar, _
            .Value = strCompanyWebsite}
    End Function
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Create a SqlParameter for the "CompanyWebsite" field (varchar)
    ''' </summary>
    ''' <returns>SqlParameter</returns>
    '''------------------------------------------------------------------------------
    Friend Shared Function LikeParamCompanyWebsite(ByVal strCompanyWebsite As String) As SqlParameter
        ' The value is wrapped in % on both sides, and any literal % is escaped as [%]. A Nothing
        ' argument makes Replace throw.
        Return New SqlParameter() _
            With {.ParameterName = "@CompanyWebsite", .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & strCompanyWebsite.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function
#End Region

#Region "clsDtxCompanies Data Table Definition"
    '''----------------------------------------------------------------------
    ''' <summary>
    ''' Typed Data Table representing the "xCompanies" database table.
    ''' </summary>
    '''----------------------------------------------------------------------
    Friend Class clsDtxCompanies
        Inherits System.Data.TypedTableBase(Of clsDrxCompanies)
#Region "clsDtxCompanies Data Table Columns"
        ''' <summary>
        ''' These fields are set by InitClass for a new table and by InitVars for clones and
        ''' deserialized tables.
        ''' </summary>
        Private m_dcCompanyID As System.Data.DataColumn
        Private m_dcCompanyCode As System.Data.DataColumn
        Private m_dcCompanyName As System.Data.DataColumn
        Private m_dcCompanyABN As System.Data.DataColumn
        Private m_dcCompanyDate As System.Data.DataColumn
        Private m_dcCompanyIsActive As System.Data.DataColumn
        Private m_dcCompanyNote As System.Data.DataColumn
        Private m_dcCompanyTypeID As System.Data.DataColumn
        Private m_dcCompanyWebsite As System.Data.DataColumn
#End Region

#Region "clsDtxCompanies Constructors"
        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Empty public constructor creating a new empty typed 
        ''' data table with table name "xCompanies": initialize the 
        ''' table name, initialize the class, and end initialization.
        ''' </summary>
        '''------------------------------------------------------------------------------
        Public Sub New()
            ' Initialise the base class with the table name.
            MyBase.New()
            ' Initialise the table's data table name.
            Me.TableName = "xCompanies"
            ' Begin initialisation.
            Me.BeginInit()
            ' Initialize table columns and character casing.
            InitClass()
            ' End initialization.
            Me.EndInit()
        End Sub

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Clones an xCompanies table from the input table. 
        ''' Code called automatically by Visual Studio Typed Dataset designer.
        ''' </summary>
        ''' <param name="table">Existing table</param>
        '''------------------------------------------------------------------------------
        Friend Sub New(ByVal table As System.Data.DataTable)
            ' Initialise the base class with the clone table's name.
            MyBase.New()
            ' Initialise the table's data table name.
            Me.TableName = table.TableName
            ' Initialise the case sensitivity match.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                ' Each comparison in this constructor reads table.DataSet, so the table passed in
                ' must belong to a DataSet. A setting is copied only where it differs from the
                ' DataSet's, so settings the source inherits stay inherited here.
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Initialise the locale matches.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            ' Initialise the namespace.
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Set the prefix to the original table's prefix.
            Me.Prefix = table.Prefix
            ' Set the min capacity to the original table's min capacity.
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' An object constructor made public as part of the ISerializable 
        ''' interface implementation.
        ''' Code called automatically by Visual Studio Typed Dataset designer.
        ''' </summary>
        ''' <param name="info">Stream object defined by the ISerializable 
        ''' interface implementation</param>
        ''' <param name="context">Stream context object defined by the ISerializable 
        ''' interface implementation</param>
        '''------------------------------------------------------------------------------
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Create the base data table type.
            MyBase.New(info, context)
            ' Initialise the table variables.
            InitVars()
        End Sub
#End Region

#Region "clsDtxCompanies Columns accessor properties"
        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Column accessor for column CompanyID
        ''' </summary>
        ''' <returns>Column accessor object</returns>
        '''------------------------------------------------------------------------------
        Public ReadOnly Property CompanyIDColumn() As System.Data.DataColumn
            Get
                ' This stays Nothing until InitClass or InitVars has run. The copy constructor
                ' that takes a DataTable calls neither of them.
                Return m_dcCompanyID
            End Get
        End Property

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Column accessor for column CompanyCode
        ''' </summary>
        ''' <returns>Column accessor object</returns>
        '''------------------------------------------------------------------------------
        Public ReadOnly Property CompanyCodeColumn() As System.Data.DataColumn
            Get
                Return m_dcCompanyCode
            End Get
        End Property

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Column accessor for column CompanyName
        ''' </summary>
        ''' <returns>Column accessor object</returns>
        '''------------------------------------------------------------------------------
        Public ReadOnly Property CompanyNameColumn() As System.Data.DataColumn
            Get
                Return m_dcCompanyName
            End Get
        End Property

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Column accessor for column CompanyABN
        ''' </summary>
        ''' <returns>Column accessor object</returns>
        '''------------------------------------------------------------------------------
        Public ReadOnly Property CompanyABNColumn() As System.Data.DataColumn
            Get
                Return m_dcCompanyABN
            End Get
        End Property

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Column accessor for column CompanyDate
        ''' </summary>
        ''' <returns>Column accessor object</returns>
        '''------------------------------------------------------------------------------
        Public ReadOnly Property CompanyDateColumn() As System.Data.DataColumn
            Get
                Return m_dcCompanyDate
            End Get
        End Property

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Column accessor for column CompanyIsActive
        ''' </summary>
        ''' <returns>Column accessor object</returns>
        '''------------------------------------------------------------------------------
        Public ReadOnly Property CompanyIsActiveColumn() As System.Data.DataColumn
            Get
                Return m_dcCompanyIsActive
            End Get
        End Property

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Column accessor for column CompanyNote
        ''' </summary>
        ''' <returns>Column accessor object</returns>
        '''------------------------------------------------------------------------------
        Public ReadOnly Property CompanyNoteColumn() As System.Data.DataColumn
            Get
                Return m_dcCompanyNote
            End Get
        End Property

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Column accessor for column CompanyTypeID
        ''' </summary>
        ''' <returns>Column accessor object</returns>
        '''------------------------------------------------------------------------------
        Public ReadOnly Property CompanyTypeIDColumn() As System.Data.DataColumn
            Get
                Return m_dcCompanyTypeID
            End Get
        End Property

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Column accessor for column CompanyWebsite
        ''' </summary>
        ''' <returns>Column accessor object</returns>
        '''------------------------------------------------------------------------------
        Public ReadOnly Property CompanyWebsiteColumn() As System.Data.DataColumn
            Get
                Return m_dcCompanyWebsite
            End Get
        End Property
#End Region

#Region "clsDtxCompanies Custom Properties and Methods"
        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Count of the number of rows
        ''' </summary>
        '''------------------------------------------------------------------------------
        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count includes rows marked Deleted that have not yet been accepted, so this
                ' can be larger than the number of live rows.
                Return Me.Rows.Count
            End Get
        End Property

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Return a typed row from the current table by index.
        ''' </summary>
        ''' <param name="index">Row index to return</param>
        ''' <returns>Typed row at given index</returns>
        '''------------------------------------------------------------------------------
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrxCompanies
            Get
                ' The index runs from 0 to Count - 1 and includes rows marked Deleted. An index
                ' outside that range throws.
                Return CType(Me.Rows(index), clsDrxCompanies)
            End Get
        End Property

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Indicates that a row in the table is changing.
        ''' </summary>
        '''------------------------------------------------------------------------------
        Public Event xCompaniesRowChanging As xCompaniesRowChangeEventHandler

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Indicates that a row in the table has changed.
        ''' </summary>
        '''------------------------------------------------------------------------------
        Public Event xCompaniesRowChanged As xCompaniesRowChangeEventHandler

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Indicates that a row in the table is deleting.
        ''' </summary>
        '''------------------------------------------------------------------------------
        Public Event xCompaniesRowDeleting As xCompaniesRowChangeEventHandler

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Indicates that a row in the table has been deleted.
        ''' </summary>
        '''------------------------------------------------------------------------------
        Public Event xCompaniesRowDeleted As xCompaniesRowChangeEventHandler

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Adds a typed row to this table.
        ''' </summary>
        ''' <param name="row">Row to be added</param> 
        '''------------------------------------------------------------------------------
        Public Overloads Sub AddxCompaniesRow(ByVal row As clsDrxCompanies)
            ' The row must come from NewxCompaniesRow on this table and must not already be in a
            ' table. Rows.Add throws otherwise.
            Me.Rows.Add(row)
        End Sub
        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Adds a new typed row to this table and populates it with the 
        ''' given values.
        ''' </summary>
        ''' <param name="CompanyID">CompanyID value</param>
        ''' <param name="CompanyCode">CompanyCode value</param>
        ''' <param name="CompanyName">CompanyName value</param>
        ''' <param name="CompanyABN">CompanyABN value</param>
        ''' <param name="CompanyDate">CompanyDate value</param>
        ''' <param name="CompanyIsActive">CompanyIsActive value</param>
        ''' <param name="CompanyNote">CompanyNote value</param>
        ''' <param name="CompanyTypeID">CompanyTypeID value</param>
        ''' <param name="CompanyWebsite">CompanyWebsite value</param>
        ''' <returns>A new "clsDrxCompanies" row added to this data 
        ''' table</returns>
        '''------------------------------------------------------------------------------
        Public Overloads Function AddxCompaniesRow( _
                ByVal CompanyID As Long, ByVal CompanyCode As String, _
                ByVal CompanyName As String, ByVal CompanyABN As String, _
                ByVal CompanyDate As Date, ByVal CompanyIsActive As Boolean, _
                ByVal CompanyNote As String, ByVal CompanyTypeID As Long, _
                ByVal CompanyWebsite As String _
            ) As clsDrxCompanies
            Dim rowxCompanies As clsDrxCompanies = CType(Me.NewRow, clsDrxCompanies)
            ' ItemArray assigns by position, so this order must match the column order added in
            ' InitClass. For example, element 4 must be CompanyDate.
            Dim columnValuesArray() As Object = New Object() { _
                    CompanyID, CompanyCode, CompanyName, CompanyABN, _
                    CompanyDate, CompanyIsActive, CompanyNote, CompanyTypeID, _
                    CompanyWebsite}
            ' A Nothing element in ItemArray leaves that column at DBNull. The Add below then
            ' fails, because InitClass disallows nulls in every column.
            rowxCompanies.ItemArray = columnValuesArray
            Me.Rows.Add(rowxCompanies)
            Return rowxCompanies
        End Function
#End Region

#Region "clsDtxCompanies overrides"
        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Create a copy of this table.
        ''' </summary>
        ''' <returns>A copy of this table</returns>
        '''------------------------------------------------------------------------------
        Public Overrides Function Clone() As System.Data.DataTable
            ' The base Clone starts from CreateInstance, which already ran InitClass, then resets
            ' it and adds copies of this table's columns. The m_dc fields would still point at the
            ' discarded columns, so InitVars rebinds them by name to the clone's own columns.
            Dim cln As clsDtxCompanies = CType(MyBase.Clone, clsDtxCompanies)
            cln.InitVars()
            Return cln
        End Function

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Create a new instance of this table's type.
        ''' </summary>
        ''' <returns>New instance of this table's type</returns>
        '''------------------------------------------------------------------------------
        Protected Overrides Function CreateInstance() As _
                System.Data.DataTable
            ' The base Clone and copy operations call this, so copies stay clsDtxCompanies instead
            ' of a plain DataTable.
            Return New clsDtxCompanies()
        End Function
#End Region

#Region "clsDtxCompanies Local Methods"
        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Initialize table variables on the current table using the 
        ''' base data table columns.
        ''' </summary>
        '''------------------------------------------------------------------------------
        Friend Sub InitVars()
            ' The columns are found by name. If a column is missing, the lookup gives Nothing, and
            ' the matching accessor then returns Nothing.
            m_dcCompanyID = MyBase.Columns(FieldNameCompanyID)
            m_dcCompanyCode = MyBase.Columns(FieldNameCompanyCode)
            m_dcCompanyName = MyBase.Columns(FieldNameCompanyName)
            m_dcCompanyABN = MyBase.Columns(FieldNameCompanyABN)
            m_dcCompanyDate = MyBase.Columns(FieldNameCompanyDate)
            m_dcCompanyIsActive = MyBase.Columns(FieldNameCompanyIsActive)
            m_dcCompanyNote = MyBase.Columns(FieldNameCompanyNote)
            m_dcCompanyTypeID = MyBase.Columns(FieldNameCompanyTypeID)
            m_dcCompanyWebsite = MyBase.Columns(FieldNameCompanyWebsite)
        End Sub

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Create a table with initialized table columns.
        ''' </summary>
        '''------------------------------------------------------------------------------
        Private Sub InitClass()
            ' The order in which columns are added here fixes the ItemArray positions used by
            ' AddxCompaniesRow.
            m_dcCompanyID = New System.Data.DataColumn( _
                    FieldNameCompanyID, _
                    GetType(System.Int64), _
                    Nothing, _
                    System.Data.MappingType.Element _
            )
            ' Every column in this table disallows null, so a row must have all nine values set
            ' before it can be added.
            m_dcCompanyID.AllowDBNull = False
            MyBase.Columns.Add(m_dcCompanyID)

            m_dcCompanyCode = New System.Data.DataColumn( _
                    FieldNameCompanyCode, _
                    GetType(System.String), _
                    Nothing, _
                    System.Data.MappingType.Element _
            )
            m_dcCompanyCode.AllowDBNull = False
            MyBase.Columns.Add(m_dcCompanyCode)

            m_dcCompanyName = New System.Data.DataColumn( _
                    FieldNameCompanyName, _
                    GetType(System.String), _
                    Nothing, _
                    System.Data.MappingType.Element _
            )
            m_dcCompanyName.AllowDBNull = False
            MyBase.Columns.Add(m_dcCompanyName)

            m_dcCompanyABN = New System.Data.DataColumn( _
                    FieldNameCompanyABN, _
                    GetType(System.String), _
                    Nothing, _
                    System.Data.MappingType.Element _
            )
            m_dcCompanyABN.AllowDBNull = False
            MyBase.Columns.Add(m_dcCompanyABN)

            m_dcCompanyDate = New System.Data.DataColumn( _
                    FieldNameCompanyDate, _
                    GetType(System.DateTime), _
                    Nothing, _
                    System.Data.MappingType.Element _
            )
            m_dcCompanyDate.AllowDBNull = False
            MyBase.Columns.Add(m_dcCompanyDate)

            m_dcCompanyIsActive = New System.Data.DataColumn( _
                    FieldNameCompanyIsActive, _
                    GetType(System.Boolean), _
                    Nothing, _
                    System.Data.MappingType.Element _
            )
            m_dcCompanyIsActive.AllowDBNull = False
            MyBase.Columns.Add(m_dcCompanyIsActive)

            m_dcCompanyNote = New System.Data.DataColumn( _
                    FieldNameCompanyNote, _
                    GetType(System.String), _
                    Nothing, _
                    System.Data.MappingType.Element _
            )
            m_dcCompanyNote.AllowDBNull = False
            MyBase.Columns.Add(m_dcCompanyNote)

            m_dcCompanyTypeID = New System.Data.DataColumn( _
                    FieldNameCompanyTypeID, _
                    GetType(System.Int64), _
                    Nothing, _
                    System.Data.MappingType.Element _
            )
            m_dcCompanyTypeID.AllowDBNull = False
            MyBase.Columns.Add(m_dcCompanyTypeID)

            m_dcCompanyWebsite = New System.Data.DataColumn( _
                    FieldNameCompanyWebsite, _
                    GetType(System.String), _
                    Nothing, _
                    System.Data.MappingType.Element _
            )
            m_dcCompanyWebsite.AllowDBNull = False
            MyBase.Columns.Add(m_dcCompanyWebsite)
        End Sub

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Create a new typed row on the current table using the
        ''' default builder method.
        ''' </summary>
        ''' <returns>New typed row</returns>
        '''------------------------------------------------------------------------------
        Public Function NewxCompaniesRow() As clsDrxCompanies
            Return CType(Me.NewRow, clsDrxCompanies)
        End Function

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Create a new row from the current table using the given
        ''' builder.
        ''' </summary>
        ''' <param name="builder">Row builder</param>
        ''' <returns>New typed row</returns>
        '''------------------------------------------------------------------------------
        Protected Overrides Function NewRowFromBuilder( _
                ByVal builder As System.Data.DataRowBuilder _
                ) As System.Data.DataRow
            ' NewRow calls this builder, so every row this table creates is a clsDrxCompanies. The
            ' casts in Item, NewxCompaniesRow and the event raisers rely on that.
            Return New clsDrxCompanies(builder)
        End Function

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Provides access to run-time handles for the current row
        ''' type.
        ''' </summary>
        ''' <returns>Current data row type</returns>
        '''------------------------------------------------------------------------------
        Protected Overrides Function GetRowType() As System.Type
            ' DataTable.Select builds its result array with this row type, which is why the lookup
            ' methods can cast the result of Select to clsDrxCompanies() without failing.
            Return GetType(clsDrxCompanies)
        End Function
#End Region

#Region "clsDtxCompanies Event Raising methods"
        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Raise the typed event "xCompaniesRowChanged" after creating
        ''' an event argument from the given data row.
        ''' </summary>
        ''' <param name="e">Service supplied data row change arguments</param>
        '''------------------------------------------------------------------------------
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            ' The base handlers run first, then the typed event carries the same row and action.
            MyBase.OnRowChanged(e)
            If (Not (Me.xCompaniesRowChangedEvent) Is Nothing) Then
                RaiseEvent xCompaniesRowChanged( _
                    Me, _
                    New clsDtxCompaniesRowChangeEventArgs( _
                        CType(e.Row, clsDrxCompanies), _
                        e.Action _
                    ) _
                )
            End If
        End Sub

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Raise the typed event "xCompaniesRowChanging" after creating
        ''' an event argument from the given data row.
        ''' </summary>
        ''' <param name="e">Service supplied data row change arguments</param>
        '''------------------------------------------------------------------------------
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            ' The base handlers run first, then the typed event carries the same row and action,
            ' so a handler that throws here stops the change.
            MyBase.OnRowChanging(e)
            If (Not (Me.xCompaniesRowChangingEvent) Is Nothing) Then
                RaiseEvent xCompaniesRowChanging( _
                    Me, _
                    New clsDtxCompaniesRowChangeEventArgs( _
                        CType(e.Row, clsDrxCompanies), _
                        e.Action _
                    ) _
                )
            End If
        End Sub

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Raise the typed event "xCompaniesRowDeleted" after creating
        ''' an event argument from the given data row.
        ''' </summary>
        ''' <param name="e">Service supplied data row change arguments</param>
        '''------------------------------------------------------------------------------
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            ' The base handlers run first, then the typed event carries the same row and action.
            MyBase.OnRowDeleted(e)
            If (Not (Me.xCompaniesRowDeletedEvent) Is Nothing) Then
                RaiseEvent xCompaniesRowDeleted( _
                    Me, _
                    New clsDtxCompaniesRowChangeEventArgs( _
                        CType(e.Row, clsDrxCompanies), _
                        e.Action _
                    ) _
                )
            End If
        End Sub

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Raise the typed event "xCompaniesRowDeleting" after creating
        ''' an event argument from the given data row.
        ''' </summary>
        ''' <param name="e">Service supplied data row change arguments</param>
        '''------------------------------------------------------------------------------
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            ' The base handlers run first, then the typed event carries the same row and action.
            MyBase.OnRowDeleting(e)
            If (Not (Me.xCompaniesRowDeletingEvent) Is Nothing) Then
                RaiseEvent xCompaniesRowDeleting( _
                    Me, _
                    New clsDtxCompaniesRowChangeEventArgs( _
                        CType(e.Row, clsDrxCompanies), _
                        e.Action _
                    ) _
                )
            End If
        End Sub

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Removes a clsDrxCompanies row from the collection.  Does nothing 
        ''' with the database data, but may throw an exception if the row is
        ''' nested within table relationships.
        ''' </summary>
        ''' <param name="row">clsDrxCompanies to remove</param>
        '''------------------------------------------------------------------------------
        Public Sub RemovexCompaniesRow(ByVal row As clsDrxCompanies)
            ' Unlike calling Delete on the row, the row is dropped at once and is not kept in a
            ' Deleted state. Nothing then records it for a later database update.
            Me.Rows.Remove(row)
        End Sub
#End Region

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Handler for the typed row change events of this table.
        ''' </summary>
        ''' <param name="sender">Sending object (this table)</param>
        ''' <param name="e">Row change arguments (row and change action)</param>
        '''------------------------------------------------------------------------------
        Public Delegate Sub xCompaniesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxCompaniesRowChangeEventArgs)

    End Class
#End Region

#Region "clsDrxCompanies Data Row Definition"
    '''----------------------------------------------------------------------
    ''' <summary>
    ''' Typed Data Row representing a record in the "xCompanies" database table.
    ''' </summary>
    '''----------------------------------------------------------------------
    Partial Friend Class clsDrxCompanies
        Inherits System.Data.DataRow

#Region "clsDrxCompanies Table member variable"
        ''' <summary>
        ''' This is set once in the constructor and is never reassigned.
        ''' </summary>
        Private m_dtxCompanies As clsDtxCompanies
#End Region

#Region "clsDrxCompanies Constructors"
        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Create a new row from an existing row builder and initialise
        ''' the table variable.
        ''' </summary>
        ''' <param name="rb">A row builder</param>
        '''------------------------------------------------------------------------------
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The row keeps its owning typed table so the accessors can reach its column objects.
            ' This holds because rows are only built through NewRowFromBuilder.
            m_dtxCompanies = CType(Me.Table, clsDtxCompanies)
        End Sub
#End Region

#Region "clsDrxCompanies Column accessor properties"
        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Get or Set the value of CompanyID
        ''' </summary>
        ''' <value>CompanyID value</value>
        '''------------------------------------------------------------------------------
        Public Property CompanyID() As Long
            Get
                ' A row from NewxCompaniesRow holds DBNull until it is set, and casting DBNull to
                ' Long throws here.
                Return CType(Me(m_dtxCompanies.CompanyIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                ' The assignment is checked against the column's Int64 type at once.
                Me(m_dtxCompanies.CompanyIDColumn) = Value
            End Set
        End Property

        '''------------------------------------------------------------------------------
        ''' <summary>
        ''' Get or Set the value of CompanyCode
        ''' </summary>
        ''' <value>CompanyCode value</value>
        '''------------------------------------------------------------------------------
        Public Property CompanyCode() As String
            Get
                ' A row from NewxCompaniesRow holds DBNull until it is set, and casting DBNull to
                ' String throws here.
                Return CType(Me(m_dtxCompanies.CompanyCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                ' The column disallows null, so assigning Nothing leaves DBNull, which fails when
                ' the row is added or its edit ends.
                Me(m_dtxCompanies.CompanyCodeColumn) = Value
            End Set
        End Property
#End Region

    End Class
#End Region

End Class
