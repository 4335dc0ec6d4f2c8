' Typed DataSet holding the single table "xAttachment" (clsDbxAttachment.clsDtxAttachment), which clsDbxAttachment fills through DataAdapter.Fill.
Friend Class clsDsxAttachment
    Inherits DataSet

    Private dtxAttachment As clsDbxAttachment.clsDtxAttachment

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        BeginInit()
        InitClass()
        ' Handlers are attached only after InitClass, so adding the xAttachment table there never
        ' reaches SchemaChanged.
        Dim schemaChangedHandler As ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility( _
         System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property xAttachment() As clsDbxAttachment.clsDtxAttachment
        Get
            Return Me.dtxAttachment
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
        Dim cln As clsDsxAttachment = CType(MyBase.Clone, clsDsxAttachment)
        cln.InitVars()
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' The table is found by name, giving Nothing if it is absent.
        Me.dtxAttachment = CType(MyBase.Tables("xAttachment"), clsDbxAttachment.clsDtxAttachment)
        If (Not (Me.dtxAttachment) Is Nothing) Then
            Me.dtxAttachment.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "xAttachment"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xAttachment.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtxAttachment = New clsDbxAttachment.clsDtxAttachment()
        MyBase.Tables.Add(Me.dtxAttachment)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind, so removing xAttachment leaves the field as Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            InitVars()
        End If
    End Sub

End Class
