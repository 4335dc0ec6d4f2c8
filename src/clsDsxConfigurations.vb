' Typed DataSet holding the single table "xConfigurations" (clsDbxConfigurations.clsDtxConfigurations), which clsDbxConfigurations fills through DataAdapter.Fill.
Friend Class clsDsxConfigurations
    Inherits DataSet

    ''' <summary>
    ''' Typed table returned by the xConfigurations property. It is set in InitClass, looked up
    ''' again by name in InitVars, and Nothing when Tables has no such table.
    ''' </summary>
    Private dtxConfigurations As clsDbxConfigurations.clsDtxConfigurations

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' The schema build in InitClass and the handler wiring both run between this BeginInit and
        ' the EndInit below.
        BeginInit()
        InitClass()
        ' Handlers are attached only after InitClass, so adding the xConfigurations table there never
        ' reaches SchemaChanged.
        Dim schemaChangedHandler As ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        ' The handler goes on only after InitClass, and it watches relations as well as tables.
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility( _
         System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property xConfigurations() As clsDbxConfigurations.clsDtxConfigurations
        Get
            ' This returns Nothing after the table is removed, since the rebind then finds no
            ' table of this name.
            Return Me.dtxConfigurations
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        BeginInit()
        ' This is the constructor's schema setup without the SchemaChanged handlers.
        InitClass()
        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' InitVars rebinds the clone's field to the table held in the clone's own Tables
        ' collection.
        Dim cln As clsDsxConfigurations = CType(MyBase.Clone, clsDsxConfigurations)
        cln.InitVars()
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' The table is found by name, giving Nothing if it is absent.
        Me.dtxConfigurations = CType(MyBase.Tables("xConfigurations"), clsDbxConfigurations.clsDtxConfigurations)
        ' For an absent table the field stays Nothing and the table's InitVars is not called. A
        ' same-named table of another type makes the CType throw InvalidCastException.
        If (Not (Me.dtxConfigurations) Is Nothing) Then
            Me.dtxConfigurations.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "xConfigurations"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/xConfigurations.xsd"
        ' Enforced constraints make rows that violate them raise errors during Fill or edits.
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtxConfigurations = New clsDbxConfigurations.clsDtxConfigurations()
        ' Because the handlers are not yet attached, this Add does not reach SchemaChanged.
        MyBase.Tables.Add(Me.dtxConfigurations)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind, so removing xConfigurations leaves the field as Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            ' Add and Refresh actions skip this call and leave the field unchanged.
            InitVars()
        End If
    End Sub

End Class
