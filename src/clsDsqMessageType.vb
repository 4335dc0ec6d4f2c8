''' <summary>
''' Builds a DataSet holding one typed qMessageType table and keeps a field pointing at it. Every
''' path that can replace that table ends in InitVars, which looks the table up again by name and
''' reassigns the field. These paths are construction, the serialization constructor,
''' ReadXmlSerializable, Clone and removals from Tables or Relations. GetTypedDataSetSchema lets XML
''' schema tooling describe the type, adding this set's schema to a schema set only when an
''' identical copy is not already there.
''' </summary>
Friend Class clsDsqMessageType
  Inherits Global.System.Data.DataSet

  ''' <summary>
  ''' This is Nothing whenever the set has no table named "qMessageType".
  ''' </summary>
  Private dtqMessageType As clsDbqMessageType.clsDtqMessageType

  Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema

  <Global.System.Diagnostics.DebuggerStepThrough()> _
  Public Sub New()
    MyBase.New()
    Me.BeginInit()
    Me.InitClass()
    ' The handler is attached after InitClass has added the table; it reacts only to later
    ' removals.
    Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
    AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
    AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
    Me.EndInit()
  End Sub

  <Global.System.Diagnostics.DebuggerStepThrough()> _
  Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context, False)
    ' For binary payloads only the field is rebound, and False skips the table's own InitVars; the
    ' handlers are still attached before the early return.
    If Me.IsBinarySerialized(info, context) Then
      Me.InitVars(False)
      Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
      AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
      AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
      Return
    End If
    Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(String)))
    ' The embedded schema is loaded into a scratch DataSet first so qMessageType can be recreated
    ' as the typed class rather than a plain DataTable. The set's settings are copied, and any
    ' other tables are merged in with MissingSchemaAction.Add.
    If Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema Then
      Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
      ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
      If ds.Tables("qMessageType") IsNot Nothing Then
        MyBase.Tables.Add(New clsDbqMessageType.clsDtqMessageType(ds.Tables("qMessageType")))
      End If
      Me.DataSetName = ds.DataSetName
      Me.Prefix = ds.Prefix
      Me.Namespace = ds.Namespace
      Me.Locale = ds.Locale
      Me.CaseSensitive = ds.CaseSensitive
      Me.EnforceConstraints = ds.EnforceConstraints
      Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
      Me.InitVars()
    Else
      Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
    End If
    ' Row data is read only after the schema is in place.
    Me.GetSerializationData(info, context)
    Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
    AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
    AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
  End Sub

  <Global.System.ComponentModel.Browsable(False), _
   Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
  Public ReadOnly Property qMessageType() As clsDbqMessageType.clsDtqMessageType
    Get
      Return Me.dtqMessageType
    End Get
  End Property

  <Global.System.ComponentModel.Browsable(True), _
   Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
  Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
    Get
      Return Me._schemaSerializationMode
    End Get
    Set(ByVal value As Global.System.Data.SchemaSerializationMode)
      Me._schemaSerializationMode = value
    End Set
  End Property

  <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
    Get
      Return MyBase.Tables
    End Get
  End Property

  <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
    Get
      Return MyBase.Relations
    End Get
  End Property

  <Global.System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Sub InitializeDerivedDataSet()
    Me.BeginInit()
    Me.InitClass()
    Me.EndInit()
  End Sub

  <Global.System.Diagnostics.DebuggerStepThrough()> _
  Public Overrides Function Clone() As Global.System.Data.DataSet
    ' InitVars points the clone's field at the clone's own table; the serialization mode lives in
    ' a separate field, so it is copied by hand.
    Dim cln As clsDsqMessageType = CType(MyBase.Clone(), clsDsqMessageType)
    cln.InitVars()
    cln.SchemaSerializationMode = Me.SchemaSerializationMode
    Return cln
  End Function

  <Global.System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Function ShouldSerializeTables() As Boolean
    ' Designers do not write out Tables or Relations, because InitClass recreates the typed table.
    Return False
  End Function

  <Global.System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Function ShouldSerializeRelations() As Boolean
    Return False
  End Function

  <Global.System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
    ' This uses the same scratch-set rebuild as the serialization constructor. Here Reset clears
    ' this set first, and the scratch set reads data along with the schema.
    If Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema Then
      Me.Reset()
      Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
      ds.ReadXml(reader)
      If ds.Tables("qMessageType") IsNot Nothing Then
        MyBase.Tables.Add(New clsDbqMessageType.clsDtqMessageType(ds.Tables("qMessageType")))
      End If
      Me.DataSetName = ds.DataSetName
      Me.Prefix = ds.Prefix
      Me.Namespace = ds.Namespace
      Me.Locale = ds.Locale
      Me.CaseSensitive = ds.CaseSensitive
      Me.EnforceConstraints = ds.EnforceConstraints
      Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
      Me.InitVars()
    Else
      ' Without an embedded schema, the XML is read into the schema InitClass already built.
      Me.ReadXml(reader)
      Me.InitVars()
    End If
  End Sub

  <Global.System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
    Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
    ' The schema is written to memory and parsed back; Position must return to 0 or the reader
    ' would start at the end of the stream.
    Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
    stream.Position = 0
    Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
  End Function

  <Global.System.Diagnostics.DebuggerStepThrough()> _
  Friend Overloads Sub InitVars()
    Me.InitVars(True)
  End Sub

  <Global.System.Diagnostics.DebuggerStepThrough()> _
  Friend Overloads Sub InitVars(ByVal initTable As Boolean)
    ' CType throws if a table with this name exists but is not the typed class; if the table is
    ' missing, the field becomes Nothing and the table's InitVars is skipped.
    Me.dtqMessageType = CType(MyBase.Tables("qMessageType"), clsDbqMessageType.clsDtqMessageType)
    If initTable = True Then
      If Me.dtqMessageType IsNot Nothing Then
        Me.dtqMessageType.InitVars()
      End If
    End If
  End Sub

  <Global.System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitClass()
    ' The name and namespace set here go into the schema that GetSchemaSerializable writes.
    Me.DataSetName = "qMessageType"
    Me.Prefix = ""
    Me.Namespace = "http://tempuri.org/qMessageType.xsd"
    Me.EnforceConstraints = True
    Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    Me.dtqMessageType = New clsDbqMessageType.clsDtqMessageType()
    MyBase.Tables.Add(Me.dtqMessageType)
  End Sub

  <Global.System.Diagnostics.DebuggerStepThrough()> _
  Private Function ShouldSerializeqMessageType() As Boolean
    Return False
  End Function

  <Global.System.Diagnostics.DebuggerStepThrough()> _
  Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
    ' Adding a table cannot invalidate the field, but removing one can, so only removals trigger a
    ' rebind.
    If e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove Then
      Me.InitVars()
    End If
  End Sub

  <Global.System.Diagnostics.DebuggerStepThrough()> _
  Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
    ' A throwaway instance supplies the namespace and schema; the returned type is a sequence
    ' holding one any-element in that namespace.
    Dim ds As clsDsqMessageType = New clsDsqMessageType()
    Dim complexType As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
    Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
    Dim anyElement As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
    anyElement.Namespace = ds.Namespace
    sequence.Items.Add(anyElement)
    complexType.Particle = sequence
    Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable()
    ' If the set already has schemas for this namespace, each is serialized and compared byte for
    ' byte with this one, and a match returns without adding a duplicate.
    If xs.Contains(dsSchema.TargetNamespace) Then
      Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
      Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
      Try
        Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
        dsSchema.Write(s1)
        Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator()
        Do While schemas.MoveNext()
          schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
          s2.SetLength(0)
          schema.Write(s2)
          ' Streams of different lengths, say 1200 and 1180 bytes, cannot match, so the byte loop
          ' is skipped.
          If s1.Length = s2.Length Then
            s1.Position = 0
            s2.Position = 0
            ' The loop stops at the first differing byte; if s1 reaches its end, every byte
            ' matched.
            Do While s1.Position <> s1.Length AndAlso s1.ReadByte() = s2.ReadByte()
            Loop
            If s1.Position = s1.Length Then
              Return complexType
            End If
          End If
        Loop
      Finally
        If s1 IsNot Nothing Then
          s1.Close()
        End If
        If s2 IsNot Nothing Then
          s2.Close()
        End If
      End Try
    End If
    ' This is reached when the namespace is absent or none of its schemas matched.
    xs.Add(dsSchema)
    Return complexType
  End Function

  Public Delegate Sub qMessageTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbqMessageType.clsDtqMessageTypeRowChangeEventArgs)

End Class
