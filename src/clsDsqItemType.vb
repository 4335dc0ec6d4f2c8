' Wraps a single typed table named "qItemType" in a DataSet and keeps a cached reference to it in
' sync with the table collection. The default constructor builds the table through InitClass,
' while the serialization constructor either reuses the binary-restored tables or rebuilds them
' from the embedded XML schema. InitVars re-fetches the cached table after cloning, after XML
' reads, after deserialization and whenever SchemaChanged sees a table or relation removed. The
' handlers for that are attached only after the table exists. GetTypedDataSetSchema publishes this
' DataSet's schema into a shared XmlSchemaSet unless a byte-identical schema for the same
' namespace is already there.
Option Strict Off
Option Explicit On

Friend Class clsDsqItemType
    Inherits DataSet

    ''' <summary>
    ''' Cached typed table; InitVars reloads it by the name "qItemType", so it becomes Nothing when
    ''' no table of that name is present.
    ''' </summary>
    Private dtqItemType As clsDbqItemType.clsDtqItemType

    ''' <summary>
    ''' Backing store for the SchemaSerializationMode override; it starts as IncludeSchema, and
    ''' InitClass sets it again.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        BeginInit()
        InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        ' In binary form the base constructor has already restored the tables, so InitVars(False)
        ' only re-caches the table and does not ask it to rebind its columns.
        If (IsBinarySerialized(info, context) = True) Then
            InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
            AddHandler Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' In XML form the schema travels as a string under the key "XmlSchema".
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With IncludeSchema the schema is loaded into a scratch DataSet, the typed table is built
        ' from the scratch table, the DataSet-level settings are copied, and Merge with
        ' MissingSchemaAction.Add brings in anything else the schema defines; otherwise the schema
        ' is read straight into this instance.
        If (DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("qItemType")) Is Nothing) Then
                Tables.Add(New clsDbqItemType.clsDtqItemType(ds.Tables("qItemType")))
            End If
            DataSetName = ds.DataSetName
            Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Locale = ds.Locale
            CaseSensitive = ds.CaseSensitive
            EnforceConstraints = ds.EnforceConstraints
            Merge(ds, False, System.Data.MissingSchemaAction.Add)
            InitVars()
        Else
            ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place, so the columns exist to receive
        ' it.
        GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns the cached table, which can be Nothing if the table was removed.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property qItemType() As clsDbqItemType.clsDtqItemType
        Get
            Return Me.dtqItemType
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadowed only to hide the base collection from designer serialization; the same collection
    ''' is returned.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        BeginInit()
        InitClass()
        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsqItemType = CType(MyBase.Clone, clsDsqItemType)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("qItemType")) Is Nothing) Then
                Me.Tables.Add(New clsDbqItemType.clsDtqItemType(ds.Tables("qItemType")))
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtqItemType = CType(MyBase.Tables("qItemType"), clsDbqItemType.clsDtqItemType)
        If (initTable = True) Then
            If (Not (Me.dtqItemType) Is Nothing) Then
                Me.dtqItemType.InitVars()
            End If
        End If

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "qItemType"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/qItemType.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtqItemType = New clsDbqItemType.clsDtqItemType()
        Me.Tables.Add(Me.dtqItemType)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeqItemType() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsqItemType = New clsDsqItemType()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                ' Each candidate schema for the namespace is rewritten into s2, which is truncated
                ' first so earlier candidates leave no bytes behind.
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Different lengths cannot match, so the byte comparison runs only on equal
                    ' lengths; for example, 900 bytes against 902 bytes is skipped.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Advances while the bytes agree, so reaching the end of s1 means every
                        ' byte matched and the schema is already registered.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Runs on both the early return and the normal exit, so both streams are always
                ' closed.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no candidate was identical.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub qItemTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbqItemType.clsDtqItemTypeRowChangeEventArgs)

End Class
