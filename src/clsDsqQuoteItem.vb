' Typed DataSet holding the single table "qQuoteItem" (clsDbqQuoteItem.clsDtqQuoteItem), which clsDbqQuoteItem fills through DataAdapter.Fill.
Friend Class clsDsqQuoteItem
    Inherits DataSet

    Private dtqQuoteItem As clsDbqQuoteItem.clsDtqQuoteItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        BeginInit()
        InitClass()
        ' Handlers are attached only after InitClass, so adding the qQuoteItem table there never
        ' reaches SchemaChanged.
        Dim schemaChangedHandler As ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility( _
         System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property qQuoteItem() As clsDbqQuoteItem.clsDtqQuoteItem
        Get
            Return Me.dtqQuoteItem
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
        Dim cln As clsDsqQuoteItem = CType(MyBase.Clone, clsDsqQuoteItem)
        cln.InitVars()
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' The table is found by name, giving Nothing if it is absent.
        Me.dtqQuoteItem = CType(MyBase.Tables("qQuoteItem"), clsDbqQuoteItem.clsDtqQuoteItem)
        If (Not (Me.dtqQuoteItem) Is Nothing) Then
            Me.dtqQuoteItem.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "qQuoteItem"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/qQuoteItem.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtqQuoteItem = New clsDbqQuoteItem.clsDtqQuoteItem()
        MyBase.Tables.Add(Me.dtqQuoteItem)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind, so removing qQuoteItem leaves the field as Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            InitVars()
        End If
    End Sub

End Class
