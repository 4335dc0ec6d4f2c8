' Typed data set holding the single xPostcodes table from clsDbxPostcodes, with a cached reference
' to it in dtxPostcodes. A fresh construction creates the table in InitClass; deserialization, XML
' reading, cloning and table removal go through InitVars, which finds the table by name and
' rebinds its columns. The schema-including deserialization and XML read paths share one sequence:
' load the schema into a scratch DataSet, add a typed copy of its xPostcodes table, copy set-level
' settings, merge, then InitVars. GetTypedDataSetSchema registers the set's schema in an
' XmlSchemaSet unless a byte-identical schema already sits under the same namespace.
Option Explicit On

Friend Class clsDsxPostcodes
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached typed table; it is Nothing when the set holds no table named xPostcodes.
    ''' </summary>
    Private dtxPostcodes As clsDbxPostcodes.clsDtxPostcodes

    <System.Diagnostics.DebuggerStepThrough()>
    Public Sub New()
        MyBase.New()

        BeginInit()
        InitClass()

        ' One handler serves both collections; it only acts on removals.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged

        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler

        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing False makes the base skip schema construction, leaving it to the branches below.
        MyBase.New(info, context, False)

        ' With binary data the base has restored the tables, and each typed table's serialization
        ' constructor already ran its own InitVars, so only the set-level reference is picked up.
        If (IsBinarySerialized(info, context) = True) Then
            InitVars(False)

            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged

            AddHandler Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Relations.CollectionChanged, schemaChangedHandler1

            Return
        End If

        ' Otherwise the schema arrives as XML text stored under "XmlSchema".
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(String)))
        If (DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As New System.Data.DataSet

            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))

            ' If the schema has no xPostcodes table, nothing typed is added and dtxPostcodes ends
            ' up Nothing after InitVars.
            If (ds.Tables("xPostcodes") Is Nothing = False) Then
                Tables.Add(New clsDbxPostcodes.clsDtxPostcodes(ds.Tables("xPostcodes")))

            End If
            DataSetName = ds.DataSetName
            Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Locale = ds.Locale
            CaseSensitive = ds.CaseSensitive
            EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add brings in the columns and any other tables from
            ' the scratch set; False means incoming values are not overridden by existing changes.
            Merge(ds, False, System.Data.MissingSchemaAction.Add)
            InitVars()
        Else

            ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))

        End If
        ' Row data is loaded only after the schema exists, since it needs the tables and columns
        ' in place.
        GetSerializationData(info, context)

        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler

    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property xPostcodes() As clsDbxPostcodes.clsDtxPostcodes
        Get
            Return Me.dtxPostcodes

        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True),
   System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode

        End Get
        Set(value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value

        End Set
    End Property
    ''' <summary>
    ''' Backing field for SchemaSerializationMode, starting at IncludeSchema.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    ''' <summary>
    ''' Shadowed with a Hidden attribute so designers do not serialize the collection; InitClass
    ''' rebuilds it instead.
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
    ''' Rebuilds the default schema through InitClass, using the same steps as the public
    ''' constructor but without attaching the schema handlers.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub InitializeDerivedDataSet()
        BeginInit()
        InitClass()
        EndInit()

    End Sub

    ''' <summary>
    ''' The mode is copied by hand because it lives in a private field that MyBase.Clone does not
    ''' carry over; InitVars binds the clone's own table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsxPostcodes = CType(MyBase.Clone, clsDsxPostcodes)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln

    End Function
    ''' <summary>
    ''' Returning False keeps Tables and Relations out of designer serialization, since InitClass
    ''' recreates them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False

    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False

    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the table built by InitClass first; otherwise adding a second table
            ' named xPostcodes would clash by name.
            Me.Reset()
            Dim ds As System.Data.DataSet = New System.Data.DataSet

            ds.ReadXml(reader)
            If (ds.Tables("xPostcodes") Is Nothing = False) Then
                Me.Tables.Add(New clsDbxPostcodes.clsDtxPostcodes(ds.Tables("xPostcodes")))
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
            ' Otherwise the XML is read into the existing schema, and the cached references are
            ' then rebound.
            Me.ReadXml(reader)
            Me.InitVars()

        End If

    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' The stream is rewound after writing so that XmlSchema.Read starts at the beginning
        ' instead of at the end.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Friend Sub InitVars()
        InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Friend Sub InitVars(initTable As Boolean)
        Me.dtxPostcodes = CType(Tables("xPostcodes"), clsDbxPostcodes.clsDtxPostcodes)

        If (initTable = True) Then
            If (Me.dtxPostcodes Is Nothing = False) Then
                Me.dtxPostcodes.InitVars()

            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitClass()
        DataSetName = "xPostcodes"
        Prefix = ""
        Me.Namespace = "http://tempuri.org/xPostcodes.xsd"
        EnforceConstraints = True
        SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

        ' The table's parameterless constructor builds its columns, so the set is usable straight
        ' away.
        Me.dtxPostcodes = New clsDbxPostcodes.clsDtxPostcodes()
        Tables.Add(Me.dtxPostcodes)

    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Function ShouldSerializexPostcodes() As Boolean
        Return False

    End Function
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind, so a removed xPostcodes table clears dtxPostcodes; adding tables
        ' leaves the reference as it is.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            InitVars()

        End If
    End Sub

    ''' <summary>
    ''' Returns a complex type whose sequence holds an any-element in the set's namespace. To decide
    ''' whether to register the set's schema, each schema already in xs under that namespace is
    ''' written to a stream and compared first by length, then byte by byte. For example, with two
    ''' 500-byte streams that match throughout, the read loop reaches position 500 and the type is
    ''' returned without adding anything.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsxPostcodes = New clsDsxPostcodes
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream
            Try

                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' Truncates s2 so it can be reused for each candidate schema.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Stops at the first differing byte or at the end of s1; only reaching the
                        ' end counts as identical.
                        Do While ((s1.Position <> s1.Length) AndAlso (s1.ReadByte = s2.ReadByte))

                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                If (s1 Is Nothing = False) Then
                    s1.Close()
                End If
                If (s2 Is Nothing = False) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no identical schema was found, so the schema is
        ' added.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub xPostcodesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbxPostcodes.clsDtxPostcodesRowChangeEventArgs)

End Class
