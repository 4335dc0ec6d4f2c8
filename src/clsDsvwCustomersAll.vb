' Typed DataSet holding the single table "vwCustomersAll" (clsDbvwCustomersAll.clsDtvwCustomersAll), which clsDbvwCustomersAll fills through DataAdapter.Fill.
Friend Class clsDsvwCustomersAll
    Inherits DataSet

    Private dtvwCustomersAll As clsDbvwCustomersAll.clsDtvwCustomersAll

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        BeginInit()
        InitClass()
        ' Handlers are attached only after InitClass, so adding the vwCustomersAll table there never
        ' reaches SchemaChanged.
        Dim schemaChangedHandler As ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility( _
         System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property vwCustomersAll() As clsDbvwCustomersAll.clsDtvwCustomersAll
        Get
            Return Me.dtvwCustomersAll
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        BeginInit()
        InitClass()
        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' InitVars points the copy's table field at its own table rather than leaving it unbound.
        Dim cln As clsDsvwCustomersAll = CType(MyBase.Clone, clsDsvwCustomersAll)
        cln.InitVars()
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' The table is found by name, giving Nothing if it is absent.
        Me.dtvwCustomersAll = CType(MyBase.Tables("vwCustomersAll"), clsDbvwCustomersAll.clsDtvwCustomersAll)
        If (Not (Me.dtvwCustomersAll) Is Nothing) Then
            Me.dtvwCustomersAll.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "vwCustomersAll"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/vwCustomersAll.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtvwCustomersAll = New clsDbvwCustomersAll.clsDtvwCustomersAll()
        MyBase.Tables.Add(Me.dtvwCustomersAll)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind, so removing vwCustomersAll leaves the field as Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            InitVars()
        End If
    End Sub

End Class
