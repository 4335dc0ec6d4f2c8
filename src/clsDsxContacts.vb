' Typed DataSet holding the single table "xContacts" (clsDbxContacts.clsDtxContacts), which clsDbxContacts fills through DataAdapter.Fill.
Friend Class clsDsxContacts
    Inherits DataSet

    Private dtxContacts As clsDbxContacts.clsDtxContacts

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        BeginInit()
        InitClass()
        ' Handlers are attached only after InitClass, so adding the xContacts table there never
        ' reaches SchemaChanged.
        Dim schemaChangedHandler As ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility( _
         System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property xContacts() As clsDbxContacts.clsDtxContacts
        Get
            Return Me.dtxContacts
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
        Dim cln As clsDsxContacts = CType(MyBase.Clone, clsDsxContacts)
        cln.InitVars()
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' The table is found by name, giving Nothing if it is absent.
        Me.dtxContacts = CType(MyBase.Tables("xContacts"), clsDbxContacts.clsDtxContacts)
        If (Not (Me.dtxContacts) Is Nothing) Then
            Me.dtxContacts.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "xContacts"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xContacts.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtxContacts = New clsDbxContacts.clsDtxContacts()
        MyBase.Tables.Add(Me.dtxContacts)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind, so removing xContacts leaves the field as Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            InitVars()
        End If
    End Sub

End Class
