' A typed DataSet that holds one table, "vwCustomersPOS", as a
' clsDbvwCustomersPOS.clsDtvwCustomersPOS. Each construction, clone and deserialization path ends
' by calling InitVars, which points the cached field at whatever table of that name is now in the
' collection. SchemaChanged repeats that rebinding when a table or relation is removed, so the
' typed property never keeps a table that left the set. GetTypedDataSetSchema publishes this set's
' schema into an XmlSchemaSet unless a byte-identical schema is already registered for its
' namespace.
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Schema

Friend Class clsDsvwCustomersPOS
    Inherits DataSet

    ''' <summary>
    ''' Cached typed table behind the vwCustomersPOS property; it is Nothing when the collection has
    ''' no table of that name.
    ''' </summary>
    Private dtvwCustomersPOS As clsDbvwCustomersPOS.clsDtvwCustomersPOS

    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    Public Delegate Sub vwCustomersPOSRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbvwCustomersPOS.clsDtvwCustomersPOSRowChangeEventArgs)

    <System.Diagnostics.DebuggerStepThrough()>
    Public Sub New()
        MyBase.New()
        ' InitClass runs inside BeginInit/EndInit and before the handler is wired, so adding the
        ' default table raises no SchemaChanged call.
        BeginInit()
        InitClass()
        ' One handler serves both collections; it only reacts to removals.
        Dim schemaChangedHandler As CollectionChangeEventHandler = New CollectionChangeEventHandler(AddressOf SchemaChanged)
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        ' In a binary stream the base constructor has already restored the tables, so only the
        ' field is rebound; False skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim binaryHandler As CollectionChangeEventHandler = New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
            AddHandler Me.Tables.CollectionChanged, binaryHandler
            AddHandler Me.Relations.CollectionChanged, binaryHandler
            Return
        End If
        ' Otherwise the schema arrives as an XML string stored under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            ' The schema is first read into a plain DataSet; its table is wrapped in the typed
            ' class, whose constructor takes a DataTable, so the typed table carries the incoming
            ' definition.
            Dim ds As DataSet = New DataSet
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("vwCustomersPOS")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbvwCustomersPOS.clsDtvwCustomersPOS(ds.Tables("vwCustomersPOS")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' preserveChanges False with MissingSchemaAction.Add brings in any further tables or
            ' columns the schema defines.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' With the schema excluded, it is read straight onto this instance and keeps the table
            ' InitClass did not create here.
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Rows are loaded only after the schema is in place, so they have columns to fill.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property vwCustomersPOS() As clsDbvwCustomersPOS.clsDtvwCustomersPOS
        Get
            ' Can be Nothing if a loaded schema had no "vwCustomersPOS" table.
            Return Me.dtvwCustomersPOS
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True)>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Rebuilds the default table as the parameterless constructor does, but without wiring
        ' SchemaChanged.
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Public Overrides Function Clone() As DataSet
        Dim cln As clsDsvwCustomersPOS = CType(MyBase.Clone, clsDsvwCustomersPOS)
        ' The clone holds different table objects, so its cached field is rebound; the
        ' serialization mode is copied separately.
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' False keeps designer serialization from writing the tables, since InitClass recreates
        ' them.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            ' Reset empties the set first, so adding the incoming table cannot clash with an
            ' existing "vwCustomersPOS".
            Me.Reset()
            Dim ds As DataSet = New DataSet
            ds.ReadXml(reader)
            If (Not (ds.Tables("vwCustomersPOS")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbvwCustomersPOS.clsDtvwCustomersPOS(ds.Tables("vwCustomersPOS")))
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
            ' Without an embedded schema the XML fills the existing structure, then the field is
            ' rebound.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' The stream must be rewound, or XmlSchema.Read would start at its end.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Lookup is by name; a table of that name that is not the typed class makes the CType
        ' throw InvalidCastException.
        Me.dtvwCustomersPOS = CType(MyBase.Tables("vwCustomersPOS"), clsDbvwCustomersPOS.clsDtvwCustomersPOS)
        ' False comes only from the binary deserialization path.
        If (initTable = True) Then
            If (Not (Me.dtvwCustomersPOS) Is Nothing) Then
                Me.dtvwCustomersPOS.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitClass()
        Me.DataSetName = "vwCustomersPOS"
        Me.Prefix = ""
        ' This namespace becomes the schema's TargetNamespace used by GetTypedDataSetSchema.
        Me.Namespace = "http://tempuri.org/vwCustomersPOS.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtvwCustomersPOS = New clsDbvwCustomersPOS.clsDtvwCustomersPOS
        MyBase.Tables.Add(Me.dtvwCustomersPOS)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Function ShouldSerializevwCustomersPOS() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Additions are not handled here; paths that add a table call InitVars themselves.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        ' A throwaway instance supplies the namespace and the schema.
        Dim ds As clsDsvwCustomersPOS = New clsDsvwCustomersPOS
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence
        ' The returned type is a sequence with one xs:any in the dataset namespace, so it admits
        ' any element from that namespace.
        Dim any As XmlSchemaAny = New XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        ' Only schemas already registered under the same target namespace are compared.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different length cannot match; equal lengths are compared byte by
                    ' byte. With two 500-byte streams that differ at byte 120, the loop stops with
                    ' Position 121, not 500, and the next schema is tried.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end means every byte matched, so the schema is already
                        ' present and is not added again.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Runs on the early Return too, so both streams are closed on every path.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' No identical schema was found, so this one is registered before the type is returned.
        xs.Add(dsSchema)
        Return type
    End Function
End Class
