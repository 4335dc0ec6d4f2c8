' A typed DataSet holding one table of status rows, each with a non-null Long id and a non-null
' String name. The clsDbxStatus container nests three classes: the typed table, the typed row and
' the row-change event arguments. clsDsxStatus creates the table, exposes it through a typed
' property, and re-points its cached reference after cloning, deserialization, XML reading or
' table removal. Both the table and the DataSet keep cached references (columns, table) that
' InitVars must refresh whenever the underlying DataTable or DataColumn objects are replaced.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml


Partial Friend NotInheritable Class clsDbxStatus

    Partial Friend Class clsDtxStatus
        Inherits System.Data.TypedTableBase(Of clsDrxStatus)

        ''' <summary>
        ''' Cached column objects. InitClass fills them by creating the columns, and InitVars fills
        ''' them by looking up columns that already exist by name.
        ''' </summary>
        Private m_dcStatusID As DataColumn
        Private m_dcStatusName As DataColumn

        ''' <summary>
        ''' Raised after the base deletion handling, with a typed argument that wraps the row and
        ''' the action.
        ''' </summary>
        Public Event xStatusRowDeleting As xStatusRowChangeEventHandler
        Public Event xStatusRowDeleted As xStatusRowChangeEventHandler

        Public Overloads Sub AddxStatusRow(ByVal row As clsDrxStatus)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' ItemArray assigns values by column position, so the array must follow InitClass's column
        ''' order: id first, then name. For example, AddxStatusRow(3, "Open") yields StatusID 3 and
        ''' StatusName "Open". InitClass adds no key or unique constraint, so duplicate ids are
        ''' accepted.
        ''' </summary>
        Public Overloads Function AddxStatusRow(ByVal StatusID As Long, ByVal StatusName As String) As clsDrxStatus
            Dim rowxStatusRow As clsDrxStatus = CType(Me.NewRow, clsDrxStatus)
            Dim columnValuesArray() As Object = New Object() {StatusID, StatusName}
            rowxStatusRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowxStatusRow)
            Return rowxStatusRow
        End Function

        ''' <summary>
        ''' The base copy carries its own column objects. InitVars re-points the copy's cached
        ''' fields at those columns so they don't keep referring to this table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtxStatus = CType(MyBase.Clone, clsDtxStatus)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base DataTable calls this when cloning or copying, so copies are created as this
        ''' typed class rather than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtxStatus
        End Function

        ''' <summary>
        ''' A column missing from the table leaves its field as Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcStatusID = MyBase.Columns(clsDbxStatus.FieldNameStatusID)
            Me.m_dcStatusName = MyBase.Columns(clsDbxStatus.FieldNameStatusName)
        End Sub

        ''' <summary>
        ''' Both columns reject DBNull, so adding a row with either value unset fails.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcStatusID = New DataColumn(clsDbxStatus.FieldNameStatusID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcStatusID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcStatusID)
            Me.m_dcStatusName = New DataColumn(clsDbxStatus.FieldNameStatusName, GetType(String), Nothing, MappingType.Element)
            Me.m_dcStatusName.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcStatusName)
        End Sub

        ''' <summary>
        ''' NewRow builds the row through NewRowFromBuilder, so the cast always succeeds. The row
        ''' stays detached until it is added.
        ''' </summary>
        Public Function NewxStatusRow() As clsDrxStatus
            Return CType(Me.NewRow, clsDrxStatus)
        End Function

        ''' <summary>
        ''' The base table uses this hook for every row it creates, including rows made while
        ''' loading or merging.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrxStatus(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrxStatus)
        End Function

        ''' <summary>
        ''' The base call raises the untyped RowChanged event first. The typed event follows with
        ''' the same row, cast to the typed row class.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent xStatusRowChanged(Me, New clsDtxStatusRowChangeEventArgs(CType(e.Row, clsDrxStatus), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent xStatusRowChanging(Me, New clsDtxStatusRowChangeEventArgs(CType(e.Row, clsDrxStatus), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent xStatusRowDeleted(Me, New clsDtxStatusRowChangeEventArgs(CType(e.Row, clsDrxStatus), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent xStatusRowDeleting(Me, New clsDtxStatusRowChangeEventArgs(CType(e.Row, clsDrxStatus), e.Action))
        End Sub

        Public Sub RemovexStatusRow(ByVal row As clsDrxStatus)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handler signature shared by all four typed row events.
        ''' </summary>
        Public Delegate Sub xStatusRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbxStatus.clsDtxStatusRowChangeEventArgs)

    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrxStatus
        Inherits System.Data.DataRow

        ''' <summary>
        ''' The builder ties the row to its table before this line runs, so the cast here sees the
        ''' owning typed table.
        ''' </summary>
        Private m_dtxStatus As clsDtxStatus

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtxStatus = CType(Me.Table, clsDtxStatus)
        End Sub

        ''' <summary>
        ''' If the value is DBNull, for example on a fresh row not yet filled, the CType cast throws
        ''' InvalidCastException.
        ''' </summary>
        Public Property StatusID() As Long
            Get
                Return CType(Me(Me.m_dtxStatus.StatusIDColumn),Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtxStatus.StatusIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Reading a DBNull name through CType to String also throws rather than returning Nothing.
        ''' </summary>
        Public Property StatusName() As String
            Get
                Return CType(Me(Me.m_dtxStatus.StatusNameColumn),String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtxStatus.StatusNameColumn) = value
            End Set
        End Property

    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtxStatusRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Set only in the constructor, so the arguments are fixed once the event is raised.
        ''' </summary>
        Private eventRow As clsDrxStatus
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrxStatus, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrxStatus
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

''' <summary>
''' Typed DataSet that holds exactly the one xStatus table created in InitClass.
''' </summary>
Friend Class clsDsxStatus
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Typed reference to the table named "xStatus". InitVars refreshes it whenever that table may
    ''' have been replaced or removed.
    ''' </summary>
    Private dtxStatus As clsDbxStatus.clsDtxStatus

    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)),String)
        ' With IncludeSchema, the schema is parsed into a scratch DataSet. Its xStatus table is
        ' wrapped in the typed class, and the dataset-level properties are copied before merging.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet
            ds.ReadXmlSchema(New  XmlTextReader(New System.IO.StringReader(strSchema)))
            ' The typed table is added only when the schema contains a table with that exact name.
            If (Not (ds.Tables("xStatus")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbxStatus.clsDtxStatus(ds.Tables("xStatus")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add brings over any tables or columns the scratch set has and
            ' this one lacks. The xStatus table already added is matched by name.
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' In any other mode, the schema is read straight into this DataSet and no typed table
            ' wrapper is added here.
            Me.ReadXmlSchema(New  XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns the cached field, which is Nothing after the table has been removed.
    ''' </summary>
    <System.ComponentModel.Browsable(false), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property xStatus() As clsDbxStatus.clsDtxStatus
        Get
            Return Me.dtxStatus
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(true), _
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
    ''' Shadowed and marked Hidden so designer serialization does not write the collections
    ''' separately from the typed property.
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
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsDsxStatus = CType(MyBase.Clone, clsDsxStatus)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As  XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet
            ds.ReadXml(reader)
            If (Not (ds.Tables("xStatus")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbxStatus.clsDtxStatus(ds.Tables("xStatus")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
        Me.WriteXmlSchema(New  XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New  XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        Me.InitVars(true)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        Me.dtxStatus = CType(MyBase.Tables("xStatus"), clsDbxStatus.clsDtxStatus)
        If (initTable = true) Then
            If (Not (Me.dtxStatus) Is Nothing) Then
                Me.dtxStatus.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "xStatus"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xStatus.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtxStatus = New clsDbxStatus.clsDtxStatus
        MyBase.Tables.Add(Me.dtxStatus)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializexStatus() As Boolean
        Return false
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As  System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsxStatus = New clsDsxStatus
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                ' Only schemas already registered under the same target namespace are compared
                ' against this DataSet's serialized schema.
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,System.Xml.Schema.XmlSchema)
                    ' SetLength(0) empties s2 before each candidate is written, so leftovers from
                    ' the previous schema cannot affect the comparison.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different length are skipped outright. For equal lengths, bytes
                    ' are compared pairwise until the first mismatch or the end of s1.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' s1 is at its end only if every byte matched, meaning the schema is
                        ' already present, so nothing is added.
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
        ' Reached when no schema shares the namespace or none matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Same signature as the table's nested delegate, but declared at DataSet level. The table's
    ''' events use the nested one.
    ''' </summary>
    Public Delegate Sub xStatusRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbxStatus.clsDtxStatusRowChangeEventArgs)


End Class
