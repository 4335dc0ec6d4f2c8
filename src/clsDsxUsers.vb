' A strongly typed DataSet that holds one table named "xUsers", of type clsDbxUsers.clsDtxUsers,
' and keeps a direct reference to it in dtxUsers. The normal constructor builds the default schema
' through InitClass. Deserialization, ReadXmlSerializable and Clone instead rebuild or copy the
' schema and then call InitVars, which looks the table up again by name in Tables. SchemaChanged
' watches both the Tables and Relations collections and reruns InitVars on removals, so the cached
' reference follows the collection. GetTypedDataSetSchema publishes the schema into an
' XmlSchemaSet unless a byte-identical schema with the same target namespace is already there.
Imports System.Xml

Class clsDsxUsers
    Inherits DataSet

    ''' <summary>
    ''' Set by InitClass and refreshed by InitVars from MyBase.Tables("xUsers"); it is Nothing
    ''' whenever Tables holds no table of that name.
    ''' </summary>
    Private dtxUsers As clsDbxUsers.clsDtxUsers

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit/EndInit bracket the schema setup so the table is added as one initialization
        ' step; the collection handlers are attached only after the table exists.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The False argument leaves schema building to this constructor. In the binary branch the
        ' base has already restored the tables, so InitVars(False) only rebinds dtxUsers without
        ' calling the table's own InitVars.
        MyBase.New(info, context, False)
        Dim strSchema As String
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        strSchema = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With IncludeSchema, the schema is read into a plain DataSet first and its "xUsers" table
        ' is wrapped in the typed table class. Dataset-level settings are copied over, and Merge
        ' with MissingSchemaAction.Add brings in any other tables or columns the schema carries.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("xUsers")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbxUsers.clsDtxUsers(ds.Tables("xUsers")))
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
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Rows are loaded only after the schema is in place, because the data needs the tables and
        ' columns to exist.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property xUsers() As clsDbxUsers.clsDtxUsers
        Get
            Return Me.dtxUsers
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            ' The setting is kept in _schemaSerializationMode, which defaults to IncludeSchema;
            ' InitClass sets it again and Clone copies it.
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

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
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsxUsers
        ' The base Clone returns a new instance of this class with the schema copied. InitVars
        ' then points the clone's dtxUsers at the clone's own table, not at the source's.
        cln = CType(MyBase.Clone, clsDsxUsers)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False stops the designer from serializing the collections, since InitClass
        ' recreates them.
        Return False
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' The IncludeSchema path first calls Reset to empty the set. ds.ReadXml then takes both
        ' schema and rows from the reader, so the Merge that follows copies data as well as
        ' structure. The other path reads into the existing typed schema.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("xUsers")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbxUsers.clsDtxUsers(ds.Tables("xUsers")))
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
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewinding is required; without it the reader would start at the end of the written
        ' schema and read nothing.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' CType throws InvalidCastException if a table named "xUsers" exists but is not a
        ' clsDbxUsers.clsDtxUsers; a missing table gives Nothing.
        Me.dtxUsers = CType(MyBase.Tables("xUsers"), clsDbxUsers.clsDtxUsers)
        If (initTable = True) Then
            If (Not (Me.dtxUsers) Is Nothing) Then
                Me.dtxUsers.InitVars()
            End If
        End If
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' The dataset name and namespace set here become the schema's target namespace, which
        ' GetTypedDataSetSchema matches against.
        Me.DataSetName = "xUsers"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xUsers.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtxUsers = New clsDbxUsers.clsDtxUsers()
        MyBase.Tables.Add(Me.dtxUsers)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializexUsers() As Boolean
        Return False
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter. For example, Tables.Remove("xUsers") fires Remove, and InitVars
        ' then sets dtxUsers to Nothing instead of leaving it on the detached table.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsxUsers = New clsDsxUsers()
        ' The returned type is a sequence holding xs:any in the dataset's namespace; the actual
        ' schema goes into xs.
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' The generated schema is written to s1 once. Each existing schema with the same namespace
        ' is written to s2, and the two are compared byte by byte only when the lengths match. For
        ' example, with two 1200-byte streams that differ at byte 37, the loop stops with
        ' s1.Position at 38 (not 1200), so the next candidate is tried.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' s2 is reused for each candidate, so it is truncated before each write.
                    s2.SetLength(0)
                    schema.Write(s2)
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
                ' The Finally block closes both streams, including on the early Return when a
                ' match is found.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no candidate matched byte for byte, so xs can
        ' end up with two different schemas under one namespace.
        xs.Add(dsSchema)
        Return type
    End Function
    Public Delegate Sub xUsersRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbxUsers.clsDtxUsersRowChangeEventArgs)

End Class
