Option Strict Off
Option Explicit On

Partial Friend Class clsDbqQuoteSection

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Friend Class clsDrqQuoteSection
        Inherits System.Data.DataRow

        Private m_dtqQuoteSection As clsDtqQuoteSection

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtqQuoteSection = CType(Me.Table, clsDtqQuoteSection)
        End Sub

        Public Property QuoteSectionID() As Long
            Get
                Return CType(Me(Me.m_dtqQuoteSection.QuoteSectionIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtqQuoteSection.QuoteSectionIDColumn) = value
            End Set
        End Property

        Public Property QuoteID() As Long
            Get
                Try
                    Return CType(Me(Me.m_dtqQuoteSection.QuoteIDColumn), Long)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'QuoteID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtqQuoteSection.QuoteIDColumn) = value
            End Set
        End Property

        Public Function IsQuoteIDNull() As Boolean
            Return Me.IsNull(Me.m_dtqQuoteSection.QuoteIDColumn)
        End Function

        Public Sub SetQuoteIDNull()
            Me(Me.m_dtqQuoteSection.QuoteIDColumn) = System.Convert.DBNull
        End Sub

        Public Property QuoteSectionDesc() As String
            Get
                Try
                    Return CType(Me(Me.m_dtqQuoteSection.QuoteSectionDescColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'QuoteSectionDesc' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtqQuoteSection.QuoteSectionDescColumn) = value
            End Set
        End Property

        Public Function IsQuoteSectionDescNull() As Boolean
            Return Me.IsNull(Me.m_dtqQuoteSection.QuoteSectionDescColumn)
        End Function

        Public Sub SetQuoteSectionDescNull()
            Me(Me.m_dtqQuoteSection.QuoteSectionDescColumn) = System.Convert.DBNull
        End Sub

        Public Property QuoteSectionSubTotal() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtqQuoteSection.QuoteSectionSubTotalColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'QuoteSectionSubTotal' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtqQuoteSection.QuoteSectionSubTotalColumn) = value
            End Set
        End Property

        Public Function IsQuoteSectionSubTotalNull() As Boolean
            Return Me.IsNull(Me.m_dtqQuoteSection.QuoteSectionSubTotalColumn)
        End Function

        Public Sub SetQuoteSectionSubTotalNull()
            Me(Me.m_dtqQuoteSection.QuoteSectionSubTotalColumn) = System.Convert.DBNull
        End Sub

        Public Property QuoteSectionCode() As String
            Get
                Try
                    Return CType(Me(Me.m_dtqQuoteSection.QuoteSectionCodeColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'QuoteSectionCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtqQuoteSection.QuoteSectionCodeColumn) = value
            End Set
        End Property

        Public Function IsQuoteSectionCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtqQuoteSection.QuoteSectionCodeColumn)
        End Function

        Public Sub SetQuoteSectionCodeNull()
            Me(Me.m_dtqQuoteSection.QuoteSectionCodeColumn) = System.Convert.DBNull
        End Sub

        Public Property HideQuoteItemPrice() As Boolean
            Get
                Return CType(Me(Me.m_dtqQuoteSection.HideQuoteItemPriceColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtqQuoteSection.HideQuoteItemPriceColumn) = value
            End Set
        End Property

    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtqQuoteSectionRowChangeEventArgs
        Inherits System.EventArgs

        Private eventRow As clsDrqQuoteSection

        Private eventAction As System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrqQuoteSection, ByVal action As System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrqQuoteSection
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

Friend Class clsDsqQuoteSection
    Inherits DataSet

    Private dtqQuoteSection As clsDbqQuoteSection.clsDtqQuoteSection

    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        AddHandler MyBase.Tables.CollectionChanged, New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler MyBase.Relations.CollectionChanged, New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            AddHandler Me.Tables.CollectionChanged, AddressOf Me.SchemaChanged
            AddHandler Me.Relations.CollectionChanged, AddressOf Me.SchemaChanged
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("qQuoteSection")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbqQuoteSection.clsDtqQuoteSection(ds.Tables("qQuoteSection")))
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
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        AddHandler MyBase.Tables.CollectionChanged, New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler Me.Relations.CollectionChanged, New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property qQuoteSection() As clsDbqQuoteSection.clsDtqQuoteSection
        Get
            Return Me.dtqQuoteSection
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
        Dim cln As clsDsqQuoteSection = CType(MyBase.Clone, clsDsqQuoteSection)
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
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("qQuoteSection")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbqQuoteSection.clsDtqQuoteSection(ds.Tables("qQuoteSection")))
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
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtqQuoteSection = CType(MyBase.Tables("qQuoteSection"), clsDbqQuoteSection.clsDtqQuoteSection)
        If (initTable = True) Then
            If (Not (Me.dtqQuoteSection) Is Nothing) Then
                Me.dtqQuoteSection.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "qQuoteSection"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/qQuoteSection.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtqQuoteSection = New clsDbqQuoteSection.clsDtqQuoteSection()
        MyBase.Tables.Add(Me.dtqQuoteSection)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeqQuoteSection() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsqQuoteSection = New clsDsqQuoteSection()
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

    Public Delegate Sub qQuoteSectionRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbqQuoteSection.clsDtqQuoteSectionRowChangeEventArgs)

End Class
