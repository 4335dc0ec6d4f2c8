' Typed DataSet holding the single table "xPrivileges" (clsDbxPrivileges.clsDtxPrivileges), which clsDbxPrivileges fills through DataAdapter.Fill.
Friend Class clsDsxPrivileges
    Inherits DataSet

    Private dtxPrivileges As clsDbxPrivileges.clsDtxPrivileges

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        BeginInit()
        InitClass()
        ' Handlers are attached only after InitClass, so adding the xPrivileges table there never
        ' reaches SchemaChanged.
        Dim schemaChangedHandler As ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility( _
         System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property xPrivileges() As clsDbxPrivileges.clsDtxPrivileges
        Get
            Return Me.dtxPrivileges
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
        Dim cln As clsDsxPrivileges = CType(MyBase.Clone, clsDsxPrivileges)
        cln.InitVars()
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' The table is found by name, giving Nothing if it is absent.
        Me.dtxPrivileges = CType(MyBase.Tables("xPrivileges"), clsDbxPrivileges.clsDtxPrivileges)
        If (Not (Me.dtxPrivileges) Is Nothing) Then
            Me.dtxPrivileges.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "xPrivileges"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xPrivileges.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtxPrivileges = New clsDbxPrivileges.clsDtxPrivileges()
        MyBase.Tables.Add(Me.dtxPrivileges)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind, so removing xPrivileges leaves the field as Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            InitVars()
        End If
    End Sub

End Class
