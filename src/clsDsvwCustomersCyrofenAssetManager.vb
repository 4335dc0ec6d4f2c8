' Typed DataSet holding the single table "vwCustomersCyrofenAssetManager" (clsDbvwCustomersCyrofenAssetManager.clsDtvwCustomersCyrofenAssetManager), which clsDbvwCustomersCyrofenAssetManager fills through DataAdapter.Fill.
Friend Class clsDsvwCustomersCyrofenAssetManager
    Inherits DataSet

    ''' <summary>
    ''' Holds the typed table behind the vwCustomersCyrofenAssetManager property. InitClass creates
    ''' it, InitVars rebinds it after Clone or a table removal, and it is Nothing whenever Tables
    ''' has no table of that name.
    ''' </summary>
    Private dtvwCustomersCyrofenAssetManager As clsDbvwCustomersCyrofenAssetManager.clsDtvwCustomersCyrofenAssetManager

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' This BeginInit is closed by the EndInit below, with InitClass building the schema in
        ' between, the same pairing InitializeDerivedDataSet uses.
        BeginInit()
        InitClass()
        ' Handlers are attached only after InitClass, so adding the vwCustomersCyrofenAssetManager table there never
        ' reaches SchemaChanged.
        Dim schemaChangedHandler As ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility( _
         System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property vwCustomersCyrofenAssetManager() As clsDbvwCustomersCyrofenAssetManager.clsDtvwCustomersCyrofenAssetManager
        Get
            ' The property can return Nothing once the table has been removed, because
            ' SchemaChanged then rebinds the field to a name that is no longer found.
            Return Me.dtvwCustomersCyrofenAssetManager
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        BeginInit()
        ' This builds the same schema as the constructor but attaches no SchemaChanged handler, so
        ' removals on a set built this way never rebind the field.
        InitClass()
        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' InitVars then binds the clone's field to the table found in the clone's own Tables
        ' collection.
        Dim cln As clsDsvwCustomersCyrofenAssetManager = CType(MyBase.Clone, clsDsvwCustomersCyrofenAssetManager)
        cln.InitVars()
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' The table is found by name, giving Nothing if it is absent.
        Me.dtvwCustomersCyrofenAssetManager = CType(MyBase.Tables("vwCustomersCyrofenAssetManager"), clsDbvwCustomersCyrofenAssetManager.clsDtvwCustomersCyrofenAssetManager)
        ' If a table with this name exists but is not the typed class, the CType above throws
        ' InvalidCastException; if no such table exists, the field stays Nothing and the table's
        ' InitVars is skipped.
        If (Not (Me.dtvwCustomersCyrofenAssetManager) Is Nothing) Then
            Me.dtvwCustomersCyrofenAssetManager.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "vwCustomersCyrofenAssetManager"
        Me.Prefix = ""
        ' DataSetName and Namespace set the root element name and namespace used when the set is
        ' written to or read from XML.
        Me.Namespace = "http://tempuri.org/vwCustomersCyrofenAssetManager.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        ' The field is assigned before the table is added, so the property already returns the
        ' table when InitClass ends.
        Me.dtvwCustomersCyrofenAssetManager = New clsDbvwCustomersCyrofenAssetManager.clsDtvwCustomersCyrofenAssetManager()
        MyBase.Tables.Add(Me.dtvwCustomersCyrofenAssetManager)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind, so removing vwCustomersCyrofenAssetManager leaves the field as Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            ' Add and Refresh actions pass through without touching the field.
            InitVars()
        End If
    End Sub

End Class
