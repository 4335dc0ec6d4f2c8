' Typed DataSet that wraps a single qReferral table of clsDbqReferral.clsDtqReferral. A new
' instance builds that table in InitClass. The serialization constructor and ReadXmlSerializable
' instead read the schema into a plain DataSet, wrap its qReferral table in the typed class, merge
' the rest in and call InitVars. The dtqReferral field is only a cached reference, so InitVars
' rebinds it after loads and clones, and after a table removal through SchemaChanged.
' GetTypedDataSetSchema adds this dataset's schema to a schema set unless an identical one is
' already there.
Option Strict Off
Option Explicit On

Imports System
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema

Friend Class clsDsqReferral
  Inherits DataSet
  
  ''' <summary>
  ''' Typed table looked up by name in InitVars. It is Nothing when no qReferral table is present.
  ''' </summary>
  Private dtqReferral As clsDbqReferral.clsDtqReferral
  
  Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
  
  <System.Diagnostics.DebuggerStepThrough()>  _
  Public Sub New()
    MyBase.New
    Me.BeginInit
    Me.InitClass
    ' Attached once the table exists, so removing qReferral later clears the cached field.
    Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
    AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
    AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    Me.EndInit
  End Sub
  
  <System.Diagnostics.DebuggerStepThrough()>  _
  Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context, false)
    ' In the binary form the base constructor has already rebuilt the typed tables, so only the
    ' dataset field needs rebinding. InitVars(False) skips the table's own InitVars, which its
    ' serialization constructor already ran.
    If (Me.IsBinarySerialized(info, context) = true) Then
      Me.InitVars(false)
      Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
      AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
      AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
      Return
    End If
    Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
    ' With the schema included, a plain DataSet parses it and the typed table copies that table's
    ' settings. Merge with MissingSchemaAction.Add then brings in the columns the typed table
    ' lacks.
    If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
      Dim ds As DataSet = New DataSet()
      ds.ReadXmlSchema(New XmlTextReader(New IO.StringReader(strSchema)))
      If (Not (ds.Tables("qReferral")) Is Nothing) Then
        MyBase.Tables.Add(New clsDbqReferral.clsDtqReferral(ds.Tables("qReferral")))
      End If
      Me.DataSetName = ds.DataSetName
      Me.Prefix = ds.Prefix
      Me.Namespace = ds.Namespace
      Me.Locale = ds.Locale
      Me.CaseSensitive = ds.CaseSensitive
      Me.EnforceConstraints = ds.EnforceConstraints
      Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
      Me.InitVars
    Else
      Me.ReadXmlSchema(New XmlTextReader(New IO.StringReader(strSchema)))
    End If
    ' Row data is loaded only after the schema is in place, and the handlers are attached last.
    Me.GetSerializationData(info, context)
    Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
    AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
    AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
  End Sub
  
  <System.ComponentModel.Browsable(false),  _
   System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
  Public ReadOnly Property qReferral() As clsDbqReferral.clsDtqReferral
    Get
      Return Me.dtqReferral
    End Get
  End Property
  
  <System.ComponentModel.BrowsableAttribute(true),  _
   System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
  Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
    Get
      Return Me._schemaSerializationMode
    End Get
    Set
      Me._schemaSerializationMode = value
    End Set
  End Property
  
  <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
  Public Shadows ReadOnly Property Tables() As DataTableCollection
    Get
      Return MyBase.Tables
    End Get
  End Property
  
  <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
  Public Shadows ReadOnly Property Relations() As DataRelationCollection
    Get
      Return MyBase.Relations
    End Get
  End Property
  
  <System.Diagnostics.DebuggerStepThrough()>  _
  Protected Overrides Sub InitializeDerivedDataSet()
    Me.BeginInit
    Me.InitClass
    Me.EndInit
  End Sub
  
  <System.Diagnostics.DebuggerStepThrough()>  _
  Public Overrides Function Clone() As DataSet
    Dim cln As clsDsqReferral = CType(MyBase.Clone,clsDsqReferral)
    cln.InitVars
    cln.SchemaSerializationMode = Me.SchemaSerializationMode
    Return cln
  End Function
  
  <System.Diagnostics.DebuggerStepThrough()>  _
  Protected Overrides Function ShouldSerializeTables() As Boolean
    ' Returning False keeps the designer from writing code for Tables and Relations, which
    ' InitClass already builds.
    Return false
  End Function
  
  <System.Diagnostics.DebuggerStepThrough()>  _
  Protected Overrides Function ShouldSerializeRelations() As Boolean
    Return false
  End Function
  
  <System.Diagnostics.DebuggerStepThrough()>  _
  Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
    If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
      ' Reset clears the current tables first, so the qReferral table read below does not clash
      ' with an existing one of the same name.
      Me.Reset
      Dim ds As DataSet = New DataSet()
      ds.ReadXml(reader)
      If (Not (ds.Tables("qReferral")) Is Nothing) Then
        MyBase.Tables.Add(New clsDbqReferral.clsDtqReferral(ds.Tables("qReferral")))
      End If
      Me.DataSetName = ds.DataSetName
      Me.Prefix = ds.Prefix
      Me.Namespace = ds.Namespace
      Me.Locale = ds.Locale
      Me.CaseSensitive = ds.CaseSensitive
      Me.EnforceConstraints = ds.EnforceConstraints
      Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
      Me.InitVars
    Else
      ' Without an included schema, ReadXml reads straight into this dataset, and InitVars then
      ' rebinds the field.
      Me.ReadXml(reader)
      Me.InitVars
    End If
  End Sub
  
  <System.Diagnostics.DebuggerStepThrough()>  _
  Protected Overrides Function GetSchemaSerializable() As XmlSchema
    ' WriteXmlSchema produces text, so the schema is written to memory, rewound and parsed back
    ' into the XmlSchema object this method must return.
    Dim stream As IO.MemoryStream = New IO.MemoryStream()
    Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
    stream.Position = 0
    Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
  End Function
  
  <System.Diagnostics.DebuggerStepThrough()>  _
  Friend Overloads Sub InitVars()
    Me.InitVars(true)
  End Sub
  
  <System.Diagnostics.DebuggerStepThrough()>  _
  Friend Overloads Sub InitVars(ByVal initTable As Boolean)
    ' Tables(name) returns Nothing when the table is absent. In that case the field becomes
    ' Nothing and the table's InitVars is skipped.
    Me.dtqReferral = CType(MyBase.Tables("qReferral"),clsDbqReferral.clsDtqReferral)
    If (initTable = true) Then
      If (Not (Me.dtqReferral) Is Nothing) Then
        Me.dtqReferral.InitVars
      End If
    End If
  End Sub
  
  <System.Diagnostics.DebuggerStepThrough()>  _
  Private Sub InitClass()
    Me.DataSetName = "qReferral"
    Me.Prefix = ""
    Me.Namespace = "http://tempuri.org/qReferral.xsd"
    Me.EnforceConstraints = true
    Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    Me.dtqReferral = New clsDbqReferral.clsDtqReferral()
    MyBase.Tables.Add(Me.dtqReferral)
  End Sub
  
  <System.Diagnostics.DebuggerStepThrough()>  _
  Private Function ShouldSerializeqReferral() As Boolean
    Return false
  End Function
  
  <System.Diagnostics.DebuggerStepThrough()>  _
  Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
    ' Only removals matter here: after qReferral is removed, InitVars finds no table and the field
    ' becomes Nothing.
    If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
      Me.InitVars
    End If
  End Sub
  
  <System.Diagnostics.DebuggerStepThrough()>  _
  Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
    Dim ds As clsDsqReferral = New clsDsqReferral()
    Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
    Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
    Dim any As XmlSchemaAny = New XmlSchemaAny()
    any.Namespace = ds.Namespace
    sequence.Items.Add(any)
    type.Particle = sequence
    Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
    If xs.Contains(dsSchema.TargetNamespace) Then
      Dim s1 As IO.MemoryStream = New IO.MemoryStream()
      Dim s2 As IO.MemoryStream = New IO.MemoryStream()
      Try 
        Dim schema As XmlSchema = Nothing
        dsSchema.Write(s1)
        Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
        Do While schemas.MoveNext
          schema = CType(schemas.Current,XmlSchema)
          s2.SetLength(0)
          schema.Write(s2)
          ' Schemas of different length cannot match, and equal lengths are compared byte by byte.
          ' The loop stops at the first differing byte, so Position reaches Length only when all
          ' bytes agree. For two 500-byte schemas that differ at the third byte, it stops at
          ' position 3 and the next schema is tried.
          If (s1.Length = s2.Length) Then
            s1.Position = 0
            s2.Position = 0
            
            Do While ((s1.Position <> s1.Length)  _
                        AndAlso (s1.ReadByte = s2.ReadByte))
              
              
            Loop
            If (s1.Position = s1.Length) Then
              Return type
            End If
          End If
          
        Loop
      Finally
        If (Not (s1) Is Nothing) Then
          s1.Close
        End If
        If (Not (s2) Is Nothing) Then
          s2.Close
        End If
      End Try
    End If
    ' Reached when xs holds no schema for this namespace or none matched byte for byte.
    xs.Add(dsSchema)
    Return type
  End Function
  
  Public Delegate Sub qReferralRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbqReferral.clsDtqReferralRowChangeEventArgs)
  
End Class
