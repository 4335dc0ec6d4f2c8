' Typed DataSet holding the single table "qItem" (clsDbqItem.clsDtqItem), which clsDbqItem fills through DataAdapter.Fill.
Friend Class clsDsqItem
    Inherits DataSet

    Private dtqItem As clsDbqItem.clsDtqItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        BeginInit()
        InitClass()
        ' Handlers are attached only after InitClass, so adding the qItem table there never
        ' reaches SchemaChanged.
        Dim schemaChangedHandler As ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility( _
         System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property qItem() As clsDbqItem.clsDtqItem
        Get
            Return Me.dtqItem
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
        Dim cln As clsDsqItem = CType(MyBase.Clone, clsDsqItem)
        cln.InitVars()
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' The table is found by name, giving Nothing if it is absent.
        Me.dtqItem = CType(MyBase.Tables("qItem"), clsDbqItem.clsDtqItem)
        If (Not (Me.dtqItem) Is Nothing) Then
            Me.dtqItem.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "qItem"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/qItem.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtqItem = New clsDbqItem.clsDtqItem()
        MyBase.Tables.Add(Me.dtqItem)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind, so removing qItem leaves the field as Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            InitVars()
        End If
    End Sub

End Class
