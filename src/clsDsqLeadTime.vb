' Typed DataSet holding the single table "qLeadTime" (clsDbqLeadTime.clsDtqLeadTime), which clsDbqLeadTime fills through DataAdapter.Fill.
Friend Class clsDsqLeadTime
    Inherits DataSet

    Private dtqLeadTime As clsDbqLeadTime.clsDtqLeadTime

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        BeginInit()
        InitClass()
        ' Handlers are attached only after InitClass, so adding the qLeadTime table there never
        ' reaches SchemaChanged.
        Dim schemaChangedHandler As ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility( _
         System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property qLeadTime() As clsDbqLeadTime.clsDtqLeadTime
        Get
            Return Me.dtqLeadTime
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
        Dim cln As clsDsqLeadTime = CType(MyBase.Clone, clsDsqLeadTime)
        cln.InitVars()
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' The table is found by name, giving Nothing if it is absent.
        Me.dtqLeadTime = CType(MyBase.Tables("qLeadTime"), clsDbqLeadTime.clsDtqLeadTime)
        If (Not (Me.dtqLeadTime) Is Nothing) Then
            Me.dtqLeadTime.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "qLeadTime"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/qLeadTime.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtqLeadTime = New clsDbqLeadTime.clsDtqLeadTime()
        MyBase.Tables.Add(Me.dtqLeadTime)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind, so removing qLeadTime leaves the field as Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            InitVars()
        End If
    End Sub

End Class
