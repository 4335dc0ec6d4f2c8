''' <summary>
''' Holds one typed qWarranty table and keeps a cached reference to it in a private field, so the
''' qWarranty property hands back the typed table rather than a plain DataTable. InitClass creates
''' that table for a new instance; the serialization constructor and ReadXmlSerializable rebuild it
''' from a schema or XML and then call InitVars, which looks the table up again by the name
''' "qWarranty" so the field and the Tables collection agree. SchemaChanged repeats that lookup
''' whenever a table or relation is removed. GetTypedDataSetSchema puts this data set's schema into
''' an XmlSchemaSet, but adds nothing when a byte-identical schema is already present.
''' </summary>
Friend Class clsDsqWarranty
    Inherits Global.System.Data.DataSet
    
    ''' <summary>
    ''' Set by InitClass and refreshed by InitVars; it is Nothing when Tables holds no "qWarranty"
    ''' table, for instance after that table is removed or after a schema without it is read.
    ''' </summary>
    Private dtqWarranty As clsDbqWarranty.clsDtqWarranty
    
    ''' <summary>
    ''' Backing value for SchemaSerializationMode; Clone copies it to the new instance.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        ' The collection handlers are attached only after InitClass, so the table that InitClass
        ' adds never reaches SchemaChanged; only changes made later do.
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' Passing false for the last argument leaves building the schema to the code below instead
        ' of the base constructor.
        MyBase.New(info, context, false)
        ' For binary data, InitVars(false) only binds the table field; it does not rebind the
        ' table's column fields.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' With IncludeSchema, the schema is read into a scratch DataSet, its qWarranty table is
        ' wrapped by the typed copy constructor, and Merge then brings the columns across before
        ' InitVars binds the fields.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            ' When the schema has no qWarranty table, nothing typed is added and InitVars later
            ' leaves the field as Nothing.
            If (Not (ds.Tables("qWarranty")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbqWarranty.clsDtqWarranty(ds.Tables("qWarranty")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' Without an embedded schema, the schema text is read straight into this instance.
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only now, once the columns it fills already exist.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.[Content])>  _
    Public ReadOnly Property qWarranty() As clsDbqWarranty.clsDtqWarranty
        Get
            Return Me.dtqWarranty
        End Get
    End Property
    
    <Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' InitVars points the clone's field, and its table's column fields, at the clone's own
        ' "qWarranty" table instead of leaving them bound to this instance.
        Dim cln As clsDsqWarranty = CType(MyBase.Clone,clsDsqWarranty)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' Reset empties this instance first, so adding the rebuilt typed table does not clash with
        ' the table InitClass already created.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("qWarranty")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbqWarranty.clsDtqWarranty(ds.Tables("qWarranty")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' Without a schema mode of IncludeSchema, the XML is read into the existing tables and
            ' InitVars then rebinds the fields.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        ' The schema is written to a memory stream, rewound to position 0 and parsed back as an
        ' XmlSchema object.
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        ' The parameterless form also rebinds the table's column fields, which the serialization
        ' path skips.
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' A missing table yields Nothing; a table of that name that is not the typed class makes
        ' CType throw an InvalidCastException.
        Me.dtqWarranty = CType(MyBase.Tables("qWarranty"),clsDbqWarranty.clsDtqWarranty)
        If (initTable = true) Then
            If (Not (Me.dtqWarranty) Is Nothing) Then
                Me.dtqWarranty.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "qWarranty"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/qWarranty.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtqWarranty = New clsDbqWarranty.clsDtqWarranty()
        MyBase.Tables.Add(Me.dtqWarranty)
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializeqWarranty() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a lookup, so a removed "qWarranty" table leaves the field as
        ' Nothing.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        ' A throwaway instance supplies the namespace and the serialized schema.
        Dim ds As clsDsqWarranty = New clsDsqWarranty()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        ' The returned type is a sequence holding a single xs:any that is limited to this data
        ' set's namespace.
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Each schema already registered under the same target namespace is compared byte for byte
        ' with this one; a match returns early and nothing is added.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    ' s2 is cleared for every candidate, so earlier candidates never leave bytes
                    ' behind.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' Both streams advance together while their bytes match; for two 10-byte
                        ' streams that differ at the fifth byte, the loop stops with s1.Position =
                        ' 5, not 10, and the next candidate is tried.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' The Finally block closes both streams on every exit, including the early Return.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no registered schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function
    
    Public Delegate Sub qWarrantyRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbqWarranty.clsDtqWarrantyRowChangeEventArgs)
    
End Class
