' Defines a typed ADO.NET DataSet holding one table of countries, each row carrying a Long ID and
' two strings. The nested table type keeps its three DataColumn objects in fields, builds its rows
' as the nested typed row class, and re-raises the base row change and delete notifications as
' typed events. clsDsxCountries owns one such table under the name "xCountries". It keeps its
' table field in step with its Tables collection by calling InitVars after construction, cloning,
' XML reading, deserialization and table removal. Typed rows read values through the owning
' table's column properties, so those column fields must be bound before any row accessor runs.
Partial Friend NotInheritable Class clsDbxCountries

    Partial Friend Class clsDtxCountries
        Inherits System.Data.TypedTableBase(Of clsDrxCountries)

        ''' <summary>
        ''' Cached column references that the typed row properties use for every read and write;
        ''' InitVars rebinds them by column name.
        ''' </summary>
        Private m_dcCountryID As System.Data.DataColumn
        Private m_dcCountryName As System.Data.DataColumn
        Private m_dcCountryCode As System.Data.DataColumn

        Public ReadOnly Property CountryIDColumn() As System.Data.DataColumn
            Get
                Return m_dcCountryID
            End Get
        End Property
        Public ReadOnly Property CountryNameColumn() As System.Data.DataColumn
            Get
                Return m_dcCountryName
            End Get
        End Property
        Public ReadOnly Property CountryCodeColumn() As System.Data.DataColumn
            Get
                Return m_dcCountryCode
            End Get
        End Property

        ''' <summary>
        ''' Equals Rows.Count, so rows marked Deleted but not yet accepted are still counted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes Rows directly, so an index outside 0 to Count-1 throws from the rows collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrxCountries
            Get
                Return DirectCast(Me.Rows(index), clsDrxCountries)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the base DataTable row events, raised from the OnRow overrides
        ''' below with the row already cast to clsDrxCountries.
        ''' </summary>
        Public Event xCountriesRowChanging As xCountriesRowChangeEventHandler
        Public Event xCountriesRowChanged As xCountriesRowChangeEventHandler
        Public Event xCountriesRowDeleting As xCountriesRowChangeEventHandler
        Public Event xCountriesRowDeleted As xCountriesRowChangeEventHandler

        Public Overloads Sub AddxCountriesRow(ByVal row As clsDrxCountries)
            Me.Rows.Add(row)
        End Sub
        ''' <summary>
        ''' Builds a row from three values and appends it in one step, returning the attached row.
        ''' </summary>
        Public Overloads Function AddxCountriesRow( _
                     ByVal CountryID As Long, _
                     ByVal CountryName As String, _
                     ByVal CountryCode As String) As clsDrxCountries
            Dim rowclsDrxCountries As clsDrxCountries = _
                Me.NewRow

            ' The array order must match the column order ID, Name, Code, because ItemArray
            ' assigns values by position; swapping the two strings would silently store them in
            ' the wrong columns.
            Dim columnValuesArray() As Object = New Object() {CountryID, CountryName, CountryCode}
            rowclsDrxCountries.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrxCountries)

            Return rowclsDrxCountries
        End Function
        ''' <summary>
        ''' The base Clone copies the columns but not these cached fields.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As clsDtxCountries = _
                DirectCast(MyBase.Clone, clsDtxCountries)
            ' Rebinding by name makes the clone's accessors use its own columns rather than this
            ' table's.
            cln.InitVars()

            Return cln
        End Function

        ''' <summary>
        ''' The base clone uses this to get an instance of the typed class rather than a plain
        ''' DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable
            Return New clsDtxCountries()
        End Function

        ''' <summary>
        ''' Looks columns up by name, so the fields are Nothing when a column with that name is
        ''' absent, and later row accessors would then fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcCountryID = (Me.Columns(FieldNameCountryID))
            Me.m_dcCountryName = (Me.Columns(FieldNameCountryName))
            Me.m_dcCountryCode = (Me.Columns(FieldNameCountryCode))
        End Sub

        Private Sub InitClass()
            Me.m_dcCountryID = New System.Data.DataColumn(FieldNameCountryID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcCountryID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcCountryID)
            Me.m_dcCountryName = New System.Data.DataColumn(FieldNameCountryName, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCountryName.AllowDBNull = False
            Me.Columns.Add(Me.m_dcCountryName)
            Me.m_dcCountryCode = New System.Data.DataColumn(FieldNameCountryCode, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCountryCode.AllowDBNull = False
            Me.Columns.Add(Me.m_dcCountryCode)
        End Sub
        Public Function NewxCountriesRow() As clsDrxCountries
            Return DirectCast(Me.NewRow, clsDrxCountries)
        End Function

        ''' <summary>
        ''' Called by the base NewRow, which is why NewxCountriesRow and AddxCountriesRow can cast
        ''' its result to clsDrxCountries.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New clsDrxCountries(builder)
        End Function

        ''' <summary>
        ''' Tells the base class which row type this table produces.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrxCountries)
        End Function

        ''' <summary>
        ''' The base handler runs first so ordinary RowChanged subscribers are notified before typed
        ''' ones.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The compiler-generated backing field of the event is checked, so no event-args
            ' object is allocated when nobody has subscribed.
            If (Not (Me.xCountriesRowChangedEvent) Is Nothing) Then
                RaiseEvent xCountriesRowChanged(Me, New clsDtxCountriesRowChangeEventArgs(DirectCast(e.Row, clsDrxCountries), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.xCountriesRowChangingEvent) Is Nothing) Then
                RaiseEvent xCountriesRowChanging(Me, New clsDtxCountriesRowChangeEventArgs(DirectCast(e.Row, clsDrxCountries), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.xCountriesRowDeletedEvent) Is Nothing) Then
                RaiseEvent xCountriesRowDeleted(Me, New clsDtxCountriesRowChangeEventArgs(DirectCast(e.Row, clsDrxCountries), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.xCountriesRowDeletingEvent) Is Nothing) Then
                RaiseEvent xCountriesRowDeleting(Me, New clsDtxCountriesRowChangeEventArgs(DirectCast(e.Row, clsDrxCountries), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row from the collection outright instead of marking it Deleted,
        ''' so an adapter update will not see it as a deletion.
        ''' </summary>
        Public Sub RemovexCountriesRow(ByVal row As clsDrxCountries)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub xCountriesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxCountriesRowChangeEventArgs)
    End Class

    ''' <summary>
    ''' Typed row whose properties convert the stored object values to Long or String through the
    ''' owning table's cached columns.
    ''' </summary>
    Friend Class clsDrxCountries
        Inherits System.Data.DataRow

        ''' <summary>
        ''' The owning table is captured once at construction, so the row always reads through that
        ''' table's column fields.
        ''' </summary>
        Private m_dtxCountries As clsDtxCountries

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtxCountries = DirectCast(Me.Table, clsDtxCountries)
        End Sub

        ''' <summary>
        ''' Reading a column that holds DBNull makes the CType conversion throw
        ''' InvalidCastException; setting a value goes through the normal DataRow indexer and its
        ''' change events.
        ''' </summary>
        Public Property CountryID() As Long
            Get
                Return (CType(Me(Me.m_dtxCountries.CountryIDColumn), Long))
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtxCountries.CountryIDColumn) = value
            End Set
        End Property
        Public Property CountryName() As String
            Get
                Return (CType(Me(Me.m_dtxCountries.CountryNameColumn), String))
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtxCountries.CountryNameColumn) = value
            End Set
        End Property
        Public Property CountryCode() As String
            Get
                Return (CType(Me(Me.m_dtxCountries.CountryCodeColumn), String))
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtxCountries.CountryCodeColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction from the base event arguments to subscribers of
    ''' the typed events.
    ''' </summary>
    Friend Class clsDtxCountriesRowChangeEventArgs
        Inherits System.EventArgs

        Private eventRow As clsDrxCountries
        Private eventAction As System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrxCountries, ByVal action As System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrxCountries
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class

''' <summary>
''' Typed DataSet whose single table is reached through the xCountries property and its cached
''' dtxCountries field.
''' </summary>
Friend Class clsDsxCountries
    Inherits System.Data.DataSet

    Private dtxCountries As clsDbxCountries.clsDtxCountries
    ''' <summary>
    ''' Kept in a field because the property override below stores the mode here; Clone copies it
    ''' across explicitly.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    ''' <summary>
    ''' The table is created inside BeginInit and EndInit, and the schema handlers are attached only
    ''' after InitClass, so building the table does not trigger SchemaChanged.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub
    ''' <summary>
    ''' Deserialization constructor; the False argument leaves the base from building the schema
    ''' itself, so this body restores schema and data.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)

        ' For binary payloads the base constructor has already restored the tables, so only the
        ' table field is rebound, without rebinding its columns.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' For other payloads the schema arrives as an XML string stored under "XmlSchema".
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With the schema included, it is read into a scratch DataSet and the xCountries table is
        ' wrapped in the typed table class before the rest is merged in, so the typed table is the
        ' one that ends up in Tables.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As System.Data.DataSet = New System.Data.DataSet
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("xCountries")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbxCountries.clsDtxCountries(ds.Tables("xCountries")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add brings over any other tables or relations found
            ' in the schema.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' With the schema excluded, the string is read straight into this instance, whose
            ' fixed schema is expected to match it.
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Data is loaded only after the schema is in place, because rows need their columns to
        ' exist.
        Me.GetSerializationData(info, context)
        ' Handlers come last so table additions during deserialization do not call InitVars
        ' partway through.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns the cached field, which is Nothing after the xCountries table has been removed from
    ''' Tables.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property xCountries() As clsDbxCountries.clsDtxCountries
        Get
            Return Me.dtxCountries
        End Get
    End Property
    <System.ComponentModel.BrowsableAttribute(True)>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property
    ''' <summary>
    ''' Tables and Relations are hidden from designer serialization; together with the
    ''' ShouldSerialize overrides below, only the typed property represents the table.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds the fixed schema the same way the public constructor does, inside BeginInit and
    ''' EndInit.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub
    ''' <summary>
    ''' The base Clone builds a new typed instance and copies the schema, after which the table and
    ''' column fields are rebound.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsxCountries = CType(MyBase.Clone, clsDsxCountries)
        cln.InitVars()
        ' The new instance starts with the field's default mode, so the current mode is copied to
        ' keep an ExcludeSchema setting.
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function
    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Reads the XML form, following the same two paths as the deserialization constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears existing tables before the scratch DataSet's contents are merged in, so
            ' old and new tables never sit side by side.
            Me.Reset()
            Dim ds As System.Data.DataSet = New System.Data.DataSet
            ds.ReadXml(reader)
            If (Not (ds.Tables("xCountries")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbxCountries.clsDtxCountries(ds.Tables("xCountries")))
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
            ' Without an embedded schema the XML is read against this instance's existing schema.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub
    ''' <summary>
    ''' Writes the schema to memory, rewinds the stream, and parses it back into an XmlSchema
    ''' object.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Without rewinding, the reader would start at the end of the stream and find no schema.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function
    <System.Diagnostics.DebuggerStepThrough()>
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()>
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtxCountries = CType(MyBase.Tables("xCountries"), clsDbxCountries.clsDtxCountries)
        If (initTable = True) Then
            If (Not (Me.dtxCountries) Is Nothing) Then
                Me.dtxCountries.InitVars()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the dataset identity used by schema generation, then creates the typed table and adds
    ''' it to the base Tables collection.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitClass()
        Me.DataSetName = "xCountries"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xCountries.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtxCountries = New clsDbxCountries.clsDtxCountries
        MyBase.Tables.Add(Me.dtxCountries)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()>
    Private Function ShouldSerializexCountries() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Only removals are handled, so a caller who removes the xCountries table then gets Nothing
    ''' from the xCountries property instead of a stale detached table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub
    ''' <summary>
    ''' Supplies the XML schema type for this dataset, a sequence of any element in the dataset's
    ''' namespace, and registers the dataset schema in xs unless an identical one is already there.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsxCountries = New clsDsxCountries
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        ' An instance is built only to produce its schema and namespace.
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Other schemas may share the target namespace, so each one is serialized and compared
        ' with the dataset schema.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                ' s1 holds the dataset schema once, while s2 is truncated and rewritten for each
                ' candidate.
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Streams of different lengths cannot match, so the byte comparison is skipped
                    ' for them.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' The loop advances while bytes agree; reaching the end of s1 means every
                        ' byte matched.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' An identical schema is already registered, so returning here keeps xs
                        ' from getting a duplicate.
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
        ' Reached when the namespace is new or no serialized schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Same signature as the delegate nested in the table class, but a separate type, so the two
    ''' are not interchangeable as handlers.
    ''' </summary>
    Public Delegate Sub xCountriesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbxCountries.clsDtxCountriesRowChangeEventArgs)
End Class
