' Typed DataSet holding the single table "xCompanyTypes" (clsDbxCompanyTypes.clsDtxCompanyTypes), which clsDbxCompanyTypes fills through DataAdapter.Fill.
Friend Class clsDsxCompanyTypes
    Inherits DataSet

    Private dtxCompanyTypes As clsDbxCompanyTypes.clsDtxCompanyTypes

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        BeginInit()
        InitClass()
        ' Handlers are attached only after InitClass, so adding the xCompanyTypes table there never
        ' reaches SchemaChanged.
        Dim schemaChangedHandler As ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility( _
         System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property xCompanyTypes() As clsDbxCompanyTypes.clsDtxCompanyTypes
        Get
            Return Me.dtxCompanyTypes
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
        Dim cln As clsDsxCompanyTypes = CType(MyBase.Clone, clsDsxCompanyTypes)
        cln.InitVars()
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' The table is found by name, giving Nothing if it is absent.
        Me.dtxCompanyTypes = CType(MyBase.Tables("xCompanyTypes"), clsDbxCompanyTypes.clsDtxCompanyTypes)
        If (Not (Me.dtxCompanyTypes) Is Nothing) Then
            Me.dtxCompanyTypes.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "xCompanyTypes"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xCompanyTypes.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtxCompanyTypes = New clsDbxCompanyTypes.clsDtxCompanyTypes()
        MyBase.Tables.Add(Me.dtxCompanyTypes)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind, so removing xCompanyTypes leaves the field as Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            InitVars()
        End If
    End Sub

End Class
