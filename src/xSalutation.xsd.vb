' Holds salutation records in a typed in-memory DataSet whose single table has a non-null Long ID
' column and a non-null String name column, exposing typed rows, typed row events and XML or
' binary serialization. The nested table type defines the columns in InitClass and keeps direct
' references to them, which row properties use to read and write values. Each typed table event is
' raised only after the base DataTable handling for the same change has run. The dataset type
' below creates that table, caches a reference to it, and rebuilds it from serialized schema and
' data. After Clone, deserialization or table removal, InitVars must run again so the cached table
' and column references match the collections actually held.
Partial Friend NotInheritable Class clsDbxSalutation

    Partial Friend Class clsDtxSalutation
        Inherits Global.System.Data.TypedTableBase(Of clsDrxSalutation)

        ''' <summary>
        ''' Set either by InitClass when the columns are first created or by InitVars when rebinding
        ''' to an existing column collection by name; it stays Nothing if neither has run.
        ''' </summary>
        Private m_dcSalutationID As Global.System.Data.DataColumn

        Private m_dcSalutationName As Global.System.Data.DataColumn

        ''' <summary>
        ''' The four typed events below are raised by the On* overrides further down, and only when
        ''' at least one handler is attached.
        ''' </summary>
        Public Event xSalutationRowChanging As xSalutationRowChangeEventHandler

        Public Event xSalutationRowChanged As xSalutationRowChangeEventHandler

        Public Event xSalutationRowDeleting As xSalutationRowChangeEventHandler

        Public Event xSalutationRowDeleted As xSalutationRowChangeEventHandler

        Public Overloads Sub AddxSalutationRow(ByVal row As clsDrxSalutation)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so the cast succeeds; the ItemArray order must
        ''' match the column order set in InitClass, ID first, then name, e.g. (3, "Dr") gives
        ''' SalutationID 3 and SalutationName "Dr".
        ''' </summary>
        Public Overloads Function AddxSalutationRow(ByVal SalutationID As Long, ByVal SalutationName As String) As clsDrxSalutation
            Dim rowclsDrxSalutation As clsDrxSalutation = CType(Me.NewRow,clsDrxSalutation)
            Dim columnValuesArray() As Object = New Object() {SalutationID, SalutationName}
            rowclsDrxSalutation.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrxSalutation)
            Return rowclsDrxSalutation
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a fresh instance from CreateInstance; InitVars
        ''' then rebinds the cached column fields to the clone's own columns by name, so they do not
        ''' point at the original table's columns.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As clsDtxSalutation = CType(MyBase.Clone,clsDtxSalutation)
            cln.InitVars
            Return cln
        End Function

        ''' <summary>
        ''' The base DataTable calls this when it needs a new empty table of the same type, for
        ''' example during Clone, so copies stay typed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsDtxSalutation()
        End Function

        ''' <summary>
        ''' A column name not found in the collection leaves the matching field Nothing rather than
        ''' throwing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcSalutationID = MyBase.Columns(FieldNameSalutationID)
            Me.m_dcSalutationName = MyBase.Columns(FieldNameSalutationName)
        End Sub

        ''' <summary>
        ''' Defines the schema once per new table: the ID column is added before the name column,
        ''' which the positional ItemArray in AddxSalutationRow depends on, and both reject null
        ''' values.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcSalutationID = New Global.System.Data.DataColumn(FieldNameSalutationID, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcSalutationID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcSalutationID)
            Me.m_dcSalutationName = New Global.System.Data.DataColumn(FieldNameSalutationName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcSalutationName.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcSalutationName)
        End Sub

        ''' <summary>
        ''' The returned row is detached; both fields must be filled before passing it to
        ''' AddxSalutationRow, because neither column accepts null.
        ''' </summary>
        Public Function NewxSalutationRow() As clsDrxSalutation
            Return CType(Me.NewRow,clsDrxSalutation)
        End Function

        ''' <summary>
        ''' DataTable calls this for every row it creates, so every row here is a clsDrxSalutation
        ''' and the casts in NewxSalutationRow and the event overrides hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrxSalutation(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrxSalutation)
        End Function

        ''' <summary>
        ''' The base call comes first so the plain DataTable RowChanged listeners run before the
        ''' typed event; the backing-field check skips building event arguments when nobody is
        ''' listening.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.xSalutationRowChangedEvent) Is Nothing) Then
                RaiseEvent xSalutationRowChanged(Me, New clsDtxSalutationRowChangeEventArgs(CType(e.Row,clsDrxSalutation), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.xSalutationRowChangingEvent) Is Nothing) Then
                RaiseEvent xSalutationRowChanging(Me, New clsDtxSalutationRowChangeEventArgs(CType(e.Row,clsDrxSalutation), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.xSalutationRowDeletedEvent) Is Nothing) Then
                RaiseEvent xSalutationRowDeleted(Me, New clsDtxSalutationRowChangeEventArgs(CType(e.Row,clsDrxSalutation), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.xSalutationRowDeletingEvent) Is Nothing) Then
                RaiseEvent xSalutationRowDeleting(Me, New clsDtxSalutationRowChangeEventArgs(CType(e.Row,clsDrxSalutation), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once instead of marking it Deleted,
        ''' so no deleted row state is kept for it.
        ''' </summary>
        Public Sub RemovexSalutationRow(ByVal row As clsDrxSalutation)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub xSalutationRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxSalutationRowChangeEventArgs)
    End Class

    '''<summary>
    '''Row class for xSalutation
    '''</summary>
    Friend Class clsDrxSalutation
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Owning table, captured when the row is built so the property accessors can reach its
        ''' columns without casting Table on every call.
        ''' </summary>
        Private m_dtxSalutation As clsDtxSalutation

        ''' <summary>
        ''' Reached through NewRowFromBuilder; the builder has already tied the row to its table, so
        ''' Me.Table is the typed table here.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtxSalutation = CType(Me.Table,clsDtxSalutation)
        End Sub

        ''' <summary>
        ''' Reads and writes go through the owning table's column object; the stored value is a
        ''' boxed Long, which CType unboxes.
        ''' </summary>
        Public Property SalutationID() As Long
            Get
                Return CType(Me(Me.m_dtxSalutation.SalutationIDColumn),Long)
            End Get
            Set
                Me(Me.m_dtxSalutation.SalutationIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The column rejects null, so a stored value can never be DBNull when read back here.
        ''' </summary>
        Public Property SalutationName() As String
            Get
                Return CType(Me(Me.m_dtxSalutation.SalutationNameColumn),String)
            End Get
            Set
                Me(Me.m_dtxSalutation.SalutationNameColumn) = value
            End Set
        End Property
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtxSalutationRowChangeEventArgs
        Inherits Global.System.EventArgs

        ''' <summary>
        ''' Row and action are fixed at construction and exposed read-only to handlers.
        ''' </summary>
        Private eventRow As clsDrxSalutation

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrxSalutation, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrxSalutation
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class

''' <summary>
''' Typed DataSet that owns the salutation table, keeps a cached reference to it, and reads or
''' writes its schema and data for XML, binary and designer use.
''' </summary>
Friend Class clsDsxSalutation
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' May be Nothing if a loaded schema has no xSalutation table; InitVars refreshes it.
    ''' </summary>
    Private dtxSalutation As clsDbxSalutation.clsDtxSalutation

    ''' <summary>
    ''' Stored privately, so Clone copies it explicitly.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' With IncludeSchema, the schema is loaded into a scratch DataSet, its xSalutation table
        ' is wrapped as the typed table, and the dataset-level settings are copied; Merge with
        ' MissingSchemaAction.Add then brings in any other tables or columns. Otherwise the schema
        ' is read straight into this instance.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("xSalutation")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbxSalutation.clsDtxSalutation(ds.Tables("xSalutation")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place, so values land in existing
        ' columns.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns the cached table, which is Nothing when the loaded schema lacked it.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False),
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property xSalutation() As clsDbxSalutation.clsDtxSalutation
        Get
            Return Me.dtxSalutation
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(True),
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from designer serialization; the typed table property is the intended access path.
    ''' </summary>
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As clsDsxSalutation = CType(MyBase.Clone, clsDsxSalutation)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("xSalutation")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbxSalutation.clsDtxSalutation(ds.Tables("xSalutation")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtxSalutation = CType(MyBase.Tables("xSalutation"), clsDbxSalutation.clsDtxSalutation)
        If (initTable = True) Then
            If (Not (Me.dtxSalutation) Is Nothing) Then
                Me.dtxSalutation.InitVars
            End If
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitClass()
        Me.DataSetName = "xSalutation"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xSalutation.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtxSalutation = New clsDbxSalutation.clsDtxSalutation()
        MyBase.Tables.Add(Me.dtxSalutation)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Private Function ShouldSerializexSalutation() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsxSalutation = New clsDsxSalutation()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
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
                ' Both streams are closed on the early return as well as on an exception.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Same signature as the delegate nested in the table class; the table's events use that nested
    ''' one.
    ''' </summary>
    Public Delegate Sub xSalutationRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbxSalutation.clsDtxSalutationRowChangeEventArgs)
End Class
