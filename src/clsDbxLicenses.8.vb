' Defines a strongly typed in-memory table of license entries and a data set that hosts it under
' the name "xLicenses". Each row holds a non-null string key, a non-null string value and a
' non-null date. The table builds its three columns and creates every row as the typed row class
' through the row builder. It also forwards the base row change and delete notifications as events
' carrying the typed row and its action. The data set creates the table on construction; after
' cloning, deserialization, XML reading or removal of a table, it looks the table up again by name
' and rebinds its cached column references through the InitVars methods.
Imports System.ComponentModel

Partial Friend NotInheritable Class clsDbxLicenses
    Partial Friend Class clsDtxLicenses
        Inherits TypedTableBase(Of clsDrxLicenses)

        ''' <summary>
        ''' Raised from OnRowDeleting before a row is deleted and from OnRowDeleted afterwards, each
        ''' time with the typed row and the action reported by the base table.
        ''' </summary>
        Public Event xLicensesRowDeleting As xLicensesRowChangeEventHandler
        Public Event xLicensesRowDeleted As xLicensesRowChangeEventHandler

        ''' <summary>
        ''' Takes a row already made by NewxLicensesRow; the base collection rejects a row that
        ''' belongs to another table or has already been added.
        ''' </summary>
        Public Overloads Sub AddxLicensesRow(ByVal row As clsDrxLicenses)
            MyBase.Rows.Add(row)
        End Sub
        ''' <summary>
        ''' NewRow yields the typed row class, and ItemArray fills it by position, so the array
        ''' order must match the column order set in InitClass. Example: ("A", "1", d) stores "A" as
        ''' the key, "1" as the value and d as the date.
        ''' </summary>
        Public Overloads Function AddxLicensesRow(ByVal LicenseKey As String, ByVal LicenseValue As String, ByVal LicenseDate As Date) As clsDrxLicenses
            Dim rowxLicensesRow As clsDrxLicenses = CType(Me.NewRow, clsDrxLicenses)
            Dim columnValuesArray() As Object = New Object() {LicenseKey, LicenseValue, LicenseDate}
            rowxLicensesRow.ItemArray = columnValuesArray
            MyBase.Rows.Add(rowxLicensesRow)
            Return rowxLicensesRow
        End Function
        ''' <summary>
        ''' The base clone copies the schema into a fresh instance from CreateInstance, but that
        ''' instance's cached column fields are unset, so InitVars reads them back from the cloned
        ''' column collection by name.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtxLicenses = CType(MyBase.Clone, clsDtxLicenses)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Used by the base class whenever it needs a new empty instance, such as in Clone, so
        ''' copies keep the typed class.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtxLicenses
        End Function

        ''' <summary>
        ''' Rebinds the cached column fields by name; a name absent from the collection leaves that
        ''' field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcLicenseKey = MyBase.Columns(FieldNameLicenseKey)
            Me.m_dcLicenseValue = MyBase.Columns(FieldNameLicenseValue)
            Me.m_dcLicenseDate = MyBase.Columns(FieldNameLicenseDate)
        End Sub

        ''' <summary>
        ''' Creates the columns in the fixed order key, value, date. None allows DBNull and none has
        ''' a default, so adding a row with any field left unset fails.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcLicenseKey = New DataColumn(FieldNameLicenseKey, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcLicenseKey.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcLicenseKey)
            Me.m_dcLicenseValue = New DataColumn(FieldNameLicenseValue, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcLicenseValue.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcLicenseValue)
            Me.m_dcLicenseDate = New DataColumn(FieldNameLicenseDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcLicenseDate.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcLicenseDate)
        End Sub
        ''' <summary>
        ''' The cast always holds because NewRowFromBuilder creates every row of this table as
        ''' clsDrxLicenses.
        ''' </summary>
        Public Function NewxLicensesRow() As clsDrxLicenses
            Return CType(Me.NewRow, clsDrxLicenses)
        End Function

        ''' <summary>
        ''' Together with GetRowType, this hook makes the base table build its rows as the typed row
        ''' class.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrxLicenses(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrxLicenses)
        End Function
        ''' <summary>
        ''' Base handling runs first, then the typed event is raised only when it has subscribers,
        ''' because the event's backing field is Nothing with no handlers attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.xLicensesRowChangedEvent) Is Nothing) Then
                RaiseEvent xLicensesRowChanged(Me, New clsDtxLicensesRowChangeEventArgs(CType(e.Row, clsDrxLicenses), e.Action))
            End If
        End Sub
        ''' <summary>
        ''' Same pattern as OnRowChanged, but before the change is applied.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.xLicensesRowChangingEvent) Is Nothing) Then
                RaiseEvent xLicensesRowChanging(Me, New clsDtxLicensesRowChangeEventArgs(CType(e.Row, clsDrxLicenses), e.Action))
            End If
        End Sub
        ''' <summary>
        ''' Runs after a row is marked deleted; the event's Action reports the deletion.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.xLicensesRowDeletedEvent) Is Nothing) Then
                RaiseEvent xLicensesRowDeleted(Me, New clsDtxLicensesRowChangeEventArgs(CType(e.Row, clsDrxLicenses), e.Action))
            End If
        End Sub
        ''' <summary>
        ''' Runs before deletion, so handlers still see the row's current values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)

            If (Not (Me.xLicensesRowDeletingEvent) Is Nothing) Then
                RaiseEvent xLicensesRowDeleting(Me, New clsDtxLicensesRowChangeEventArgs(CType(e.Row, clsDrxLicenses), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Removes the row from the collection outright instead of only marking it deleted, so no
        ''' pending deletion remains to accept or reject.
        ''' </summary>
        Public Sub RemovexLicensesRow(ByVal row As clsDrxLicenses)
            MyBase.Rows.Remove(row)
        End Sub

        Public Delegate Sub xLicensesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbxLicenses.clsDtxLicensesRowChangeEventArgs)
    End Class

    Friend Class clsDrxLicenses
        Inherits DataRow

        Private m_dtxLicenses As clsDtxLicenses

        ''' <summary>
        ''' Caches the owning table so the properties can reach its column objects; the builder ties
        ''' the row to the table that created it.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtxLicenses = CType(Me.Table, clsDtxLicenses)
        End Sub
        ''' <summary>
        ''' The getter casts the cell to String, so reading it from a new row whose key is still
        ''' DBNull throws an invalid cast.
        ''' </summary>
        Public Property LicenseKey() As String
            Get
                Return CType(Me(Me.m_dtxLicenses.LicenseKeyColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtxLicenses.LicenseKeyColumn) = value
            End Set
        End Property
        Public Property LicenseValue() As String
            Get
                Return CType(Me(Me.m_dtxLicenses.LicenseValueColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtxLicenses.LicenseValueColumn) = value
            End Set
        End Property
        ''' <summary>
        ''' The getter casts to Date, so reading an unset date in a new row throws an invalid cast.
        ''' </summary>
        Public Property LicenseDate() As Date
            Get
                Return CType(Me(Me.m_dtxLicenses.LicenseDateColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtxLicenses.LicenseDateColumn) = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Carries the typed row and the action to handlers of the typed row events; both values are
    ''' fixed at construction.
    ''' </summary>
    Friend Class clsDtxLicensesRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrxLicenses
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrxLicenses, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrxLicenses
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

Friend Class clsDsxLicenses
    Inherits DataSet

    ''' <summary>
    ''' Set by InitClass or by the lookup in InitVars; it is Nothing whenever no table named
    ''' "xLicenses" is present.
    ''' </summary>
    Private dtxLicenses As clsDbxLicenses.clsDtxLicenses

    Private _schemaSerializationMode As SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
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
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With an included schema, the typed table is rebuilt from a plain data set that reads the
        ' schema. The set-level properties are then copied, and Merge with MissingSchemaAction.Add
        ' brings in any other tables before the references are rebound.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            ' The typed table is wrapped only if the schema names it; otherwise the cached table
            ' stays Nothing after InitVars.
            If (Not (ds.Tables("xLicenses")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbxLicenses.clsDtxLicenses(ds.Tables("xLicenses")))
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
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    ''' <summary>
    ''' Returns the cached table, which is Nothing when the loaded schema did not contain
    ''' "xLicenses".
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property xLicenses() As clsDbxLicenses.clsDtxLicenses
        Get
            Return Me.dtxLicenses
        End Get
    End Property
    <System.ComponentModel.BrowsableAttribute(True), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal Value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property
    ''' <summary>
    ''' Shadowed only to hide the collections from designer serialization, matching
    ''' ShouldSerializeTables and ShouldSerializeRelations returning False.
    ''' </summary>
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
        ' The base clone creates the typed class, so the cached table must be looked up again; the
        ' serialization mode is copied separately because it is held in a field of this class.
        Dim cln As clsDsxLicenses = CType(MyBase.Clone, clsDsxLicenses)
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
        ' With an included schema, Reset first clears the current tables, so the typed table is
        ' rebuilt only from what the reader supplies; if the XML has no "xLicenses" table, the
        ' cached reference ends up Nothing.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("xLicenses")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbxLicenses.clsDtxLicenses(ds.Tables("xLicenses")))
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
        ' The schema is written into memory, and Position is reset to 0 so that XmlSchema.Read
        ' starts at the beginning instead of at the end of the stream.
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
        Me.dtxLicenses = CType(MyBase.Tables("xLicenses"), clsDbxLicenses.clsDtxLicenses)
        If (initTable = True) Then
            If (Not (Me.dtxLicenses) Is Nothing) Then
                Me.dtxLicenses.InitVars()
            End If
        End If
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' Sets the set-level identity used in XML, then creates the one typed table and adds it to
        ' the collection.
        Me.DataSetName = "xLicenses"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xLicenses.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtxLicenses = New clsDbxLicenses.clsDtxLicenses()
        MyBase.Tables.Add(Me.dtxLicenses)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializexLicenses() As Boolean
        Return False
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
        If (e.Action = CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsxLicenses = New clsDsxLicenses()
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
                    ' Streams of different lengths cannot match, so the byte comparison runs only
                    ' when the lengths are equal.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Advances both streams while their bytes agree. Example: with both
                        ' streams 10 bytes long and the first difference at the fifth byte, s1
                        ' stops short of 10, so this schema does not count as a match.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Both streams are closed on every exit, including the early return of an existing
                ' match.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when xs lacks the namespace or none of its schemas for that namespace matched
        ' byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function
    Public Delegate Sub xLicensesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbxLicenses.clsDtxLicensesRowChangeEventArgs)
End Class
