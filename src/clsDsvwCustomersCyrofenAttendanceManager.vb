' Typed DataSet holding the single table "vwCustomersCyrofenAttendanceManager" (clsDbvwCustomersCyrofenAttendanceManager.clsDtvwCustomersCyrofenAttendanceManager), which clsDbvwCustomersCyrofenAttendanceManager fills through DataAdapter.Fill.
Friend Class clsDsvwCustomersCyrofenAttendanceManager
    Inherits DataSet

    ''' <summary>
    ''' Typed table returned by the vwCustomersCyrofenAttendanceManager property. InitClass sets it
    ''' on construction, InitVars looks it up again by name, and it is Nothing when no table of that
    ''' name is present.
    ''' </summary>
    Private dtvwCustomersCyrofenAttendanceManager As clsDbvwCustomersCyrofenAttendanceManager.clsDtvwCustomersCyrofenAttendanceManager

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit enclose both the schema build in InitClass and the handler wiring
        ' below.
        BeginInit()
        InitClass()
        ' Handlers are attached only after InitClass, so adding the vwCustomersCyrofenAttendanceManager table there never
        ' reaches SchemaChanged.
        Dim schemaChangedHandler As ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        ' One handler serves both collections, so a relation removal rebinds the table field
        ' exactly as a table removal does.
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility( _
         System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property vwCustomersCyrofenAttendanceManager() As clsDbvwCustomersCyrofenAttendanceManager.clsDtvwCustomersCyrofenAttendanceManager
        Get
            ' Callers should allow for Nothing here, since removing the table clears the field
            ' through SchemaChanged and InitVars.
            Return Me.dtvwCustomersCyrofenAttendanceManager
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        BeginInit()
        ' The same BeginInit, InitClass, EndInit sequence as the constructor, minus the
        ' SchemaChanged wiring.
        InitClass()
        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The cast relies on the base clone being of this derived type. InitVars then points the
        ' clone's field at the table in the clone's own collection.
        Dim cln As clsDsvwCustomersCyrofenAttendanceManager = CType(MyBase.Clone, clsDsvwCustomersCyrofenAttendanceManager)
        cln.InitVars()
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' The table is found by name, giving Nothing if it is absent.
        Me.dtvwCustomersCyrofenAttendanceManager = CType(MyBase.Tables("vwCustomersCyrofenAttendanceManager"), clsDbvwCustomersCyrofenAttendanceManager.clsDtvwCustomersCyrofenAttendanceManager)
        ' The lookup above gives Nothing for a missing name, which skips the table's InitVars. A
        ' same-named table of another type makes the CType throw InvalidCastException instead.
        If (Not (Me.dtvwCustomersCyrofenAttendanceManager) Is Nothing) Then
            Me.dtvwCustomersCyrofenAttendanceManager.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "vwCustomersCyrofenAttendanceManager"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/vwCustomersCyrofenAttendanceManager.xsd"
        ' With constraints enforced, rows that break the table's constraints raise an exception on
        ' Fill or edit instead of being kept.
        Me.EnforceConstraints = True
        ' IncludeSchema makes the serialized form carry the whole schema with the data.
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtvwCustomersCyrofenAttendanceManager = New clsDbvwCustomersCyrofenAttendanceManager.clsDtvwCustomersCyrofenAttendanceManager()
        ' Adding the table here happens before the SchemaChanged handler is attached, so it does
        ' not trigger InitVars.
        MyBase.Tables.Add(Me.dtvwCustomersCyrofenAttendanceManager)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind, so removing vwCustomersCyrofenAttendanceManager leaves the field as Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            ' InitVars runs only on Remove actions. Added tables never replace the field.
            InitVars()
        End If
    End Sub

End Class
