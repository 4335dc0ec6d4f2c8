Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema

Partial Friend NotInheritable Class clsDbqCompanyTradingName

    Partial Friend Class clsDrqCompanyTradingName
        Inherits System.Data.DataRow

        Private m_dtqCompanyTradingName As clsDtqCompanyTradingName

        Public Property TradingNameID() As Long
            Get
                Return CType(Me(Me.m_dtqCompanyTradingName.TradingNameIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtqCompanyTradingName.TradingNameIDColumn) = value
            End Set
        End Property

    End Class

    Friend Class clsDtqCompanyTradingNameRowChangeEventArgs
        Inherits System.EventArgs

        Private eventRow As clsDrqCompanyTradingName
        Private eventAction As System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrqCompanyTradingName, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrqCompanyTradingName
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class
End Class

Friend Class clsDsqCompanyTradingName
    Inherits DataSet

    Private dtqCompanyTradingName As clsDbqCompanyTradingName.clsDtqCompanyTradingName

    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context, False)
        If Me.IsBinarySerialized(info, context) = True Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If Not (ds.Tables("qCompanyTradingName") Is Nothing) Then
                MyBase.Tables.Add(New clsDbqCompanyTradingName.clsDtqCompanyTradingName(ds.Tables("qCompanyTradingName")))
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
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property qCompanyTradingName() As clsDbqCompanyTradingName.clsDtqCompanyTradingName
        Get
            Return Me.dtqCompanyTradingName
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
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
        Dim cln As clsDsqCompanyTradingName = CType(MyBase.Clone, clsDsqCompanyTradingName)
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
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If Not (ds.Tables("qCompanyTradingName") Is Nothing) Then
                MyBase.Tables.Add(New clsDbqCompanyTradingName.clsDtqCompanyTradingName(ds.Tables("qCompanyTradingName")))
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
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtqCompanyTradingName = CType(MyBase.Tables("qCompanyTradingName"), clsDbqCompanyTradingName.clsDtqCompanyTradingName)
        If (initTable = True) Then
            If (Not (Me.dtqCompanyTradingName) Is Nothing) Then
                Me.dtqCompanyTradingName.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "qCompanyTradingName"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/qCompanyTradingName.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtqCompanyTradingName = New clsDbqCompanyTradingName.clsDtqCompanyTradingName()
        MyBase.Tables.Add(Me.dtqCompanyTradingName)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeqCompanyTradingName() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsqCompanyTradingName = New clsDsqCompanyTradingName()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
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
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub qCompanyTradingNameRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbqCompanyTradingName.clsDtqCompanyTradingNameRowChangeEventArgs)

End Class
