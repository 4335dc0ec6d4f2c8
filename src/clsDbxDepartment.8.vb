' Filters department rows in memory, builds SQL parameters for department lookups, and defines the
' typed DataTable, DataRow, row-event arguments and DataSet that hold department data.
' LookupDataTableFromTable turns each SqlParameter's name and value into a DataTable.Select
' criterion, joins them with AND and copies the matching rows into a new clsDtxDepartment. The
' typed table creates three non-null columns and caches them in fields that row properties read
' through. After cloning, deserializing or merging, those fields must be rebound through InitVars.
' clsDsxDepartment owns one such table, rebuilds it from binary or XML serialized form, and
' rebinds its cached table reference when a table is removed.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbxDepartment

#Region " Class Member Declarations "

    ''' <summary>
    ''' Returns a new table holding copies of the rows of dtTable that match every parameter, and
    ''' leaves dtTable unchanged. Each parameter name minus its leading '@' must be a column name.
    ''' For example, ParamDepartmentCode("O'Neil") and ParamDepartmentID(5) give the filter
    ''' "DepartmentCode = 'O''Neil' AND DepartmentID = 5". With no parameters the filter is an empty
    ''' string, and Select then returns every row.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtxDepartment,
                                                    ByVal ParamArray aspParams As SqlParameter()) As clsDtxDepartment

        Dim lstCriteria As New List(Of String)
        Dim spParam As SqlParameter
        Dim adrTables As clsDrxDepartment()
        Dim drTable As clsDrxDepartment
        Dim dtFiltered As clsDtxDepartment

        Try

            ' Set our output DataTable
            dtFiltered = New clsDtxDepartment

            For Each spParam In aspParams
                ' The '@' is checked here because Substring(1) below strips exactly one character
                ' to get the column name.
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'." &
                                                   " Parameter: " &
                                                   spParam.ParameterName)
                End If

                ' String is tested before IsNumeric so that a numeric-looking string such as "123"
                ' stays quoted as text. Embedded single quotes are doubled so that they stay
                ' inside the expression literal.
                If (TypeOf spParam.Value Is String) Then
                    lstCriteria.Add(spParam.ParameterName.Substring(1) &
                                    " = '" &
                                    CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf (TypeOf spParam.Value Is Boolean) Then
                    ' Boolean is tested before IsNumeric, which also accepts Boolean values. The
                    ' value is concatenated as True or False inside quotes, giving for example
                    ' "Flag = 'True'".
                    lstCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & CBool(spParam.Value) & "'")
                ElseIf (TypeOf spParam.Value Is DateTime) Then
                    ' The invariant DateTimeFormatInfo is passed as the format provider, so the
                    ' date between the # delimiters is written in invariant form whatever the
                    ' current culture is.
                    lstCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat,
                                        spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf (IsNumeric(spParam.Value)) Then

                    ' The invariant NumberFormatInfo keeps the decimal separator a period, so 1.5
                    ' is written as "Amount = 1.5" even under a culture that uses commas.
                    lstCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat,
                                        spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf (TypeOf spParam.Value Is System.Guid) Then
                    ' A Guid is compared as its quoted string form.
                    lstCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other value type is rejected. The outer Catch then wraps this exception
                    ' with the table name.
                    Throw New ApplicationException("Cannot select by data type '" &
                                                   spParam.Value.GetType.ToString &
                                                   "' on field [" &
                                                   spParam.ParameterName.Substring(1) &
                                                   "]")
                End If
            Next

            ' Rows matching our filter
            adrTables = CType(
                dtTable.Select(String.Join(" AND ",
                                               lstCriteria.ToArray)),
                clsDrxDepartment())

            ' Import the matching rows into our output table
            If (Not adrTables Is Nothing) Then
                ' The cast above to clsDrxDepartment() works because the typed table reports its
                ' row type through GetRowType.
                For Each drTable In adrTables
                    ' ImportRow copies the row's values and row state into dtFiltered. The source
                    ' row itself stays in dtTable.
                    dtFiltered.ImportRow(drTable)
                Next
            End If

        Catch threadEx As Threading.ThreadAbortException
            ' Throw this back (usually issued because a user clicked Stop)
            Throw
        Catch ex As Exception
            ' Any other failure, including a malformed filter expression, is rethrown as one
            ' ApplicationException that keeps the original exception as InnerException.
            Throw New ApplicationException("clsDbxDepartment.LookupDataTableFromTable:" &
                                           " Error filtering data in table ""xDepartment"": " &
                                           ex.Message,
                                           ex)
        End Try

        ' When nothing matches, an empty table with the full schema is returned rather than
        ' Nothing.
        Return dtFiltered

    End Function
#End Region

#Region " Parameter Object Shared Methods "

    ''' <summary>
    ''' Each Param function names its parameter "@" plus the column name, which is the form
    ''' LookupDataTableFromTable expects.
    ''' </summary>
    Friend Shared Function ParamDepartmentID(ByVal lngDepartmentID As Long) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@DepartmentID", .SqlDbType = SqlDbType.BigInt, .Value = lngDepartmentID}

    End Function

    Friend Shared Function ParamDepartmentCode(ByVal strDepartmentCode As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@DepartmentCode", .SqlDbType = SqlDbType.VarChar, .Value = strDepartmentCode}

    End Function

    ''' <summary>
    ''' Builds a contains-match value for a SQL LIKE clause. The wildcard characters [, % and _ are
    ''' bracket-escaped so they match literally, then the result is wrapped in %. For example, "A_1"
    ''' becomes "%A[_]1%". The input must not be Nothing, because Replace is called on it. '[' is
    ''' escaped first so the brackets added by the later escapes are not escaped again.
    ''' </summary>
    Friend Shared Function LikeParamDepartmentCode(ByVal strDepartmentCode As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@DepartmentCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strDepartmentCode.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}

    End Function

    Friend Shared Function ParamDepartmentName(ByVal strDepartmentName As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@DepartmentName", .SqlDbType = SqlDbType.VarChar, .Value = strDepartmentName}

    End Function

    ''' <summary>
    ''' Applies the same escaping and wrapping as LikeParamDepartmentCode, here for the name column.
    ''' </summary>
    Friend Shared Function LikeParamDepartmentName(ByVal strDepartmentName As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@DepartmentName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strDepartmentName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}

    End Function
#End Region

#Region " Typed DataTable Code "

	''' <summary>
	''' Typed DataTable for department rows. The three column fields are the only way row properties
	''' locate their columns, so every path that builds or copies this table ends by setting them.
	''' </summary>
	Friend Class clsDtxDepartment
		Inherits TypedTableBase(Of clsDrxDepartment)

#Region " Class Member Declarations "
		''' <summary>
		''' Column references set by InitClass when the table is built fresh, or looked up by name
		''' in InitVars when the columns come from cloning or deserialization.
		''' </summary>
		Private m_dcDepartmentID, m_dcDepartmentCode, m_dcDepartmentName As DataColumn
#End Region

#Region " Event wrappers "
		Public Event xDepartmentRowChanging As xDepartmentRowChangeEventHandler

		Public Event xDepartmentRowChanged As xDepartmentRowChangeEventHandler

		Public Event xDepartmentRowDeleting As xDepartmentRowChangeEventHandler

		Public Event xDepartmentRowDeleted As xDepartmentRowChangeEventHandler

		''' <summary>
		''' Handler shape for the four typed row events, which carry the row already cast to
		''' clsDrxDepartment.
		''' </summary>
		Public Delegate Sub xDepartmentRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxDepartmentRowChangeEventArgs)
#End Region


#Region " Object Constructors "
		''' <summary>
		''' BeginInit and EndInit bracket InitClass so the columns are added as one initialization.
		''' </summary>
		Public Sub New()
			MyBase.New()
			Me.TableName = "xDepartment"
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' Copies only table-level settings from a schema table read by clsDsxDepartment and
		''' creates no columns. The columns arrive afterwards through DataSet.Merge. CaseSensitive,
		''' Locale and Namespace are copied only where they differ from the source DataSet, so
		''' otherwise they follow the containing DataSet. table.DataSet must not be Nothing.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New()
			Me.TableName = table.TableName
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
				Me.Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub

		''' <summary>
		''' The base constructor restores columns and data, and InitVars then binds the cached
		''' column fields to them.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub
#End Region

#Region " Object Properties "

		Public ReadOnly Property DepartmentIDColumn() As DataColumn
			Get
				Return m_dcDepartmentID
			End Get
		End Property

		Public ReadOnly Property DepartmentCodeColumn() As DataColumn
			Get
				Return m_dcDepartmentCode
			End Get
		End Property

		Public ReadOnly Property DepartmentNameColumn() As DataColumn
			Get
				Return m_dcDepartmentName
			End Get
		End Property

		''' <summary>
		''' Count and Item give list-style access to Rows, with each row cast to the typed row
		''' class.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrxDepartment
			Get
				Return CType(Me.Rows(index), clsDrxDepartment)
			End Get
		End Property
#End Region

#Region " Object Methods "
		Public Sub AddxDepartmentRow(ByVal row As clsDrxDepartment)
			Me.Rows.Add(row)
		End Sub

		''' <summary>
		''' The array order must match the column order created in InitClass: ID, code, name. All
		''' three columns disallow DBNull, so Rows.Add rejects a row whose code or name is Nothing.
		''' </summary>
		Public Function AddxDepartmentRow(ByVal DepartmentID As Long, ByVal DepartmentCode As String, ByVal DepartmentName As String) As clsDrxDepartment
			Dim row As clsDrxDepartment = CType(Me.NewRow, clsDrxDepartment)
			Dim columnValuesArray() As Object = New Object() {DepartmentID, DepartmentCode, DepartmentName}
			row.ItemArray = columnValuesArray
			Me.Rows.Add(row)
			Return row
		End Function

		''' <summary>
		''' The base Clone produces a new instance through CreateInstance. InitVars then points the
		''' cached column fields at the clone's own columns.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim cln As clsDtxDepartment = CType(MyBase.Clone, clsDtxDepartment)
			cln.InitVars()
			Return cln
		End Function

		''' <summary>
		''' Lets DataTable create copies of the typed class instead of a plain DataTable.
		''' </summary>
		Protected Overrides Function CreateInstance() As DataTable
			Return New clsDtxDepartment()
		End Function

		''' <summary>
		''' Looks columns up by the outer class's field-name constants. A column missing from the
		''' table leaves its field Nothing.
		''' </summary>
		Friend Sub InitVars()
			m_dcDepartmentID = Me.Columns(FieldNameDepartmentID)
			m_dcDepartmentCode = Me.Columns(FieldNameDepartmentCode)
			m_dcDepartmentName = Me.Columns(FieldNameDepartmentName)
		End Sub

		Private Sub InitClass()
			' Each column is typed and set to refuse DBNull. The ID column holds Int64 to match
			' the Long row property.
			m_dcDepartmentID = New DataColumn(FieldNameDepartmentID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
			m_dcDepartmentID.AllowDBNull = False
			Me.Columns.Add(m_dcDepartmentID)

			m_dcDepartmentCode = New DataColumn(FieldNameDepartmentCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
			m_dcDepartmentCode.AllowDBNull = False
			Me.Columns.Add(m_dcDepartmentCode)

			m_dcDepartmentName = New DataColumn(FieldNameDepartmentName, GetType(System.String), Nothing, System.Data.MappingType.Element)
			m_dcDepartmentName.AllowDBNull = False
			Me.Columns.Add(m_dcDepartmentName)
		End Sub

		Public Function NewxDepartmentRow() As clsDrxDepartment
			Return CType(Me.NewRow, clsDrxDepartment)
		End Function

		''' <summary>
		''' Makes NewRow and the other row-creating paths in DataTable build clsDrxDepartment
		''' instances, so the casts in this class succeed.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsDrxDepartment(builder)
		End Function

		''' <summary>
		''' DataTable uses this type when allocating row arrays, such as the array Select returns.
		''' </summary>
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsDrxDepartment)
		End Function

		''' <summary>
		''' The base handler runs first so ordinary RowChanged subscribers are notified. The typed
		''' event is raised only when it has a handler, which avoids creating event arguments for
		''' nobody.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			If Not (Me.xDepartmentRowChangedEvent Is Nothing) Then
				RaiseEvent xDepartmentRowChanged(Me, New clsDtxDepartmentRowChangeEventArgs(CType(e.Row, clsDrxDepartment), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If Not (Me.xDepartmentRowChangingEvent Is Nothing) Then
				RaiseEvent xDepartmentRowChanging(Me, New clsDtxDepartmentRowChangeEventArgs(CType(e.Row, clsDrxDepartment), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If Not (Me.xDepartmentRowDeletedEvent Is Nothing) Then
				RaiseEvent xDepartmentRowDeleted(Me, New clsDtxDepartmentRowChangeEventArgs(CType(e.Row, clsDrxDepartment), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If Not (Me.xDepartmentRowDeletingEvent Is Nothing) Then
				RaiseEvent xDepartmentRowDeleting(Me, New clsDtxDepartmentRowChangeEventArgs(CType(e.Row, clsDrxDepartment), e.Action))
			End If
		End Sub

		''' <summary>
		''' Remove detaches the row from the table instead of marking it Deleted.
		''' </summary>
		Public Sub RemovexDepartmentRow(ByVal row As clsDrxDepartment)
			Me.Rows.Remove(row)
		End Sub
#End Region

	End Class

#End Region

#Region " DataRow Code "

	''' <summary>
	''' Typed row whose properties read and write through the column fields cached on its owning
	''' table.
	''' </summary>
	Friend Class clsDrxDepartment
		Inherits DataRow

#Region " Class Member Declarations "
		''' <summary>
		''' The owning table, cast once at construction, so each property reaches its column through
		''' that table's cached fields.
		''' </summary>
		Private m_dtxDepartment As clsDtxDepartment
#End Region

#Region " Object Constructors "
		''' <summary>
		''' Rows are created by the table through NewRowFromBuilder, so Me.Table is always a
		''' clsDtxDepartment here.
		''' </summary>
		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			Me.m_dtxDepartment = CType(Me.Table, clsDtxDepartment)
		End Sub
#End Region

#Region " Object Properties "
		''' <summary>
		''' The getter casts the stored value directly. Reading a DBNull value would fail, which the
		''' table's non-null columns prevent for rows that have been added.
		''' </summary>
		Public Property DepartmentID() As Long
			Get
				Return CType(Me(Me.m_dtxDepartment.DepartmentIDColumn), Long)
			End Get
			Set(ByVal Value As Long)
				Me(Me.m_dtxDepartment.DepartmentIDColumn) = Value
			End Set
		End Property

		Public Property DepartmentCode() As String
			Get
				Return CType(Me(Me.m_dtxDepartment.DepartmentCodeColumn), String)
			End Get
			Set(ByVal Value As String)
				Me(Me.m_dtxDepartment.DepartmentCodeColumn) = Value
			End Set
		End Property

		Public Property DepartmentName() As String
			Get
				Return CType(Me(Me.m_dtxDepartment.DepartmentNameColumn), String)
			End Get
			Set(ByVal Value As String)
				Me(Me.m_dtxDepartment.DepartmentNameColumn) = Value
			End Set
		End Property
#End Region

	End Class

#End Region

#Region " DataRow Events Code "

	''' <summary>
	''' Carries the typed row and the DataRowAction, such as Add, Change or Delete, from a DataTable
	''' row event.
	''' </summary>
	Friend Class clsDtxDepartmentRowChangeEventArgs
		Inherits EventArgs

#Region " Class Member Declarations "
		Private eventRow As clsDrxDepartment
		Private eventAction As DataRowAction
#End Region

#Region " Object Constructor "
		Public Sub New(ByVal row As clsDrxDepartment, ByVal action As DataRowAction)
			MyBase.New()
			Me.eventRow = row
			Me.eventAction = action
		End Sub
#End Region

#Region " Object Properties "
		Public ReadOnly Property Row() As clsDrxDepartment
			Get
				Return Me.eventRow
			End Get
		End Property

		Public ReadOnly Property Action() As DataRowAction
			Get
				Return Me.eventAction
			End Get
		End Property
#End Region

	End Class

#End Region

End Class

''' <summary>
''' Typed DataSet that creates and owns a single clsDtxDepartment table and keeps the dtxDepartment
''' field pointing at that table across cloning, serialization and schema changes.
''' </summary>
Friend Class clsDsxDepartment
	Inherits DataSet

	''' <summary>
	''' Cached reference to the table named "xDepartment", refreshed by InitVars.
	''' </summary>
	Private dtxDepartment As clsDbxDepartment.clsDtxDepartment
	''' <summary>
	''' Holds the mode for the overridden property. Clone copies it to the new instance.
	''' </summary>
	Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

#Region " Object Constructors "
	<DebuggerStepThrough()> _
	Public Sub New()
		MyBase.New()
		Me.BeginInit()
		Me.InitClass()
		Dim schemaChangedHandler As New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
		AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
		AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
		Me.EndInit()
	End Sub

	<DebuggerStepThrough()> _
	Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		' Passing False to the base constructor leaves schema handling to this constructor.
		MyBase.New(info, context, False)
		' In binary form the base constructor has already rebuilt the tables, so only the cached
		' reference is set. InitVars(False) skips the table's InitVars because the table's own
		' serialization constructor already bound its columns.
		If (Me.IsBinarySerialized(info, context)) Then
			Me.InitVars(False)
			Dim schemaChangedHandler1 As New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
			AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
			AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
			Return
		End If
		' For XML-style serialized data, the schema text is stored under "XmlSchema".
		Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
		' With an included schema, the schema is read into a temporary DataSet. The typed table is
		' added first so that Merge fills its columns instead of creating a plain table.
		' DataSet-level settings are copied before the merge.
		If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
			Dim ds As New DataSet()
			ds.ReadXmlSchema(New Xml.XmlTextReader(New IO.StringReader(strSchema)))
			If (Not (ds.Tables("xDepartment")) Is Nothing) Then
				Me.Tables.Add(New clsDbxDepartment.clsDtxDepartment(ds.Tables("xDepartment")))
			End If
			Me.DataSetName = ds.DataSetName
			Me.Prefix = ds.Prefix
			Me.Namespace = ds.Namespace
			Me.Locale = ds.Locale
			Me.CaseSensitive = ds.CaseSensitive
			Me.EnforceConstraints = ds.EnforceConstraints
			Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
			Me.InitVars()
		Else
			' Otherwise the schema is applied directly to this DataSet.
			Me.ReadXmlSchema(New Xml.XmlTextReader(New IO.StringReader(strSchema)))
		End If
		' The row data is loaded only after the schema and tables exist.
		Me.GetSerializationData(info, context)
		Dim schemaChangedHandler As New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
		AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
		AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
	End Sub
#End Region

#Region " Object Properties "
	<Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)>
	Public ReadOnly Property xDepartment() As clsDbxDepartment.clsDtxDepartment
		Get
			Return Me.dtxDepartment
		End Get
	End Property

	<BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)>
	Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
		Get
			Return Me._schemaSerializationMode
		End Get
		Set(ByVal value As SchemaSerializationMode)
			Me._schemaSerializationMode = value
		End Set
	End Property

	''' <summary>
	''' The Hidden attribute keeps the designer from writing Tables and Relations into generated
	''' code, because the schema is built in InitClass.
	''' </summary>
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Shadows ReadOnly Property Tables() As DataTableCollection
		Get
			Return MyBase.Tables
		End Get
	End Property

	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
	Public Shadows ReadOnly Property Relations() As DataRelationCollection
		Get
			Return MyBase.Relations
		End Get
	End Property
#End Region

#Region " Object Methods "
	<DebuggerStepThrough()> _
	Protected Overrides Sub InitializeDerivedDataSet()
		Me.BeginInit()
		InitClass()
		Me.EndInit()
	End Sub

	<DebuggerStepThrough()> _
	Public Overrides Function Clone() As DataSet
		Dim cln As clsDsxDepartment = CType(MyBase.Clone, clsDsxDepartment)
		cln.InitVars()
		cln.SchemaSerializationMode = Me.SchemaSerializationMode
		Return cln
	End Function

	''' <summary>
	''' Returning False here and in the next two methods means the tables, relations and xDepartment
	''' property are not serialized separately, since they are rebuilt from the schema.
	''' </summary>
	<DebuggerStepThrough()> _
	Protected Overrides Function ShouldSerializeTables() As Boolean
		Return False
	End Function

	<DebuggerStepThrough()> _
	Protected Overrides Function ShouldSerializeRelations() As Boolean
		Return False
	End Function

	<DebuggerStepThrough()> _
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As Xml.XmlReader)
		If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
			Me.Reset()
			Dim ds As New DataSet()
			ds.ReadXml(reader)
			If (Not (ds.Tables("xDepartment")) Is Nothing) Then
				Me.Tables.Add(New clsDbxDepartment.clsDtxDepartment(ds.Tables("xDepartment")))
			End If
			Me.DataSetName = ds.DataSetName
			Me.Prefix = ds.Prefix
			Me.Namespace = ds.Namespace
			Me.Locale = ds.Locale
			Me.CaseSensitive = ds.CaseSensitive
			Me.EnforceConstraints = ds.EnforceConstraints
			Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
			Me.InitVars()
		Else
			Me.ReadXml(reader)
			Me.InitVars()
		End If
	End Sub

	<DebuggerStepThrough()> _
	Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
		' Writes this DataSet's schema into memory, rewinds the stream to the start, and parses it
		' back as an XmlSchema object.
		Dim stream As New IO.MemoryStream()
		Me.WriteXmlSchema(New Xml.XmlTextWriter(stream, Nothing))
		stream.Position = 0
		Return System.Xml.Schema.XmlSchema.Read(New Xml.XmlTextReader(stream), Nothing)
	End Function

	<DebuggerStepThrough()> _
	Friend Overloads Sub InitVars()
		Me.InitVars(True)
	End Sub

	<DebuggerStepThrough()> _
	Friend Overloads Sub InitVars(ByVal initTable As Boolean)
		' Looks the table up by name, so after a table is removed the field becomes Nothing.
		Me.dtxDepartment = CType(MyBase.Tables("xDepartment"), clsDbxDepartment.clsDtxDepartment)
		If (initTable) Then
			If (Not (Me.dtxDepartment) Is Nothing) Then
				Me.dtxDepartment.InitVars()
			End If
		End If
	End Sub

	<DebuggerStepThrough()> _
	Private Sub InitClass()
		' Sets the DataSet name, XML namespace, enforced constraints and included-schema mode,
		' then creates and adds the single typed table.
		Me.DataSetName = "xDepartment"
		Me.Prefix = ""
		Me.Namespace = "http://tempuri.org/xDepartment.xsd"
		Me.EnforceConstraints = True
		Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
		Me.dtxDepartment = New clsDbxDepartment.clsDtxDepartment()
		Me.Tables.Add(Me.dtxDepartment)
	End Sub

	<DebuggerStepThrough()> _
	Private Function ShouldSerializexDepartment() As Boolean
		Return False
	End Function

	<DebuggerStepThrough()> _
	Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
		If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
			Me.InitVars()
		End If
	End Sub

	<DebuggerStepThrough()> _
	Public Shared Function GetTypedDataSetSchema(ByVal xs As Xml.Schema.XmlSchemaSet) As Xml.Schema.XmlSchemaComplexType
		Dim ds As New clsDsxDepartment()
		Dim type As New Xml.Schema.XmlSchemaComplexType()
		Dim sequence As New Xml.Schema.XmlSchemaSequence()
		Dim any As New Xml.Schema.XmlSchemaAny()
		any.Namespace = ds.Namespace
		sequence.Items.Add(any)
		type.Particle = sequence
		Dim dsSchema As Xml.Schema.XmlSchema = ds.GetSchemaSerializable
		If xs.Contains(dsSchema.TargetNamespace) Then
			Dim s1 As New IO.MemoryStream()
			Dim s2 As New IO.MemoryStream()
			Try
				Dim schema As Xml.Schema.XmlSchema = Nothing
				dsSchema.Write(s1)
				Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
				Do While schemas.MoveNext
					schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
					s2.SetLength(0)
					schema.Write(s2)
					' Streams of different lengths cannot hold the same schema, so only equal
					' lengths are compared byte by byte.
					If (s1.Length = s2.Length) Then
						s1.Position = 0
						s2.Position = 0

						Do While ((s1.Position <> s1.Length) _
									AndAlso (s1.ReadByte = s2.ReadByte))

						Loop
						If (s1.Position = s1.Length) Then
							Return type
						End If
					End If
				Loop
			Finally
				If (Not (s1) Is Nothing) Then
					s1.Close()
				End If
				If (Not (s2) Is Nothing) Then
					s2.Close()
				End If
			End Try
		End If
		' No existing schema matched, so this DataSet's schema is added to the set.
		xs.Add(dsSchema)
		Return type
	End Function
#End Region

#Region " Event Wrapper Delegates "
	''' <summary>
	''' DataSet-level delegate with the same signature as the handler nested in clsDtxDepartment.
	''' The table's events are declared with the nested one.
	''' </summary>
	Public Delegate Sub xDepartmentRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbxDepartment.clsDtxDepartmentRowChangeEventArgs)

#End Region

End Class
