' Defines a strongly typed ADO.NET data set that holds a table of user-contact link rows. Each row
' has three required Long columns: a link ID, a contact ID and a user ID. The nested table class
' creates the columns and casts its rows to the typed row class. It also re-raises the base row
' change and delete notifications as typed events that carry a typed argument object. The row
' class reads and writes each column through column references held by its owning table, so
' InitVars must set those references before rows are used. The data set class builds or restores
' the table on construction, cloning, XML reading and deserialization, and rebinds its cached
' table field when a table is removed.
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Schema

Partial Friend NotInheritable Class clsDbqUserContact

#Region "Datatable"

    Partial Friend Class clsDtqUserContact
        Inherits TypedTableBase(Of clsDrqUserContact)

        ''' <summary>
        ''' Casts the untyped row at the given position; an index outside the row count throws from
        ''' the underlying row collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrqUserContact
            Get
                Return CType(Me.Rows(index), clsDrqUserContact)
            End Get
        End Property
        Public Overloads Sub AddqUserContactRow(ByVal row As clsDrqUserContact)
            Me.Rows.Add(row)
        End Sub
        ''' <summary>
        ''' Builds a row from the three values in column order and appends it; for example (5, 12,
        ''' 3) yields UserContactID 5, ContactID 12 and UserID 3.
        ''' </summary>
        Public Overloads Function AddqUserContactRow(ByVal UserContactID As Long, ByVal ContactID As Long, ByVal UserID As Long) As clsDrqUserContact
            Dim rowqUserContactRow As clsDrqUserContact = CType(Me.NewRow, clsDrqUserContact)
            Dim columnValuesArray() As Object = New Object() {UserContactID, ContactID, UserID}
            ' ItemArray assigns by position, so the array order must match the column order that
            ' InitClass creates.
            rowqUserContactRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowqUserContactRow)
            Return rowqUserContactRow
        End Function
        ''' <summary>
        ''' The base clone copies the schema into a new instance from CreateInstance, but that
        ''' copy's cached column fields are still unset, so InitVars rebinds them by name.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtqUserContact = CType(MyBase.Clone(), clsDtqUserContact)
            cln.InitVars()
            Return cln
        End Function
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtqUserContact()
        End Function
        ''' <summary>
        ''' Looks up columns that already exist by name rather than creating them, so it is the step
        ''' to run after cloning or after a schema has been read; a name that is not found leaves
        ''' its field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcUserContactID = Me.Columns(FieldNameUserContactID)
            Me.m_dcContactID = Me.Columns(FieldNameContactID)
            Me.m_dcUserID = Me.Columns(FieldNameUserID)
        End Sub
        ''' <summary>
        ''' Creates the three Long columns in the fixed order that AddqUserContactRow relies on;
        ''' with AllowDBNull False on each, adding a row that lacks any of the values is rejected.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcUserContactID = New DataColumn(FieldNameUserContactID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcUserContactID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcUserContactID)
            Me.m_dcContactID = New DataColumn(FieldNameContactID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcContactID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcContactID)
            Me.m_dcUserID = New DataColumn(FieldNameUserID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcUserID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcUserID)
        End Sub
        ''' <summary>
        ''' Returns a detached typed row with the table's schema; it joins the table only when
        ''' passed to AddqUserContactRow.
        ''' </summary>
        Public Function NewqUserContactRow() As clsDrqUserContact
            Return CType(Me.NewRow, clsDrqUserContact)
        End Function
        ''' <summary>
        ''' The table creates every row through this factory, which is why the casts in Item and
        ''' NewqUserContactRow succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrqUserContact(builder)
        End Function
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrqUserContact)
        End Function
        ''' <summary>
        ''' The base handler runs first and raises the untyped event, then the typed event fires
        ''' with the same row cast to the typed class and the same action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent qUserContactRowChanged(Me, New clsDtqUserContactRowChangeEventArgs(CType(e.Row, clsDrqUserContact), e.Action))
        End Sub
        ''' <summary>
        ''' Fires before a change is committed; as in the other three overrides, base listeners are
        ''' notified before typed ones.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent qUserContactRowChanging(Me, New clsDtqUserContactRowChangeEventArgs(CType(e.Row, clsDrqUserContact), e.Action))
        End Sub
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent qUserContactRowDeleted(Me, New clsDtqUserContactRowChangeEventArgs(CType(e.Row, clsDrqUserContact), e.Action))
        End Sub
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent qUserContactRowDeleting(Me, New clsDtqUserContactRowChangeEventArgs(CType(e.Row, clsDrqUserContact), e.Action))
        End Sub
        ''' <summary>
        ''' Removes the row from the collection outright instead of marking it deleted, so no
        ''' deleted version is left for a later update.
        ''' </summary>
        Public Sub RemoveqUserContactRow(ByVal row As clsDrqUserContact)
            Me.Rows.Remove(row)
        End Sub
        Public Delegate Sub qUserContactRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtqUserContactRowChangeEventArgs)

    End Class

#End Region 'Datatable

#Region "Datarow"

    ''' <summary>
    ''' Typed row whose properties go through the owning table's column fields; none of them checks
    ''' for DBNull, relying on the table's non-null columns.
    ''' </summary>
    Friend Class clsDrqUserContact
        Inherits DataRow

        Private m_dtqUserContact As clsDtqUserContact
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The table is captured once; rows are built only through the typed table's
            ' NewRowFromBuilder, so this cast matches.
            Me.m_dtqUserContact = CType(Me.Table, clsDtqUserContact)
        End Sub
        Public Property UserContactID As Long
            Get
                ' Reads the current version; this throws on a deleted row, and the cast throws if
                ' the stored value is DBNull.
                Return CType(Me(Me.m_dtqUserContact.UserContactIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                ' Assigning to an attached row raises the table's changing and changed
                ' notifications, which the typed events then re-raise.
                Me(Me.m_dtqUserContact.UserContactIDColumn) = value
            End Set
        End Property
        Public Property ContactID As Long
            Get
                Return CType(Me(Me.m_dtqUserContact.ContactIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtqUserContact.ContactIDColumn) = value
            End Set
        End Property
        Public Property UserID As Long
            Get
                Return CType(Me(Me.m_dtqUserContact.UserIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtqUserContact.UserIDColumn) = value
            End Set
        End Property
    End Class

#End Region 'Datarow

#Region "Row Change event args class"

    ''' <summary>
    ''' Carries the typed row and the action reported by the base event so that handlers need no
    ''' cast; both values are fixed at construction.
    ''' </summary>
    Friend Class clsDtqUserContactRowChangeEventArgs
        Inherits EventArgs
        Private eventRow As clsDrqUserContact
        Private eventAction As DataRowAction
        Public Sub New(ByVal row As clsDrqUserContact, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        Public ReadOnly Property Row As clsDrqUserContact
            Get
                Return Me.eventRow
            End Get
        End Property
        Public ReadOnly Property Action As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

#End Region 'Row Change event args class

End Class

#Region "Dataset"

''' <summary>
''' Typed data set that owns the typed qUserContact table and caches a direct reference to it in
''' dtqUserContact for the qUserContact property.
''' </summary>
Friend Class clsDsqUserContact
    Inherits DataSet

    Private dtqUserContact As clsDbqUserContact.clsDtqUserContact
    ''' <summary>
    ''' Defaults to writing the schema alongside the data; the deserializing constructor and
    ''' ReadXmlSerializable both test this mode.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket the table setup, and the schema handler is attached only
        ' after InitClass has added the table.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing False leaves schema construction to this constructor. For binary payloads the
        ' tables are restored by then, so only the cached field and handlers are set, and
        ' InitVars(False) skips column rebinding.
        MyBase.New(info, context, False)
        If Me.IsBinarySerialized(info, context) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' For XML payloads the schema arrives as a string entry named XmlSchema.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema Then
            ' The schema is first read into a scratch data set, and its qUserContact table is
            ' rebuilt as the typed table, so later rows become typed rows rather than plain ones.
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If Not ds.Tables("qUserContact") Is Nothing Then
                Me.Tables.Add(New clsDbqUserContact.clsDtqUserContact(ds.Tables("qUserContact")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' The scratch set holds only schema at this point, so Merge with
            ' MissingSchemaAction.Add brings across any further tables or columns; InitVars then
            ' rebinds the cached table and its columns.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' In any other mode the schema is read straight into this set.
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the serialized rows into the tables prepared above, which is why the schema setup
        ' has to come first.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property qUserContact() As clsDbqUserContact.clsDtqUserContact
        Get
            Return Me.dtqUserContact
        End Get
    End Property
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal Value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = Value
        End Set
    End Property
    ''' <summary>
    ''' Shadowed only to hide the collection from designer serialization; it returns the base
    ''' collection unchanged.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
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
        ' InitVars rebinds the clone's cached table and columns; the serialization mode lives in a
        ' custom field that starts at its default in the new instance, so it is copied explicitly.
        Dim cln As clsDsqUserContact = CType(MyBase.Clone, clsDsqUserContact)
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
        ' With an included schema, Reset clears the current tables and the XML is read into a
        ' scratch set. Unlike the constructor, ReadXml here loads rows as well, and Merge copies
        ' them into the rebuilt typed table.
        If Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema Then
            Me.Reset()
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXml(reader)
            If Not ds.Tables("qUserContact") Is Nothing Then
                Me.Tables.Add(New clsDbqUserContact.clsDtqUserContact(ds.Tables("qUserContact")))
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
            ' Otherwise the XML is read directly into this set, and InitVars rebinds the cached
            ' table and columns.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        ' Round-trips the set's schema through a memory stream to get an XmlSchema object; the
        ' stream must be rewound, or reading would start at its end.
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
        ' Resolves the table by name; if it is absent the field becomes Nothing and column
        ' rebinding is skipped.
        Me.dtqUserContact = CType(Me.Tables("qUserContact"), clsDbqUserContact.clsDtqUserContact)
        If initTable = True Then
            If Not Me.dtqUserContact Is Nothing Then
                Me.dtqUserContact.InitVars()
            End If
        End If
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' The name, namespace and mode set here are what schema writing and GetTypedDataSetSchema
        ' report.
        Me.DataSetName = "qUserContact"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/qUserContact.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtqUserContact = New clsDbqUserContact.clsDtqUserContact()
        Me.Tables.Add(Me.dtqUserContact)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeqUserContact() As Boolean
        Return False
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals are handled: once a table leaves the collection the cached reference may
        ' be stale, so InitVars looks it up again and gets Nothing if it is gone.
        If e.Action = System.ComponentModel.CollectionChangeAction.Remove Then
            Me.InitVars()
        End If
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsqUserContact = New clsDsqUserContact()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        ' A fresh instance supplies the schema, so the result does not depend on the data in any
        ' existing set.
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                ' Each schema already registered under the same target namespace is written out
                ' and compared with this one; matching lengths are required before the byte loop
                ' runs.
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                While schemas.MoveNext()
                    schema = CType(schemas.Current, XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    If s1.Length = s2.Length Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Stops at the first differing byte or at the end of s1. For two identical
                        ' 800-byte writes, s1.Position ends at 800, equal to its length, which
                        ' signals a match.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If s1.Position = s1.Length Then
                            ' An identical schema is already registered, so the type is returned
                            ' without adding a duplicate.
                            Return type
                        End If
                    End If

                End While
            Finally
                ' Both streams are closed on every path, including the early return on a match.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when no registered schema matched or the namespace was not present, so the
        ' schema is added before the type is returned.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub qUserContactRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbqUserContact.clsDtqUserContactRowChangeEventArgs)

End Class

#End Region 'Dataset
