' Defines a typed DataSet built around one table named qQuote, typed as clsDbqQuote.clsDtqQuote,
' and keeps the private dtqQuote field pointing at whichever table currently carries that name. A
' new instance builds its schema in code through InitClass. A deserialized instance restores it
' either from binary data or from an embedded XML schema string. Either way, SchemaChanged is
' attached to the Tables and Relations collections so that removing a table re-runs InitVars. XML
' reading and deserialization load a plain DataSet, wrap its qQuote table in the typed class and
' merge the rest in.
Option Strict Off
Option Explicit On


Imports System.Xml
Imports System.Data
Imports System.IO
Imports System.Xml.Serialization
Imports System.Xml.Schema
Imports System.ComponentModel


'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
Friend Class clsDsqQuote
    Inherits DataSet

    Private dtqQuote As clsDbqQuote.clsDtqQuote
    ''' <summary>
    ''' Defaults to IncludeSchema. The overriding property reads and writes only this field, which
    ''' is why Clone copies it explicitly.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema


    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit/EndInit bracket the schema setup. The handlers are attached after InitClass,
        ' so the table it adds is not seen by SchemaChanged.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing False tells the base constructor not to build the schema itself; the branches
        ' below restore it.
        MyBase.New(info, context, False)
        ' For binary data, the base has already restored the tables, so only the fields are
        ' re-bound. InitVars(False) skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' XML-serialized data stores the schema as a string under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With the schema included, it is loaded into a scratch DataSet. Its qQuote table is
        ' wrapped in the typed class, the dataset-level settings are copied, and the remainder is
        ' merged with MissingSchemaAction.Add so extra tables and columns are created. InitVars
        ' then binds dtqQuote.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("qQuote")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbqQuote.clsDtqQuote(ds.Tables("qQuote")))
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
        ' Rows are loaded only after the schema above exists.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property qQuote() As clsDbqQuote.clsDtqQuote
        Get
            Return Me.dtqQuote
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from designer serialization; returns the base collection unchanged.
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
        ' Rebuilds the qQuote table and dataset settings through the same InitClass path used by
        ' the public constructor.
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' InitVars re-binds dtqQuote and the table's column fields to the clone's own qQuote
        ' table.
        Dim cln As clsDsqQuote = CType(MyBase.Clone, clsDsqQuote)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps the Tables collection out of designer serialization; Relations
        ' below is treated the same way.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset empties the dataset first, so adding the typed qQuote table cannot clash with
            ' an existing table of the same name, which Tables.Add would reject.
            Me.Reset()
            Dim ds As New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("qQuote")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbqQuote.clsDtqQuote(ds.Tables("qQuote")))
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
            ' Without an embedded schema, the XML is read into the schema this instance already
            ' has, and the fields are then re-bound.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        Dim stream As New MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewinding is required; otherwise XmlSchema.Read would start at the end of what was just
        ' written and find nothing.
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' If no table named qQuote exists, this yields Nothing. If a table with that name is not a
        ' clsDtqQuote, the cast raises InvalidCastException.
        Me.dtqQuote = CType(MyBase.Tables("qQuote"), clsDbqQuote.clsDtqQuote)
        ' initTable decides whether the table re-binds its own column fields. The binary
        ' deserialization path passes False.
        If (initTable = True) Then
            If (Not (Me.dtqQuote) Is Nothing) Then
                Me.dtqQuote.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' Fixes the dataset name, namespace and constraint enforcement that the XML schema written
        ' by GetSchemaSerializable will carry.
        Me.DataSetName = "qQuote"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/qQuote.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtqQuote = New clsDbqQuote.clsDtqQuote()
        MyBase.Tables.Add(Me.dtqQuote)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeqQuote() As Boolean
        ' Returning False keeps the qQuote property out of designer serialization.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter: after qQuote is removed from Tables, InitVars sets dtqQuote to
        ' Nothing. Additions are ignored.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub


    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As New clsDsqQuote()
        Dim type As New XmlSchemaComplexType()
        Dim sequence As New XmlSchemaSequence()
        Dim any As New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As New MemoryStream()
            Dim s2 As New MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext()
                    schema = CType(schemas.Current, XmlSchema)
                    ' s2 is truncated before each candidate is written, so its length reflects
                    ' only that schema.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Candidates of a different length are skipped. For equal lengths, both
                    ' streams are rewound and read in step while the bytes match. Reaching the end
                    ' of s1 means every byte matched, so the type is returned without adding a
                    ' duplicate schema.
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
                ' The streams are closed on every exit, including the early return on a match.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when xs has no schema for the namespace or none of them matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Row-change handlers receive the typed event args, which expose the affected clsDrqQuote and
    ''' its DataRowAction.
    ''' </summary>
    Public Delegate Sub qQuoteRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbqQuote.clsDtqQuoteRowChangeEventArgs)

End Class
