Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Xml

''' <summary>
''' Typed DataSet holding the single qPayment table. The dtqPayment field points at that table after
''' InitClass during construction. InitVars rebinds it after deserialization, cloning, XML reading
''' or table removal.
''' </summary>
Friend Class clsDsqPayment
  Inherits DataSet

  ''' <summary>
  ''' Set by InitClass or InitVars; Nothing if no table named qPayment is present.
  ''' </summary>
  Private dtqPayment As clsDbqPayment.clsDtqPayment

  <System.Diagnostics.DebuggerStepThrough()> _
  Public Sub New()
    MyBase.New()
    BeginInit()
    InitClass()
    Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
    AddHandler Tables.CollectionChanged, schemaChangedHandler
    AddHandler Relations.CollectionChanged, schemaChangedHandler
    EndInit()
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    ' False tells the base not to build the schema, since this constructor rebuilds it from the
    ' serialized info.
    MyBase.New(info, context, False)
    ' In binary form the base has already restored the tables, and the table's own constructor
    ' rebound its columns. Only the dataset field still needs rebinding.
    If Me.IsBinarySerialized(info, context) Then
      Me.InitVars(False)
      Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
      AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
      AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
      Return
    End If
    Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), System.String)
    ' The embedded schema is read into a plain DataSet, and the typed table is created from that
    ' set's qPayment settings. The set-level settings are copied. Merge with
    ' MissingSchemaAction.Add then adds the columns to the typed table, and InitVars binds them.
    If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
      Dim ds As New DataSet
      ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
      If Not (ds.Tables("qPayment") Is Nothing) Then
        Me.Tables.Add(New clsDbqPayment.clsDtqPayment(ds.Tables("qPayment")))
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
      ' Without an embedded schema, the schema string is read directly into this set.
      Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
    End If
    ' Loads the serialized rows once the schema is in place.
    Me.GetSerializationData(info, context)
    Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
    AddHandler Tables.CollectionChanged, schemaChangedHandler
    AddHandler Relations.CollectionChanged, schemaChangedHandler
  End Sub

  <System.ComponentModel.Browsable(False)> _
  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
  Public ReadOnly Property qPayment() As clsDbqPayment.clsDtqPayment
    Get
      Return Me.dtqPayment
    End Get
  End Property

  <System.ComponentModel.BrowsableAttribute(True)> _
  <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
  Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
    Get
      Return Me._schemaSerializationMode
    End Get
    Set(ByVal value As SchemaSerializationMode)
      Me._schemaSerializationMode = value
    End Set
  End Property
  ''' <summary>
  ''' Defaults to IncludeSchema, the mode that the serialization and XML reading paths test for.
  ''' </summary>
  Dim _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

  ''' <summary>
  ''' Shadowed only to hide the collection from designer serialization; it returns the base
  ''' collection unchanged.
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
    Me.BeginInit()
    Me.InitClass()
    Me.EndInit()
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Public Overrides Function Clone() As DataSet
    ' The base clone creates the copy; InitVars rebinds its dataset and column fields, and the
    ' serialization mode is copied across.
    Dim cln As clsDsqPayment = CType(MyBase.Clone, clsDsqPayment)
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
  Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
    ' Mirrors the serialization constructor. Reset clears the set, and the XML is read into a
    ' plain DataSet. Merge then moves both columns and rows into the typed qPayment table.
    If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
      Me.Reset()
      Dim ds As New DataSet
      ds.ReadXml(reader)
      If Not (ds.Tables("qPayment") Is Nothing) Then
        Me.Tables.Add(New clsDbqPayment.clsDtqPayment(ds.Tables("qPayment")))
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
      ' Without an embedded schema, the XML is read against this set's existing schema before the
      ' fields are rebound.
      Me.ReadXml(reader)
      Me.InitVars()
    End If
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
    Dim stream As New MemoryStream
    Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
    ' Rewinds the stream so the reader starts at the schema just written.
    stream.Position = 0
    Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
  End Function

  <System.Diagnostics.DebuggerStepThrough()> _
  Friend Overloads Sub InitVars()
    Me.InitVars(True)
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Friend Overloads Sub InitVars(ByVal initTable As Boolean)
    Me.dtqPayment = CType(MyBase.Tables("qPayment"), clsDbqPayment.clsDtqPayment)
    ' Passing False skips rebinding the table's columns, for cases where the table has already
    ' bound them itself.
    If (initTable = True) Then
      If (Not Me.dtqPayment Is Nothing) Then
        Me.dtqPayment.InitVars()
      End If
    End If
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitClass()
    ' Sets the set-level properties and adds a new clsDtqPayment, whose constructor builds the
    ' columns.
    Me.DataSetName = "qPayment"
    Me.Prefix = ""
    Me.Namespace = "http://tempuri.org/qPayment.xsd"
    Me.EnforceConstraints = True
    Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
    Me.dtqPayment = New clsDbqPayment.clsDtqPayment
    Me.Tables.Add(Me.dtqPayment)
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Function ShouldSerializeqPayment() As Boolean
    Return False
  End Function

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
    ' Only removals rebind, so the field becomes Nothing if qPayment is dropped.
    If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
      Me.InitVars()
    End If
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
    Dim ds As New clsDsqPayment
    Dim type As New System.Xml.Schema.XmlSchemaComplexType
    Dim sequence As New System.Xml.Schema.XmlSchemaSequence
    Dim any As New System.Xml.Schema.XmlSchemaAny
    any.Namespace = ds.Namespace
    sequence.Items.Add(any)
    type.Particle = sequence
    Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
    If xs.Contains(dsSchema.TargetNamespace) Then
      Dim s1 As New MemoryStream
      Dim s2 As New MemoryStream
      Try
        Dim schema As System.Xml.Schema.XmlSchema = Nothing
        dsSchema.Write(s1)
        Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
        Do While schemas.MoveNext
          schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
          s2.SetLength(0)
          schema.Write(s2)
          ' Schemas of different serialized length cannot match; equal-length ones are compared
          ' byte by byte.
          If (s1.Length = s2.Length) Then
            s1.Position = 0
            s2.Position = 0

            ' Stops at the first differing byte; reaching the end of s1 means the two are
            ' identical, so the schema is not added again.
            Do While ((s1.Position <> s1.Length) AndAlso (s1.ReadByte = s2.ReadByte))


            Loop
            If (s1.Position = s1.Length) Then
              Return type
            End If
          End If

        Loop
      Finally
        ' Both streams are closed on every exit, including the early Return.
        If (Not s1 Is Nothing) Then
          s1.Close()
        End If
        If (Not s2 Is Nothing) Then
          s2.Close()
        End If
      End Try
    End If
    ' Reached when no identical schema was found, including when xs had no schema in that
    ' namespace.
    xs.Add(dsSchema)
    Return type
  End Function

  Public Delegate Sub qPaymentRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbqPayment.clsDtqPaymentRowChangeEventArgs)
End Class
