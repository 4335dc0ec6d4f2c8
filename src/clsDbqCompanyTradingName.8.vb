Partial Friend NotInheritable Class clsDbqCompanyTradingName


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' DELETE method, for a DataRow object.
    ''' </summary>
    ''' <param name="scConnection">Connection to execute DELETE method on</param>
    ''' <param name="lngCompanyTradingNameID">Unique identifying value for row to be deleted</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Sub Delete( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal lngCompanyTradingNameID As Long)
        Try

            Dim strSQL As String = "DELETE FROM [qCompanyTradingName] WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

            Using cmdDelete As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds.
                cmdDelete.CommandTimeout = 30
                ' AddWithValue infers BigInt from the Long, matching the type
                ' ParamCompanyTradingNameID sets.
                cmdDelete.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)
                ' The affected row count is discarded, so a key that matches nothing completes
                ' without error.
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so that they are not wrapped like other errors.
            Throw

        Catch excError As Exception
            ' Any other failure, including a closed connection, becomes an ApplicationException
            ' carrying the original message and keeping the original as InnerException.
            Throw New ApplicationException("clsDbqCompanyTradingName.Delete: Error deleting data from table ""qCompanyTradingName"": " & excError.Message, excError)

        Finally

        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' DELETE method, for a DataTable object using a where clause.
    ''' </summary>
    ''' <param name="scConnection">Connection to execute DELETE method on</param>
    ''' <param name="aspParams">List of SqlParameter objects with values to filter records by</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Sub Delete( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try

            Dim spParam As SqlClient.SqlParameter
            Dim strSQL As String
            Dim lstFields As New List(Of String)

            ' First build the base SQL string
            strSQL = "DELETE FROM [qCompanyTradingName]"

            ' Now let's add the field names
            For Each spParam In aspParams
                ' The same name serves as the SQL placeholder and, once stripped, as the column
                ' name. A name without the '@' stops the whole delete before any SQL runs.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' Builds one equality test per parameter, with the column name taken from the
                ' parameter name. For "@CompanyID" this gives "[CompanyID] = @CompanyID". Trim
                ' removes every leading and trailing '@', so the rest of the name must match a
                ' column name exactly.
                lstFields.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
            Next

            ' Now add the where filter
            If lstFields.Count > 0 Then
                ' Tests are joined with AND, so a row is deleted only when it matches every
                ' parameter. With no parameters no WHERE clause is added, and the statement
                ' deletes every row in [qCompanyTradingName].
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            Using cmdDelete As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdDelete.CommandTimeout = 30
                ' The caller's parameter objects are attached to this command. ADO.NET refuses to
                ' add a parameter that already belongs to another command's collection, so each
                ' call needs freshly built parameters, such as those from the Param helpers below.
                cmdDelete.Parameters.AddRange(aspParams)
                ' The affected row count is discarded, so a filter that matches nothing completes
                ' without error.
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Delete: Error deleting data from table ""qCompanyTradingName"": " & excError.Message, excError)

        Finally

        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' DELETE method, for a DataRow object.
    ''' </summary>
    ''' <param name="scConnection">Open Connection to execute DELETE method on</param>
    ''' <param name="stTransaction">Pending Transaction to execute DELETE method on</param>
    ''' <param name="lngCompanyTradingNameID">Unique identifying value for row to be deleted</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Sub Delete( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal lngCompanyTradingNameID As Long)
        Try

            Dim strSQL As String = "DELETE FROM [qCompanyTradingName] WHERE [CompanyTradingNameID] = @CompanyTradingNameID"

            ' The transaction must be the pending one on scConnection. ADO.NET rejects a command
            ' on a connection with a pending local transaction unless that transaction is
            ' assigned, so this overload is the one to use inside a transaction.
            Using cmdDelete As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddWithValue("@CompanyTradingNameID", lngCompanyTradingNameID)
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Delete: Error deleting data from table ""qCompanyTradingName"": " & excError.Message, excError)

        Finally

        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' DELETE method, for a DataTable object using a where clause.
    ''' </summary>
    ''' <param name="scConnection">Open Connection to execute DELETE method on</param>
    ''' <param name="stTransaction">Pending Transaction to execute DELETE method on</param>
    ''' <param name="aspParams">List of SqlParameter objects with values to filter records by</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Sub Delete( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try

            Dim spParam As SqlClient.SqlParameter
            Dim strSQL As String
            Dim lstFields As New List(Of String)

            ' First build the base SQL string
            strSQL = "DELETE FROM [qCompanyTradingName]"

            ' Now let's add the field names
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                lstFields.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
            Next

            ' Now add the where filter
            If lstFields.Count > 0 Then
                ' As in the overload without a transaction, an empty parameter list leaves out the
                ' WHERE clause, so every row in the table is deleted.
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            ' As in the keyed overload, the transaction must be the pending one on scConnection,
            ' or the command is rejected.
            Using cmdDelete As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddRange(aspParams)
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.Delete: Error deleting data from table ""qCompanyTradingName"": " & excError.Message, excError)

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' LookupDataRowFromTable: Retrieve a data row from a table object by a where clause.
    ''' </summary>
    ''' <param name="dtTable">clsDtqCompanyTradingName data table to be searched</param>
    ''' <param name="aspParams">List of SqlParameter objects with values to filter records by</param>
    ''' <returns>clsDrqCompanyTradingName or Nothing</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function LookupDataRowFromTable( _
            ByVal dtTable As clsDtqCompanyTradingName, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDrqCompanyTradingName
        Dim lstWhere As New List(Of String)
        Dim drTarget() As clsDrqCompanyTradingName

        Try

            ' Each parameter becomes a term of a DataTable filter expression, not SQL. String is
            ' tested before IsNumeric so that a numeric-looking string such as "123" stays quoted
            ' and compares as text.
            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                ElseIf TypeOf (spParam.Value) Is String Then
                    ' Single quotes are doubled to keep them inside the literal: it's becomes
                    ' 'it''s'.
                    lstWhere.Add(spParam.ParameterName.Substring(1) & " = '" & _
                            CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf (spParam.Value) Is Boolean Then
                    ' CStr gives True or False, which the filter syntax reads as Boolean literals.
                    lstWhere.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CType(spParam.Value, Boolean)))
                ElseIf TypeOf (spParam.Value) Is Date Then
                    ' Dates are written between # marks with the invariant culture, so the filter
                    ' parses them the same way under any regional setting.
                    lstWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Invariant formatting keeps '.' as the decimal separator: 1234.5 is written
                    ' as 1234.5, never 1234,5.
                    lstWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf (spParam.Value) Is System.Guid Then
                    ' Guids are compared as quoted text.
                    lstWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    ' Any other type, DBNull included, is rejected, so a lookup cannot filter on a
                    ' null value.
                    Throw New ApplicationException("Cannot select by data type '" + spParam.Value.GetType.ToString + "' on field [" + spParam.ParameterName.Substring(1) + "]")
                End If

            Next

            ' With no parameters the filter is empty and Select returns all rows. Column names are
            ' written without brackets, so they must be plain identifiers. The cast to the typed
            ' array works because GetRowType makes Select build its result as
            ' clsDrqCompanyTradingName().
            drTarget = CType(dtTable.Select(String.Join(" AND ", lstWhere.ToArray)), clsDrqCompanyTradingName())

            ' No match gives Nothing rather than an exception.
            If drTarget Is Nothing OrElse drTarget.Length = 0 Then
                Return Nothing
            End If

            ' Only the first match is returned; any further matches are ignored.
            Return drTarget(0)

        Catch excError As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.LookupDataRowFromTable: Error filtering data in table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' LookupDataTableFromTable: Retrieve a data table object from a table object by a where clause.
    ''' </summary>
    ''' <param name="dtTable">clsDtqCompanyTradingName data table to be searched</param>
    ''' <param name="aspParams">List of SqlParameter objects with values to filter records by</param>
    ''' <returns>clsDtqCompanyTradingName or Nothing</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function LookupDataTableFromTable( _
            ByVal dtTable As clsDtqCompanyTradingName, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDtqCompanyTradingName
        Dim lstWhere As New List(Of String)
        Dim spParam As SqlClient.SqlParameter
        Dim drTarget() As clsDrqCompanyTradingName
        Dim drRow As clsDrqCompanyTradingName
        Dim dtReturn As clsDtqCompanyTradingName

        Try

            ' The result is always a new table, empty when nothing matches, so this function never
            ' returns Nothing.
            dtReturn = New clsDtqCompanyTradingName

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                ElseIf TypeOf (spParam.Value) Is String Then
                    lstWhere.Add(spParam.ParameterName.Substring(1) & " = '" & _
                            CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf (spParam.Value) Is Boolean Then
                    lstWhere.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CType(spParam.Value, Boolean)))
                ElseIf TypeOf (spParam.Value) Is Date Then
                    lstWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf (spParam.Value) Is System.Guid Then
                    lstWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" + spParam.Value.GetType.ToString + "' on field [" + spParam.ParameterName.Substring(1) + "]")
                End If

            Next

            ' With no parameters every row of dtTable is copied. The cast relies on GetRowType, as
            ' in LookupDataRowFromTable.
            drTarget = CType(dtTable.Select(String.Join(" AND ", lstWhere.ToArray)), clsDrqCompanyTradingName())

            If Not drTarget Is Nothing Then
                For Each drRow In drTarget
                    ' ImportRow copies each row with its values and row state into the new table;
                    ' the rows stay in dtTable as well.
                    dtReturn.ImportRow(drRow)
                Next
            End If

        Catch excError As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbqCompanyTradingName.LookupDataTableFromTable: Error filtering data in table ""qCompanyTradingName"": " & excError.Message, excError)

        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' The name after '@' must equal the column name, because Delete and the lookups derive the
    ''' column from it. BigInt matches the Int64 column.
    ''' </summary>
    Friend Shared Function ParamCompanyTradingNameID(ByVal lngCompanyTradingNameID As Long) As SqlClient.SqlParameter
        ParamCompanyTradingNameID = New SqlClient.SqlParameter
        With ParamCompanyTradingNameID
            .ParameterName = "@CompanyTradingNameID"
            .SqlDbType = SqlDbType.BigInt
            .Value = lngCompanyTradingNameID
        End With
    End Function

    ''' <summary>
    ''' The name after '@' must equal the column name; BigInt matches the Int64 column.
    ''' </summary>
    Friend Shared Function ParamCompanyID(ByVal lngCompanyID As Long) As SqlClient.SqlParameter
        ParamCompanyID = New SqlClient.SqlParameter
        With ParamCompanyID
            .ParameterName = "@CompanyID"
            .SqlDbType = SqlDbType.BigInt
            .Value = lngCompanyID
        End With
    End Function

    ''' <summary>
    ''' The name after '@' must equal the column name; BigInt matches the Int64 column.
    ''' </summary>
    Friend Shared Function ParamTradingNameID(ByVal lngTradingNameID As Long) As SqlClient.SqlParameter
        ParamTradingNameID = New SqlClient.SqlParameter
        With ParamTradingNameID
            .ParameterName = "@TradingNameID"
            .SqlDbType = SqlDbType.BigInt
            .Value = lngTradingNameID
        End With
    End Function

    ''' <summary>
    ''' Typed table for qCompanyTradingName with three non-null Int64 columns; its rows are always
    ''' clsDrqCompanyTradingName.
    ''' </summary>
    Friend Class clsDtqCompanyTradingName
        Inherits TypedTableBase(Of clsDrqCompanyTradingName)

        Private m_dcCompanyTradingNameID As DataColumn
        Private m_dcCompanyID As DataColumn
        Private m_dcTradingNameID As DataColumn

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	New instance of clsDtqCompanyTradingName DataTable.
        ''' </Summary>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public Sub New()
            MyBase.New()

            ' TableName must be set
            Me.TableName = "qCompanyTradingName"

            ' BeginInit and EndInit bracket the column setup in InitClass.
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	New instance of clsDtqCompanyTradingName from passed-in DataTable object.
        ''' </Summary>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()

            ' TableName must be set
            Me.TableName = table.TableName
            ' Case sensitivity, locale and namespace are copied only where the source table
            ' differs from its DataSet, so table must belong to a DataSet.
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

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Constructor for clsDtqCompanyTradingName that deserializes itself
        '''     from the passed SerializationInfo and StreamingContext values.
        ''' </Summary>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            ' The base constructor restores the columns from the serialized data, so only the
            ' column fields need relinking by name.
            InitVars()
        End Sub

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Table column object for field [CompanyTradingNameID].
        ''' </Summary>
        ''' <value>DataColumn object</value>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public ReadOnly Property CompanyTradingNameIDColumn() As DataColumn
            Get
                Return m_dcCompanyTradingNameID
            End Get
        End Property

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Table column object for field [CompanyID].
        ''' </Summary>
        ''' <value>DataColumn object</value>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return m_dcCompanyID
            End Get
        End Property

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Table column object for field [TradingNameID].
        ''' </Summary>
        ''' <value>DataColumn object</value>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public ReadOnly Property TradingNameIDColumn() As DataColumn
            Get
                Return m_dcTradingNameID
            End Get
        End Property

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Retrieve row count for this table.
        ''' </Summary>
        ''' <value>Integer</value>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Iterator for retrieving row objects from the table.
        ''' </Summary>
        ''' <value>clsDrqCompanyTradingName object</value>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrqCompanyTradingName
            Get
                Return CType(Me.Rows(index), clsDrqCompanyTradingName)
            End Get
        End Property

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Row changing event declaration.
        ''' </Summary>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public Event qCompanyTradingNameRowChanging As qCompanyTradingNameRowChangeEventHandler
        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Row changed event declaration.
        ''' </Summary>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public Event qCompanyTradingNameRowChanged As qCompanyTradingNameRowChangeEventHandler
        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Row deleting event declaration.
        ''' </Summary>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public Event qCompanyTradingNameRowDeleting As qCompanyTradingNameRowChangeEventHandler
        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Row deleted event declaration.
        ''' </Summary>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public Event qCompanyTradingNameRowDeleted As qCompanyTradingNameRowChangeEventHandler

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Add a clsDrqCompanyTradingName object to this table.
        ''' </Summary>
        ''' <param name="row">clsDrqCompanyTradingName object</param>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public Overloads Sub AddqCompanyTradingNameRow(ByVal row As clsDrqCompanyTradingName)
            Me.Rows.Add(row)
        End Sub

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Add a new clsDrqCompanyTradingName object to the table, using individual
        '''     values for each of the table's data columns.
        ''' </Summary>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public Overloads Function AddqCompanyTradingNameRow( _
            ByVal CompanyTradingNameID As Long, _
            ByVal CompanyID As Long, _
            ByVal TradingNameID As Long) As clsDrqCompanyTradingName

            Dim row As clsDrqCompanyTradingName = CType(Me.NewRow, clsDrqCompanyTradingName)
            ' Values must follow the column order set in InitClass: CompanyTradingNameID, then
            ' CompanyID, then TradingNameID. Reordering the columns there would silently swap
            ' these values.
            Dim columnValuesArray() As Object = New Object() { _
                CompanyTradingNameID, _
                CompanyID, _
                TradingNameID}
            row.ItemArray = columnValuesArray
            Me.Rows.Add(row)
            Return row
        End Function

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Strongly-typed Clone method returns same table object type.
        ''' </Summary>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As clsDtqCompanyTradingName = CType(MyBase.Clone(), clsDtqCompanyTradingName)
            ' InitVars points the column fields at the columns the clone holds, looked up by name.
            cln.InitVars()
            Return cln
        End Function

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Strongly-typed factory method to create new table objects. Returns same table object type.
        ''' </Summary>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtqCompanyTradingName()
        End Function

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Initialize object variables by linking to table columns.
        ''' </Summary>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Friend Sub InitVars()
            ' Columns are found by name; a name not in the table leaves its field Nothing.
            m_dcCompanyTradingNameID = Me.Columns(FieldNameCompanyTradingNameID)
            m_dcCompanyID = Me.Columns(FieldNameCompanyID)
            m_dcTradingNameID = Me.Columns(FieldNameTradingNameID)
        End Sub

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Initialize class property settings for table.
        ''' </Summary>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Private Sub InitClass()
            m_dcCompanyTradingNameID = New DataColumn(FieldNameCompanyTradingNameID, _
                GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            ' No column accepts DBNull, so a row from NewqCompanyTradingNameRow must have all
            ' three values set before it is added, or adding it throws.
            m_dcCompanyTradingNameID.AllowDBNull = False
            Me.Columns.Add(m_dcCompanyTradingNameID)

            m_dcCompanyID = New DataColumn(FieldNameCompanyID, _
                GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcCompanyID.AllowDBNull = False
            Me.Columns.Add(m_dcCompanyID)

            m_dcTradingNameID = New DataColumn(FieldNameTradingNameID, _
                GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcTradingNameID.AllowDBNull = False
            Me.Columns.Add(m_dcTradingNameID)
        End Sub

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Create a new clsDrqCompanyTradingName object using the DataTable's standard DataRowBuilder object.
        ''' </Summary>
        ''' <returns>clsDrqCompanyTradingName object.</returns>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public Function NewqCompanyTradingNameRow() As clsDrqCompanyTradingName
            Return CType(Me.NewRow, clsDrqCompanyTradingName)
        End Function

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Virtual method that generates a strongly-typed DataRow object. Value returned depends on the
        '''     current table object.
        ''' </Summary>
        ''' <returns>clsDrqCompanyTradingName object.</returns>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Every row this table creates, whether by NewRow or by ImportRow, is built here as
            ' clsDrqCompanyTradingName. The CType casts of Me.NewRow in this file rely on that.
            Return New clsDrqCompanyTradingName(builder)
        End Function

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Virtual method that determines and returns specific DataRow type from the
        '''     DataTable parent object.
        ''' </Summary>
        ''' <returns>Type clsDrqCompanyTradingName object.</returns>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Protected Overrides Function GetRowType() As System.Type
            ' Select uses this type when it creates its result array, which lets the lookups cast
            ' that array to clsDrqCompanyTradingName().
            Return GetType(clsDrqCompanyTradingName)
        End Function

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Raises the RowChanged event.
        ''' </Summary>
        ''' <param name="e">clsDtqCompanyTradingNameRowChangeEventArgs object</param>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' The base handler runs first, so plain RowChanged handlers see the change before the
            ' typed event. The check on the event's backing field skips building event arguments
            ' when nothing is subscribed.
            MyBase.OnRowChanged(e)
            If (Not (qCompanyTradingNameRowChangedEvent) Is Nothing) Then
                RaiseEvent qCompanyTradingNameRowChanged(Me, New clsDtqCompanyTradingNameRowChangeEventArgs(CType(e.Row, clsDrqCompanyTradingName), e.Action))
            End If
        End Sub

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Raises the RowChanging event.
        ''' </Summary>
        ''' <param name="e">clsDtqCompanyTradingNameRowChangeEventArgs object</param>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            ' Base first, then the typed event, and only when it has subscribers.
            MyBase.OnRowChanging(e)
            If (Not (qCompanyTradingNameRowChangingEvent) Is Nothing) Then
                RaiseEvent qCompanyTradingNameRowChanging(Me, New clsDtqCompanyTradingNameRowChangeEventArgs(CType(e.Row, clsDrqCompanyTradingName), e.Action))
            End If
        End Sub

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Raises the RowDeleted event.
        ''' </Summary>
        ''' <param name="e">clsDtqCompanyTradingNameRowChangeEventArgs object</param>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            ' Base first, then the typed event, and only when it has subscribers.
            MyBase.OnRowDeleted(e)
            If (Not (qCompanyTradingNameRowDeletedEvent) Is Nothing) Then
                RaiseEvent qCompanyTradingNameRowDeleted(Me, New clsDtqCompanyTradingNameRowChangeEventArgs(CType(e.Row, clsDrqCompanyTradingName), e.Action))
            End If
        End Sub

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Raises the RowDeleting event.
        ''' </Summary>
        ''' <param name="e">clsDtqCompanyTradingNameRowChangeEventArgs object</param>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            ' Base first, then the typed event, and only when it has subscribers.
            MyBase.OnRowDeleting(e)
            If (Not (qCompanyTradingNameRowDeletingEvent) Is Nothing) Then
                RaiseEvent qCompanyTradingNameRowDeleting(Me, New clsDtqCompanyTradingNameRowChangeEventArgs(CType(e.Row, clsDrqCompanyTradingName), e.Action))
            End If
        End Sub

        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Remove a clsDrqCompanyTradingName object from this table.
        ''' </Summary>
        ''' <param name="row">clsDrqCompanyTradingName object</param>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public Sub RemoveqCompanyTradingNameRow(ByVal row As clsDrqCompanyTradingName)
            ' Rows.Remove detaches the row at once rather than marking it Deleted, so it takes no
            ' part in a later update.
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub qCompanyTradingNameRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtqCompanyTradingNameRowChangeEventArgs)

    End Class

    '''------------------------------------------------------------------------------
    ''' <Summary>
    ''' 	Represents strongly-typed DataRow for this table.
    ''' </Summary>
    ''' <remarks>
    ''' </remarks>
    '''------------------------------------------------------------------------------
    Partial Friend Class clsDrqCompanyTradingName
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The owning table is cached once so each property can reach its column objects. The
            ' cast requires the row to be built by a clsDtqCompanyTradingName.
            m_dtqCompanyTradingName = CType(Me.Table, clsDtqCompanyTradingName)
        End Sub
#Region "Property Field : [CompanyTradingNameID]"
        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Current DataRow value for table field [CompanyTradingNameID].
        ''' </Summary>
        ''' <value>Long</value>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public Property CompanyTradingNameID() As Long
            Get
                ' Reading before a value is set throws, since the field still holds DBNull, which
                ' cannot be cast to Long.
                Return CType(Me(m_dtqCompanyTradingName.CompanyTradingNameIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(m_dtqCompanyTradingName.CompanyTradingNameIDColumn) = value
            End Set
        End Property
#End Region
#Region "Property Field : [CompanyID]"
        '''------------------------------------------------------------------------------
        ''' <Summary>
        ''' 	Current DataRow value for table field [CompanyID].
        ''' </Summary>
        ''' <value>Long</value>
        ''' <remarks>
        ''' </remarks>
        '''------------------------------------------------------------------------------
        Public Property CompanyID() As Long
            Get
                ' As with CompanyTradingNameID, reading an unset value throws because DBNull
                ' cannot be cast to Long.
                Return CType(Me(m_dtqCompanyTradingName.CompanyIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(m_dtqCompanyTradingName.CompanyIDColumn) = value
            End Set
        End Property
#End Region

    End Class

End Class
