' A strongly typed DataSet holds one table whose rows each carry a string key, a string value and
' a date, with typed table, row and event-argument classes on top of ADO.NET. The table class
' builds its three columns in InitClass and caches them in fields. The row class reads and writes
' through those cached columns, so every path that creates or restores a table (construction,
' Clone, deserialization, XML read) ends by calling InitVars to re-point the fields. The DataSet
' class creates the table, rebuilds it from a stored schema when deserialized or read from XML,
' and re-runs InitVars when a table or relation is removed. It can also publish its schema into an
' XmlSchemaSet unless a byte-identical schema is already there.
Option Explicit On
Option Strict On

Friend NotInheritable Partial Class clsDbxLicenseServer

#Region " XLICENSESERVER "

    ''' <summary>
    ''' Typed table whose row factory and change events are bound to clsDrxLicenseServer, so rows
    ''' from NewRow and event rows can be cast to that type.
    ''' </summary>
    Friend Class clsDtxLicenseServer
        Inherits TypedTableBase(Of clsDrxLicenseServer)

        Public Event xLicenseServerRowChanging As xLicenseServerRowChangeEventHandler
        Public Event xLicenseServerRowChanged As xLicenseServerRowChangeEventHandler
        Public Event xLicenseServerRowDeleting As xLicenseServerRowChangeEventHandler
        Public Event xLicenseServerRowDeleted As xLicenseServerRowChangeEventHandler

        ''' <summary>
        ''' Cached column references used by every row accessor. InitClass sets them when it creates
        ''' the columns, and InitVars sets them again by name after cloning or deserializing. If one
        ''' were Nothing, the matching row property would fail.
        ''' </summary>
        Private m_dcLicenseServerKey As DataColumn
        Private m_dcLicenseServerValue As DataColumn
        Private m_dcLicenseServerDate As DataColumn

        ''' <summary>
        ''' InitClass runs between BeginInit and EndInit, so the column setup is applied as one
        ''' initialization.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "xLicenseServer"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only the table-level settings of a table read from a schema, and only where they
        ''' differ from its DataSet, so the rest is inherited. No columns are created here: the
        ''' caller's Merge adds them, and its InitVars then binds the fields. table.DataSet is
        ''' dereferenced, so the table must belong to a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data, and InitVars then
        ''' binds the cached fields to them.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property LicenseServerKeyColumn() As DataColumn
            Get
                Return Me.m_dcLicenseServerKey
            End Get
        End Property

        Public ReadOnly Property LicenseServerValueColumn() As DataColumn
            Get
                Return Me.m_dcLicenseServerValue
            End Get
        End Property

        Public ReadOnly Property LicenseServerDateColumn() As DataColumn
            Get
                Return Me.m_dcLicenseServerDate
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Cast of Rows(index): rows are always clsDrxLicenseServer because of NewRowFromBuilder.
        ''' An index outside 0 to Count-1 throws from the Rows collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrxLicenseServer
            Get
                Return CType(Me.Rows(index), clsDrxLicenseServer)
            End Get
        End Property

        Public Delegate Sub xLicenseServerRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxLicenseServerRowChangeEventArgs)

        Public Overloads Sub AddxLicenseServerRow(ByVal row As clsDrxLicenseServer)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The ItemArray order must match the column order InitClass creates. For example, ("k1",
        ''' "v1", #1/1/2020#) fills key, value and date. The row is added immediately, so the
        ''' non-null and type rules are checked on Rows.Add.
        ''' </summary>
        Public Overloads Function AddxLicenseServerRow(ByVal LicenseServerKey As String, _
                                                       ByVal LicenseServerValue As String, _
                                                       ByVal LicenseServerDate As Date) As clsDrxLicenseServer
            Dim rowxLicenseServerRow As clsDrxLicenseServer = CType(Me.NewRow, clsDrxLicenseServer)
            Dim columnValuesArray() As Object = New Object() {LicenseServerKey, LicenseServerValue, LicenseServerDate}
            rowxLicenseServerRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowxLicenseServerRow)
            Return rowxLicenseServerRow
        End Function

        ''' <summary>
        ''' Re-reading the columns by name makes the cached fields point at the columns the clone
        ''' holds, not at this table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtxLicenseServer = CType(MyBase.Clone, clsDtxLicenseServer)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Used by the base class whenever it needs a fresh table of this type, for example in
        ''' Clone; the parameterless constructor gives it the full column set.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtxLicenseServer
        End Function

        ''' <summary>
        ''' Looks the columns up by name; a missing column leaves its field Nothing instead of
        ''' throwing here.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcLicenseServerKey = MyBase.Columns(FieldNameLicenseServerKey)
            Me.m_dcLicenseServerValue = MyBase.Columns(FieldNameLicenseServerValue)
            Me.m_dcLicenseServerDate = MyBase.Columns(FieldNameLicenseServerDate)
        End Sub

        ''' <summary>
        ''' The Add order fixes ordinals 0, 1 and 2 as key, value and date, which
        ''' AddxLicenseServerRow's ItemArray relies on. AllowDBNull False makes a row fail when
        ''' added or changed while any of the three is unset.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcLicenseServerKey = New DataColumn(FieldNameLicenseServerKey, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcLicenseServerKey.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcLicenseServerKey)

            Me.m_dcLicenseServerValue = New DataColumn(FieldNameLicenseServerValue, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcLicenseServerValue.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcLicenseServerValue)

            Me.m_dcLicenseServerDate = New DataColumn(FieldNameLicenseServerDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcLicenseServerDate.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcLicenseServerDate)
        End Sub

        Public Function NewxLicenseServerRow() As clsDrxLicenseServer
            Return CType(Me.NewRow, clsDrxLicenseServer)
        End Function

        ''' <summary>
        ''' Makes NewRow and every row the base class creates a clsDrxLicenseServer, which the casts
        ''' in Item and in the event overrides depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrxLicenseServer(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrxLicenseServer)
        End Function

        ''' <summary>
        ''' The base handler runs first, so the untyped RowChanged event fires before the typed one.
        ''' The hidden event field is Nothing when no typed handler is attached, so no argument
        ''' object is built in that case.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.xLicenseServerRowChangedEvent) Is Nothing) Then
                RaiseEvent xLicenseServerRowChanged(Me, New clsDtxLicenseServerRowChangeEventArgs(CType(e.Row, clsDrxLicenseServer), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the change is committed; an exception thrown by a handler stops the
        ''' change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.xLicenseServerRowChangingEvent) Is Nothing) Then
                RaiseEvent xLicenseServerRowChanging(Me, New clsDtxLicenseServerRowChangeEventArgs(CType(e.Row, clsDrxLicenseServer), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after the row is marked Deleted, when its current values can no longer be read
        ''' through the typed properties.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.xLicenseServerRowDeletedEvent) Is Nothing) Then
                RaiseEvent xLicenseServerRowDeleted(Me, New clsDtxLicenseServerRowChangeEventArgs(CType(e.Row, clsDrxLicenseServer), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised while the row still holds its current values, so handlers can still read key,
        ''' value and date here.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.xLicenseServerRowDeletingEvent) Is Nothing) Then
                RaiseEvent xLicenseServerRowDeleting(Me, New clsDtxLicenseServerRowChangeEventArgs(CType(e.Row, clsDrxLicenseServer), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row at once instead of marking it Deleted, so no pending delete
        ''' is left for a later update.
        ''' </summary>
        Public Sub RemovexLicenseServerRow(ByVal row As clsDrxLicenseServer)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed row exposing the three columns as properties of their own types.
    ''' </summary>
    Friend Class clsDrxLicenseServer
        Inherits DataRow

        Private m_dtxLicenseServer As clsDtxLicenseServer

        ''' <summary>
        ''' The builder attaches the row to its table, so Me.Table is already the typed table and
        ''' the cast can be cached for the properties.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtxLicenseServer = CType(Me.Table, clsDtxLicenseServer)
        End Sub

        Public Property LicenseServerKey() As String
            Get
                ' A row from NewxLicenseServerRow holds DBNull until a value is set, so reading it
                ' before then fails the String cast.
                Return CType(Me(Me.m_dtxLicenseServer.LicenseServerKeyColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtxLicenseServer.LicenseServerKeyColumn) = value
            End Set
        End Property

        Public Property LicenseServerValue() As String
            Get
                Return CType(Me(Me.m_dtxLicenseServer.LicenseServerValueColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtxLicenseServer.LicenseServerValueColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The Date cast fails the same way while the field is still DBNull.
        ''' </summary>
        Public Property LicenseServerDate() As Date
            Get
                Return CType(Me(Me.m_dtxLicenseServer.LicenseServerDateColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtxLicenseServer.LicenseServerDateColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and the action from the base DataRowChangeEventArgs to the typed
    ''' events.
    ''' </summary>
    Friend Class clsDtxLicenseServerRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrxLicenseServer
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrxLicenseServer, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrxLicenseServer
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

#End Region

End Class

#Region " SCHEMA "

''' <summary>
''' Typed DataSet that owns the single table and keeps dtxLicenseServer in step with its Tables
''' collection.
''' </summary>
Friend Class clsDsxLicenseServer
    Inherits DataSet

    Private dtxLicenseServer As clsDbxLicenseServer.clsDtxLicenseServer
    ''' <summary>
    ''' Defaults to IncludeSchema, so serialized output carries the schema needed by the rebuild
    ''' path in the deserialization constructor.
    ''' </summary>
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
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' Otherwise the schema comes back as an XML string stored under "XmlSchema".
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' The schema is read into a plain DataSet and its table is wrapped in the typed class,
        ' which copies only the settings. Merge with MissingSchemaAction.Add then creates the
        ' columns, so InitVars must come after Merge or the fields would be Nothing.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As New DataSet()
            ds.ReadXmlSchema(New Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("xLicenseServer")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbxLicenseServer.clsDtxLicenseServer(ds.Tables("xLicenseServer")))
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
            Me.ReadXmlSchema(New Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place, so the values land in existing
        ' columns.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property xLicenseServer() As clsDbxLicenseServer.clsDtxLicenseServer
        Get
            Return Me.dtxLicenseServer
        End Get
    End Property

    ''' <summary>
    ''' Kept in a private field rather than the base, which is why Clone has to copy it over.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from designer serialization; the typed table property is the one callers use.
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

    ''' <summary>
    ''' Lets the base build the typed schema when it constructs this class without the regular
    ''' constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' The clone is created through the constructor, which sets IncludeSchema. Copying the mode
    ''' keeps, for example, ExcludeSchema on the clone; InitVars binds the clone's own table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        Dim cln As clsDsxLicenseServer = CType(MyBase.Clone, clsDsxLicenseServer)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Together with ShouldSerializeRelations, keeps the designer from writing the table and
    ''' relation collections into generated code.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("xLicenseServer")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbxLicenseServer.clsDtxLicenseServer(ds.Tables("xLicenseServer")))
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

    ''' <summary>
    ''' The schema is written to memory and the position is reset to 0 so the reader starts at the
    ''' first byte; without that it would read from the end and find nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Xml.Schema.XmlSchema
        Dim stream As New System.IO.MemoryStream()
        Me.WriteXmlSchema(New Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Xml.Schema.XmlSchema.Read(New Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        Me.dtxLicenseServer = CType(MyBase.Tables("xLicenseServer"), clsDbxLicenseServer.clsDtxLicenseServer)
        If (initTable = True) Then
            If (Not (Me.dtxLicenseServer) Is Nothing) Then
                Me.dtxLicenseServer.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "xLicenseServer"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xLicenseServer.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtxLicenseServer = New clsDbxLicenseServer.clsDtxLicenseServer()
        MyBase.Tables.Add(Me.dtxLicenseServer)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializexLicenseServer() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Xml.Schema.XmlSchemaSet) As Xml.Schema.XmlSchemaComplexType
        Dim ds As New clsDsxLicenseServer()
        Dim type As New Xml.Schema.XmlSchemaComplexType()
        Dim sequence As New Xml.Schema.XmlSchemaSequence()
        Dim any As New Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As New System.IO.MemoryStream()
            Dim s2 As New System.IO.MemoryStream()
            Try
                Dim schema As Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Streams of unequal length are never compared byte by byte, and the next
                    ' candidate schema is tried.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Reads one byte from each stream per step and stops at the first unequal
                        ' pair or when s1 runs out. Reaching the end of s1 is taken as a match,
                        ' and the method returns without adding.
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
        ' Reached when the namespace is new or no stored schema matched.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Same signature as the table's delegate, declared at DataSet level with the nested
    ''' event-argument type.
    ''' </summary>
    Public Delegate Sub xLicenseServerRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbxLicenseServer.clsDtxLicenseServerRowChangeEventArgs)

End Class

#End Region
