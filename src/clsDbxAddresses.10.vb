' Provides a typed DataSet around a single "xAddresses" table, with typed access to the CountryID
' and CompanyID columns of its rows and event arguments for row changes. The public constructor
' runs InitClass to create and add the table, while the serialization constructor and
' ReadXmlSerializable rebuild it from a stored schema or XML. Each of these paths then calls
' InitVars so the cached dtxAddresses field points at the table actually held in Tables.
' SchemaChanged repeats that rebinding whenever a table or relation is removed.
' GetTypedDataSetSchema publishes the schema into an XmlSchemaSet and skips it when a
' byte-identical schema is already there.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbxAddresses
    Partial Friend Class clsDrxAddresses
        Inherits System.Data.DataRow

#Region " xAddresses_CountryID "
        Public Property CountryID() As Long
            Get
                ' CType to Long throws InvalidCastException if the field holds DBNull, so read
                ' this only when the column has a value.
                Return CType(Me(Me.m_dtxAddresses.CountryIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                ' Writing through the DataRow indexer makes the column's DataType govern the
                ' conversion and raises the usual row-change events and constraint checks.
                Me(Me.m_dtxAddresses.CountryIDColumn) = Value
            End Set
        End Property
#End Region
#Region " xAddresses_CompanyID "
        Public Property CompanyID() As Long
            Get
                ' Same conversion as CountryID: a DBNull field throws InvalidCastException.
                Return CType(Me(Me.m_dtxAddresses.CompanyIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtxAddresses.CompanyIDColumn) = Value
            End Set
        End Property
#End Region
    End Class

    ''' <summary>
    ''' Pairs a typed row with the DataRowAction that happened to it; it is the argument type of
    ''' xAddressesRowChangeEventHandler.
    ''' </summary>
    Friend Class clsDtxAddressesRowChangeEventArgs
        Inherits System.EventArgs

        Private eventRow As clsDrxAddresses
        Private eventAction As System.Data.DataRowAction

        ''' <summary>
        ''' Stores both values as given; the read-only properties return them unchanged.
        ''' </summary>
        Public Sub New(ByVal row As clsDrxAddresses, ByVal action As System.Data.DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrxAddresses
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

Friend Class clsDsxAddresses
    Inherits DataSet

    ''' <summary>
    ''' Cached typed reference to the table in Tables; InitVars refreshes it after any step that can
    ''' replace or remove that table.
    ''' </summary>
    Private dtxAddresses As clsDbxAddresses.clsDtxAddresses

    ''' <summary>
    ''' Backing field for the overridden SchemaSerializationMode, starting at IncludeSchema so the
    ''' schema travels with serialized data unless changed.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket the schema setup so it is applied as one initialization.
        Me.BeginInit()
        Me.InitClass()
        ' Handlers are attached after InitClass, so the table added there is never seen by
        ' SchemaChanged.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing False as the third argument stops the base from building the schema, because
        ' this constructor rebuilds it itself below.
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            ' In the binary format the base has already restored the tables, so only the field is
            ' rebound; False skips the table's own InitVars.
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The serialized schema is stored under the "XmlSchema" key as an XSD string.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' The schema is parsed into a plain DataSet first so that xAddresses can be wrapped in
            ' the typed table class before the rest is merged in.
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("xAddresses")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbxAddresses.clsDtxAddresses(ds.Tables("xAddresses")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add brings in any other tables or columns from the schema that
            ' the typed table did not already supply.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema exists, so rows land in the typed table.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> Public ReadOnly Property xAddresses() As clsDbxAddresses.clsDtxAddresses
        Get
            Return Me.dtxAddresses
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows with Hidden visibility keeps the designer from serializing the collections twice;
    ''' the contents come from the typed schema.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' Runs the same schema setup as the public constructor, without attaching the SchemaChanged
    ''' handlers.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Public Overrides Function Clone() As System.Data.DataSet
        ' The base Clone yields an instance of this type with a copied schema, so InitVars must
        ' rebind the field to the clone's own table rather than this one's.
        Dim cln As clsDsxAddresses = CType(MyBase.Clone, clsDsxAddresses)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function ShouldSerializeTables() As Boolean
        ' False keeps designer serialization from writing out Tables; the same holds for Relations
        ' below.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears existing tables first; otherwise adding a second "xAddresses" table
            ' would fail on the duplicate name.
            Me.Reset()
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("xAddresses")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbxAddresses.clsDtxAddresses(ds.Tables("xAddresses")))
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
            ' In ExcludeSchema mode the data is read into the schema this instance already has.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' The writer leaves the stream at its end; rewinding to zero lets the reader see the whole
        ' schema.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Friend Sub InitVars(ByVal initTable As Boolean)
        ' CType yields Nothing when no table of that name exists and throws InvalidCastException
        ' if one exists but is not the typed class.
        Me.dtxAddresses = CType(MyBase.Tables("xAddresses"), clsDbxAddresses.clsDtxAddresses)
        If (initTable = True) Then
            If (Not (Me.dtxAddresses) Is Nothing) Then
                Me.dtxAddresses.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitClass()
        Me.DataSetName = "xAddresses"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xAddresses.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtxAddresses = New clsDbxAddresses.clsDtxAddresses()
        MyBase.Tables.Add(Me.dtxAddresses)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Function ShouldSerializexAddresses() As Boolean
        ' Always False, so the designer never serializes the xAddresses property.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind; after an Add the callers set the field themselves through
        ' InitVars.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returns a complex type whose sequence is a wildcard in this DataSet's namespace; the full
    ''' schema goes into xs unless an identical one is already present.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsxAddresses = New clsDsxAddresses()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different serialized length cannot match, so the byte comparison
                    ' runs only on equal lengths.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Stops at the first differing byte or at the end of s1; for two
                        ' 1,000-byte schemas that differ at byte 10, Position stops at 10 and the
                        ' next schema is tried.
                        Do While ((s1.Position <> s1.Length) _
                            AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' s1 reaching its end means every byte matched, so the existing schema is
                        ' reused and nothing is added.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Runs on the early Return as well, so both streams are closed on every path.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when no schema for the namespace exists or none of them matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Signature for handlers of typed row-change events on the xAddresses table.
    ''' </summary>
    Public Delegate Sub xAddressesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbxAddresses.clsDtxAddressesRowChangeEventArgs)

End Class
