' Typed DataSet holding the single table "vwCustomersCyrofenInventoryManager" (clsDbvwCustomersCyrofenInventoryManager.clsDtvwCustomersCyrofenInventoryManager), which clsDbvwCustomersCyrofenInventoryManager fills through DataAdapter.Fill.
Friend Class clsDsvwCustomersCyrofenInventoryManager
    Inherits DataSet

    ''' <summary>
    ''' Typed table behind the vwCustomersCyrofenInventoryManager property. It is created in
    ''' InitClass and rebound by name in InitVars after Clone or a removal, and it becomes Nothing
    ''' if that name is absent.
    ''' </summary>
    Private dtvwCustomersCyrofenInventoryManager As clsDbvwCustomersCyrofenInventoryManager.clsDtvwCustomersCyrofenInventoryManager

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' InitClass must run before the handlers are attached, and all of it sits between this
        ' BeginInit and the closing EndInit.
        BeginInit()
        InitClass()
        ' Handlers are attached only after InitClass, so adding the vwCustomersCyrofenInventoryManager table there never
        ' reaches SchemaChanged.
        Dim schemaChangedHandler As ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        ' Relations share the table handler, so any relation removal also reruns InitVars.
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility( _
         System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property vwCustomersCyrofenInventoryManager() As clsDbvwCustomersCyrofenInventoryManager.clsDtvwCustomersCyrofenInventoryManager
        Get
            ' This returns whatever InitVars last bound, and that is Nothing after the table
            ' leaves Tables.
            Return Me.dtvwCustomersCyrofenInventoryManager
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        BeginInit()
        ' This rebuilds the schema without the SchemaChanged handlers that the constructor
        ' attaches.
        InitClass()
        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' After the base copy, InitVars binds the clone's field by name to the table in the
        ' clone's own Tables.
        Dim cln As clsDsvwCustomersCyrofenInventoryManager = CType(MyBase.Clone, clsDsvwCustomersCyrofenInventoryManager)
        cln.InitVars()
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' The table is found by name, giving Nothing if it is absent.
        Me.dtvwCustomersCyrofenInventoryManager = CType(MyBase.Tables("vwCustomersCyrofenInventoryManager"), clsDbvwCustomersCyrofenInventoryManager.clsDtvwCustomersCyrofenInventoryManager)
        ' A missing table leaves the field Nothing and skips the call to its InitVars. The CType
        ' above throws InvalidCastException for a same-named table of another type.
        If (Not (Me.dtvwCustomersCyrofenInventoryManager) Is Nothing) Then
            Me.dtvwCustomersCyrofenInventoryManager.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "vwCustomersCyrofenInventoryManager"
        Me.Prefix = ""
        ' The namespace and DataSetName label the XML produced when this set is written or read.
        Me.Namespace = "http://tempuri.org/vwCustomersCyrofenInventoryManager.xsd"
        Me.EnforceConstraints = True
        ' IncludeSchema puts the schema into the serialized form alongside the rows.
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtvwCustomersCyrofenInventoryManager = New clsDbvwCustomersCyrofenInventoryManager.clsDtvwCustomersCyrofenInventoryManager()
        ' The field is set first, so the property returns this table as soon as it is added.
        MyBase.Tables.Add(Me.dtvwCustomersCyrofenInventoryManager)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind, so removing vwCustomersCyrofenInventoryManager leaves the field as Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            ' Only Remove actions trigger InitVars. Add and Refresh leave the field as it is.
            InitVars()
        End If
    End Sub

End Class
