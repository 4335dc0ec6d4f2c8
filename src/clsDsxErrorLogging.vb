' Typed DataSet holding the single table "xErrorLogging" (clsDbxErrorLogging.clsDtxErrorLogging), which clsDbxErrorLogging fills through DataAdapter.Fill.
Friend Class clsDsxErrorLogging
    Inherits DataSet

    Private dtxErrorLogging As clsDbxErrorLogging.clsDtxErrorLogging

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        BeginInit()
        InitClass()
        ' Handlers are attached only after InitClass, so adding the xErrorLogging table there never
        ' reaches SchemaChanged.
        Dim schemaChangedHandler As ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility( _
         System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property xErrorLogging() As clsDbxErrorLogging.clsDtxErrorLogging
        Get
            Return Me.dtxErrorLogging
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
        Dim cln As clsDsxErrorLogging = CType(MyBase.Clone, clsDsxErrorLogging)
        cln.InitVars()
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' The table is found by name, giving Nothing if it is absent.
        Me.dtxErrorLogging = CType(MyBase.Tables("xErrorLogging"), clsDbxErrorLogging.clsDtxErrorLogging)
        If (Not (Me.dtxErrorLogging) Is Nothing) Then
            Me.dtxErrorLogging.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "xErrorLogging"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xErrorLogging.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtxErrorLogging = New clsDbxErrorLogging.clsDtxErrorLogging()
        MyBase.Tables.Add(Me.dtxErrorLogging)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind, so removing xErrorLogging leaves the field as Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            InitVars()
        End If
    End Sub

End Class
