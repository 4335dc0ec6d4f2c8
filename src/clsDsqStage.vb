' Defines a typed DataSet that holds one qStage table and keeps a field pointing at it. The normal
' constructor builds the schema in InitClass. The serialization constructor and
' ReadXmlSerializable rebuild the schema from XML and then call InitVars to refresh the field.
' SchemaChanged refreshes that field again whenever a table or relation is removed.
' GetTypedDataSetSchema adds this set's schema to a schema set unless an identical one is already
' there.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Schema

Friend Class clsDsqStage
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the table named qStage; InitVars sets it, and it is Nothing once that
    ''' table is gone.
    ''' </summary>
    Private dtqStage As clsDbqStage.clsDtqStage
    
    ''' <summary>
    ''' The default mode writes the schema along with the data; Clone copies this value by hand.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        
        BeginInit()
        
        ' InitClass runs inside BeginInit/EndInit so the table is added during initialisation.
        InitClass()
        
        ' The handler is attached after InitClass, and it only acts on removals anyway.
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        
        EndInit()
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing False asks the base not to build the schema, so this constructor rebuilds it
        ' itself from the stored XML.
        MyBase.New(info, context, False)
        
        ' In the binary format the base has already restored the tables, so only the cached table
        ' reference is refreshed, without rebinding columns.
        If (IsBinarySerialized(info, context) = True) Then
            InitVars(False)
            
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With schema included, the schema is read into a scratch DataSet, its qStage table is
        ' wrapped in the typed table, and its settings are copied. Merge with
        ' MissingSchemaAction.Add then brings in any other tables before InitVars binds the
        ' fields.
        If (DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As New DataSet()
            ds.ReadXmlSchema(New Xml.XmlTextReader(New IO.StringReader(strSchema)))
            If (Not (ds.Tables("qStage")) Is Nothing) Then
                Tables.Add(New clsDbqStage.clsDtqStage(ds.Tables("qStage")))
            End If
            
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            InitVars()
        Else
            ' Without schema included, the stored schema is read directly into this instance.
            ReadXmlSchema(New Xml.XmlTextReader(New IO.StringReader(strSchema)))
        End If
        ' Loads the serialized data once the schema is in place.
        GetSerializationData(info, context)
        
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
    End Sub
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility( _
         System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property qStage() As clsDbqStage.clsDtqStage
        Get
            Return Me.dtqStage
        End Get
    End Property
    <System.ComponentModel.BrowsableAttribute(True), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute( _
         System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As SchemaSerializationMode)
            Me._schemaSerializationMode = Value
        End Set
    End Property
    ''' <summary>
    ''' Hidden from designer serialization because the tables are built in code rather than
    ''' persisted.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute( _
         System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    <System.ComponentModel.DesignerSerializationVisibilityAttribute( _
         System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds the default schema inside a BeginInit/EndInit pair, the same way the normal
    ''' constructor does.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        BeginInit()
        InitClass()
        EndInit()
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The clone's table field must be looked up again, or it would not point to the clone's
        ' own table.
        Dim cln As clsDsqStage = CType(MyBase.Clone, clsDsqStage)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps the designer from writing code for the tables, which InitClass
        ' creates anyway.
        Return False
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset clears the current tables first, then the XML is read into a scratch set and
        ' copied over, as in the serialization constructor.
        If (DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("qStage")) Is Nothing) Then
                Tables.Add(New clsDbqStage.clsDtqStage(ds.Tables("qStage")))
            End If
            
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            InitVars()
        Else
            ' Without an embedded schema, the XML is read directly, and InitVars refreshes the
            ' table field afterwards.
            ReadXml(reader)
            InitVars()
        End If
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Xml.Schema.XmlSchema
        Dim stream As New IO.MemoryStream()
        WriteXmlSchema(New Xml.XmlTextWriter(stream, Nothing))
        ' The stream is rewound so that XmlSchema.Read parses the schema from its first byte.
        stream.Position = 0
        Return Xml.Schema.XmlSchema.Read(New Xml.XmlTextReader(stream), Nothing)
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        InitVars(True)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Looks the table up by name, so the result is Nothing if no table named qStage exists.
        ' Passing False skips rebinding the table's column fields.
        Me.dtqStage = CType(MyBase.Tables("qStage"), clsDbqStage.clsDtqStage)
        If (initTable = True) Then
            If (Not (Me.dtqStage) Is Nothing) Then
                Me.dtqStage.InitVars()
            End If
        End If
    End Sub
     <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitClass()
        Me.DataSetName = "qStage"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/qStage.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtqStage = New clsDbqStage.clsDtqStage()
        Me.Tables.Add(Me.dtqStage)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeqStage() As Boolean
        Return False
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter: after the qStage table is removed, InitVars resets the cached
        ' field to Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            InitVars()
        End If
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Xml.Schema.XmlSchemaSet) As XmlSchemaComplexType
        ' Returns a complex type whose content is an xs:any in this set's namespace, and makes
        ' sure this set's schema is present in xs.
        Dim ds As New clsDsqStage()
        Dim type As New XmlSchemaComplexType()
        Dim sequence As New XmlSchemaSequence()
        Dim any As New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As New IO.MemoryStream()
            Dim s2 As New IO.MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                ' Each schema already stored under the same target namespace is written out and
                ' compared byte for byte with this set's schema.
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    ' SetLength(0) empties the reused stream before each candidate schema is
                    ' written into it.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' The loop stops at the first byte that differs. For two 100-byte schemas
                        ' that differ at byte 40, Position ends at 40 and no match is reported; a
                        ' full match leaves Position at 100.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        ' An identical schema is already in xs, so the type is returned without
                        ' adding it again.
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
        ' Reached when no identical schema was found, so this set's schema is added to the set.
        xs.Add(dsSchema)
        Return type
    End Function
    
    Public Delegate Sub qStageRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbqStage.clsDtqStageRowChangeEventArgs)

    
End Class
