' Deletes rows from the xCompanyTypes SQL Server table and filters an in-memory typed copy of that
' table. Both paths are driven by SqlParameter objects whose names, minus the leading "@", double
' as column names. The Param* factories build those parameters. Delete turns each one into an
' AND-ed equality in the SQL text, while the two Lookup functions turn each value into a literal
' inside a DataTable.Select filter. The nested table, row and event-args classes give typed access
' to the three columns; the row properties depend on the table's column fields, which InitClass or
' InitVars must bind first. Failures other than a thread abort are rethrown as an
' ApplicationException that wraps the original.
Partial Friend NotInheritable Class clsDbxCompanyTypes

#Region " Methods "

    ''' <summary>
    ''' Runs without a transaction, so it uses only the connection, which the caller must have
    ''' opened. Each parameter becomes one equality test, and all tests are joined with AND.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim lstAndList As New List(Of String)

            Dim spParam As SqlClient.SqlParameter

            Dim strSQL As String = "DELETE FROM [xCompanyTypes]"

            ' With no parameters the loop adds nothing and no WHERE clause is appended, so every
            ' row in the table is deleted.
            For Each spParam In aspParams

                ' Thrown inside the Try, so the outer handler wraps this message a second time.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Trim strips every "@" at either end of the name. For example, "@CompanyTypeID"
                ' yields "[CompanyTypeID] = @CompanyTypeID", so the value still travels as a bound
                ' parameter rather than as SQL text.
                lstAndList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If lstAndList.Count > 0 Then strSQL &= " WHERE " & Join(lstAndList.ToArray, " AND ")

            Using Command As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Timeout is in seconds. After it elapses, the SqlException is caught below and
                ' wrapped.
                Command.CommandTimeout = 30

                ' AddRange attaches the caller's parameter objects themselves. The text built
                ' above refers to them by exactly the names checked in the loop.
                Command.Parameters.AddRange(aspParams)
                Command.ExecuteNonQuery()
            End Using
        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As System.Exception
            Throw New ApplicationException("clsDbxCompanyTypes.Delete: Error deleting data from table ""xCompanyTypes"": " & exThis.Message, exThis)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the single row with the given key inside the caller's transaction. The transaction
    ''' must belong to scConnection, or SqlCommand rejects it at execution.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngCompanyTypeID As Int64)

        Try
            Dim strSQL As String = "DELETE FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID"

            Using Command As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Command.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Int64 value, which matches the BigInt
                ' type used by ParamCompanyTypeID.
                Command.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)
                Command.ExecuteNonQuery()
            End Using
        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As System.Exception
            Throw New ApplicationException("clsDbxCompanyTypes.Delete: Error deleting data from table ""xCompanyTypes"": " & exThis.Message, exThis)
        End Try

    End Sub

    ''' <summary>
    ''' Same WHERE-building rules as the connection-only overload, but the command joins
    ''' stTransaction. An empty parameter list therefore deletes every row within that transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim lstAndList As New List(Of String)

            Dim spParam As SqlClient.SqlParameter

            Dim strSQL As String = "DELETE FROM [xCompanyTypes]"

            For Each spParam In aspParams

                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                lstAndList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If lstAndList.Count > 0 Then strSQL &= " WHERE " & Join(lstAndList.ToArray, " AND ")

            Using Command As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Command.CommandTimeout = 30

                Command.Parameters.AddRange(aspParams)
                Command.ExecuteNonQuery()
            End Using
        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As System.Exception
            Throw New ApplicationException("clsDbxCompanyTypes.Delete: Error deleting data from table ""xCompanyTypes"": " & exThis.Message, exThis)
        End Try

    End Sub

    ''' <summary>
    ''' Filters rows already loaded into dtTable and never touches the database. Each parameter
    ''' value is written as a literal in DataTable.Select expression syntax, and the first matching
    ''' row is returned, or Nothing when none match.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtxCompanyTypes, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxCompanyTypes

        Dim lstAndList As New List(Of String)

        Try

            Dim spParam As SqlClient.SqlParameter

            ' With no parameters the filter string is empty, Select returns all rows, and the
            ' first of them is returned.
            For Each spParam In aspParams

                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' The branch order matters: strings are caught before IsNumeric, so a string such
                ' as "12" is still compared as quoted text. Doubling each apostrophe keeps a value
                ' like O'Neil inside its quotes.
                If TypeOf spParam.Value Is String Then

                    lstAndList.Add(spParam.ParameterName.Substring(1) & " = '" & DirectCast( _
                        spParam.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf spParam.Value Is Boolean Then

                    ' Boolean.ToString produces True or False, which Select's expression parser
                    ' accepts as literals.
                    lstAndList.Add(spParam.ParameterName.Substring(1) & " = " & DirectCast( _
                        spParam.Value, Boolean).ToString)

                ElseIf TypeOf spParam.Value Is DateTime Then

                    ' The invariant date format with "#" delimiters gives the date literal form
                    ' that Select expects regardless of the current culture.
                    lstAndList.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then

                    ' Integers and other numeric values are formatted with the invariant number
                    ' format, so a decimal point is never written as a comma.
                    lstAndList.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

                ElseIf TypeOf spParam.Value Is Guid Then

                    ' A Guid is written as quoted text in the form "xxxxxxxx-xxxx-...".
                    lstAndList.Add(spParam.ParameterName.Substring(1) & " = '" & DirectCast( _
                        spParam.Value, Guid).ToString & "'")

                Else

                    ' Any other type is rejected, including DBNull, for which IsNumeric is False.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")

                End If

            Next

            ' The DirectCast succeeds because DataTable.Select builds its result array using the
            ' row type that GetRowType reports.
            Dim drResults() As clsDrxCompanyTypes = DirectCast(dtTable.Select(String.Join(" AND ", lstAndList.ToArray)), clsDrxCompanyTypes())

            If drResults Is Nothing OrElse drResults.Length = 0 Then Return Nothing

            Return drResults(0)

        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As System.Exception
            Throw New ApplicationException("clsDbxCompanyTypes.LookupDataRowFromTable: Error filtering data in table ""xCompanyTypes"": " & exThis.Message, exThis)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same filter building as LookupDataRowFromTable but copies every match into a fresh
    ''' typed table. A search with no matches returns an empty table, never Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtxCompanyTypes, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxCompanyTypes

        Dim lstAndList As New List(Of String)

        Try

            Dim spParam As SqlClient.SqlParameter

            Dim drResults() As clsDrxCompanyTypes
            Dim drResult As clsDrxCompanyTypes

            ' This table is created by the parameterless constructor, so it already has the three
            ' columns that ImportRow needs.
            Dim dtResults As New clsDtxCompanyTypes

            For Each spParam In aspParams

                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then

                    lstAndList.Add(spParam.ParameterName.Substring(1) & " = '" & DirectCast( _
                        spParam.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf spParam.Value Is Boolean Then

                    lstAndList.Add(spParam.ParameterName.Substring(1) & " = " & DirectCast( _
                        spParam.Value, Boolean).ToString)

                ElseIf TypeOf spParam.Value Is DateTime Then

                    lstAndList.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then

                    lstAndList.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

                ElseIf TypeOf spParam.Value Is Guid Then

                    lstAndList.Add(spParam.ParameterName.Substring(1) & " = '" & DirectCast( _
                        spParam.Value, Guid).ToString & "'")

                Else

                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")

                End If

            Next

            ' The filter is built in the same order and with the same literal formats as the row
            ' lookup. Changing one without the other makes the two functions disagree.
            drResults = DirectCast(dtTable.Select(String.Join(" AND ", lstAndList.ToArray)), clsDrxCompanyTypes())

            If drResults IsNot Nothing Then

                For Each drResult In drResults

                    ' ImportRow copies the values and row state, leaving dtTable's own rows
                    ' untouched.
                    dtResults.ImportRow(drResult)

                Next

            End If

            Return dtResults

        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As System.Exception
            Throw New ApplicationException("clsDbxCompanyTypes.LookupDataTableFromTable: Error filtering data in table ""xCompanyTypes"": " & exThis.Message, exThis)
        End Try

    End Function

#End Region

#Region " SQL Parameters "

    ''' <summary>
    ''' The parameter name must keep its "@" and match the column name, because Delete and the
    ''' Lookups derive the column from it.
    ''' </summary>
    Friend Shared Function ParamCompanyTypeID(ByVal lngCompanyTypeID As Int64) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {.ParameterName = "@CompanyTypeID", .SqlDbType = SqlDbType.BigInt, .Value = lngCompanyTypeID}

    End Function

    Friend Shared Function ParamCompanyTypeName(ByVal strCompanyTypeName As String) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {.ParameterName = "@CompanyTypeName", .SqlDbType = SqlDbType.VarChar, .Value = strCompanyTypeName}

    End Function

    ''' <summary>
    ''' Builds a contains-pattern for SQL LIKE. Bracketing "[", "%" and "_" makes them match
    ''' literally. For example, "A_B" becomes "%A[_]B%".
    ''' </summary>
    Friend Shared Function LikeParamCompanyTypeName(ByVal strCompanyTypeName As String) As SqlClient.SqlParameter

        ' "[" is escaped first so the brackets added for "%" and "_" are not escaped again.
        Return New SqlClient.SqlParameter With {.ParameterName = "@CompanyTypeName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strCompanyTypeName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}

    End Function

    Friend Shared Function ParamCompanyTypeShow(ByVal blnCompanyTypeShow As Boolean) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {.ParameterName = "@CompanyTypeShow", .SqlDbType = SqlDbType.Bit, .Value = blnCompanyTypeShow}

    End Function

#End Region

#Region " Data Table "

    ''' <summary>
    ''' Typed DataTable holding the three xCompanyTypes columns. Its column fields are the handles
    ''' the row class uses to read and write values.
    ''' </summary>
    Friend Class clsDtxCompanyTypes
        Inherits TypedTableBase(Of clsDrxCompanyTypes)

        ''' <summary>
        ''' These fields are set by InitClass on normal construction and by InitVars after cloning
        ''' or deserialization.
        ''' </summary>
        Private m_dcCompanyTypeID As DataColumn
        Private m_dcCompanyTypeName As DataColumn
        Private m_dcCompanyTypeShow As DataColumn

        ''' <summary>
        ''' Table name is set before InitClass, and the columns are added between BeginInit and
        ''' EndInit.
        ''' </summary>
        Public Sub New()
            Me.TableName = "xCompanyTypes"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings only and adds no columns. Reading table.DataSet requires
        ''' that the source table belongs to a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            ' Case sensitivity, locale and namespace are copied only where the source table
            ' overrides its DataSet's value; otherwise this table keeps its own defaults.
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

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data. InitVars then binds
        ''' the fields to them by name.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property CompanyTypeIDColumn() As DataColumn
            Get
                Return m_dcCompanyTypeID
            End Get
        End Property

        Public ReadOnly Property CompanyTypeNameColumn() As DataColumn
            Get
                Return m_dcCompanyTypeName
            End Get
        End Property

        Public ReadOnly Property CompanyTypeShowColumn() As DataColumn
            Get
                Return m_dcCompanyTypeShow
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Throws if index is outside 0 to Count - 1, as Rows does.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrxCompanyTypes
            Get
                Return CType(Me.Rows(index), clsDrxCompanyTypes)
            End Get
        End Property

        ''' <summary>
        ''' The four typed events mirror the base DataTable row events but carry the row already
        ''' cast to clsDrxCompanyTypes.
        ''' </summary>
        Public Event xCompanyTypesRowChanging As xCompanyTypesRowChangeEventHandler

        Public Event xCompanyTypesRowChanged As xCompanyTypesRowChangeEventHandler

        Public Event xCompanyTypesRowDeleting As xCompanyTypesRowChangeEventHandler

        Public Event xCompanyTypesRowDeleted As xCompanyTypesRowChangeEventHandler

        Public Overloads Sub AddxCompanyTypesRow(ByVal row As clsDrxCompanyTypes)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values are assigned through ItemArray, whose order must match the column order created
        ''' in InitClass: ID, name, show flag.
        ''' </summary>
        Public Overloads Function AddxCompanyTypesRow(ByVal CompanyTypeID As Long, ByVal CompanyTypeName As String, ByVal CompanyTypeShow As Boolean) As clsDrxCompanyTypes
            Dim rowxCompanyTypes As clsDrxCompanyTypes = CType(Me.NewRow, clsDrxCompanyTypes)
            Dim columnValuesArray() As Object = New Object() {CompanyTypeID, CompanyTypeName, CompanyTypeShow}
            rowxCompanyTypes.ItemArray = columnValuesArray
            ' All three columns disallow DBNull, so adding a row with a Nothing name fails here.
            Me.Rows.Add(rowxCompanyTypes)
            Return rowxCompanyTypes
        End Function

        ''' <summary>
        ''' The base clone copies the schema into the instance from CreateInstance. InitVars then
        ''' points the fields at the clone's own columns, not this table's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtxCompanyTypes = CType(MyBase.Clone, clsDtxCompanyTypes)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Returning the typed class makes base operations such as Clone produce a
        ''' clsDtxCompanyTypes.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtxCompanyTypes()
        End Function

        ''' <summary>
        ''' Looks up columns by the shared field-name constants, so these names must match those
        ''' used in InitClass.
        ''' </summary>
        Friend Sub InitVars()
            m_dcCompanyTypeID = Me.Columns(FieldNameCompanyTypeID)
            m_dcCompanyTypeName = Me.Columns(FieldNameCompanyTypeName)
            m_dcCompanyTypeShow = Me.Columns(FieldNameCompanyTypeShow)
        End Sub

        ''' <summary>
        ''' Defines the schema: Long ID, String name and Boolean show flag, with nulls rejected in
        ''' each.
        ''' </summary>
        Private Sub InitClass()
            m_dcCompanyTypeID = New DataColumn(FieldNameCompanyTypeID, GetType(Long), Nothing, MappingType.Element)
            m_dcCompanyTypeID.AllowDBNull = False
            Me.Columns.Add(m_dcCompanyTypeID)
            m_dcCompanyTypeName = New DataColumn(FieldNameCompanyTypeName, GetType(String), Nothing, MappingType.Element)
            m_dcCompanyTypeName.AllowDBNull = False
            Me.Columns.Add(m_dcCompanyTypeName)
            m_dcCompanyTypeShow = New DataColumn(FieldNameCompanyTypeShow, GetType(Boolean), Nothing, MappingType.Element)
            m_dcCompanyTypeShow.AllowDBNull = False
            Me.Columns.Add(m_dcCompanyTypeShow)
        End Sub

        Public Function NewxCompanyTypesRow() As clsDrxCompanyTypes
            Return CType(Me.NewRow, clsDrxCompanyTypes)
        End Function

        ''' <summary>
        ''' Lets NewRow and row loading create clsDrxCompanyTypes instances instead of plain
        ''' DataRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrxCompanyTypes(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrxCompanyTypes)
        End Function

        ''' <summary>
        ''' The base handler runs first, so the untyped RowChanged event fires before the typed one.
        ''' The typed event is raised only when a handler is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Me.xCompanyTypesRowChangedEvent IsNot Nothing Then
                RaiseEvent xCompanyTypesRowChanged(Me, New clsDtxCompanyTypesRowChangeEventArgs(CType(e.Row, clsDrxCompanyTypes), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Me.xCompanyTypesRowChangingEvent IsNot Nothing Then
                RaiseEvent xCompanyTypesRowChanging(Me, New clsDtxCompanyTypesRowChangeEventArgs(CType(e.Row, clsDrxCompanyTypes), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Me.xCompanyTypesRowDeletedEvent IsNot Nothing Then
                RaiseEvent xCompanyTypesRowDeleted(Me, New clsDtxCompanyTypesRowChangeEventArgs(CType(e.Row, clsDrxCompanyTypes), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Me.xCompanyTypesRowDeletingEvent IsNot Nothing Then
                RaiseEvent xCompanyTypesRowDeleting(Me, New clsDtxCompanyTypesRowChangeEventArgs(CType(e.Row, clsDrxCompanyTypes), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row outright, unlike Delete, which only marks it for a later
        ''' update.
        ''' </summary>
        Public Sub RemovexCompanyTypesRow(ByVal row As clsDrxCompanyTypes)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub xCompanyTypesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxCompanyTypesRowChangeEventArgs)

    End Class

#End Region

#Region " Data Row "

    ''' <summary>
    ''' Typed row whose properties read and write through the owning table's column fields.
    ''' </summary>
    Friend Class clsDrxCompanyTypes
        Inherits DataRow

        ''' <summary>
        ''' Cached once at construction, because the builder always creates rows for a
        ''' clsDtxCompanyTypes.
        ''' </summary>
        Private m_dtxCompanyTypes As clsDtxCompanyTypes

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtxCompanyTypes = CType(Me.Table, clsDtxCompanyTypes)
        End Sub

        Public Property CompanyTypeID() As Long
            Get
                ' The column disallows nulls, so CLng normally receives a Long.
                Return CLng(Me(m_dtxCompanyTypes.CompanyTypeIDColumn))
            End Get
            Set(ByVal value As Long)
                Me(m_dtxCompanyTypes.CompanyTypeIDColumn) = value
            End Set
        End Property

        Public Property CompanyTypeName() As String
            Get
                Return CStr(Me(m_dtxCompanyTypes.CompanyTypeNameColumn))
            End Get
            Set(ByVal value As String)
                Me(m_dtxCompanyTypes.CompanyTypeNameColumn) = value
            End Set
        End Property

        Public Property CompanyTypeShow() As Boolean
            Get
                Return CBool(Me(m_dtxCompanyTypes.CompanyTypeShowColumn))
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtxCompanyTypes.CompanyTypeShowColumn) = value
            End Set
        End Property

    End Class

#End Region

#Region " Row Change Event Args "

    ''' <summary>
    ''' Carries the typed row and the DataRowAction from the base event arguments to the typed
    ''' row-change events.
    ''' </summary>
    Friend Class clsDtxCompanyTypesRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrxCompanyTypes
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrxCompanyTypes, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrxCompanyTypes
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
