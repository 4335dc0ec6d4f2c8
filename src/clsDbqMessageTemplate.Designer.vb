Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbqMessageTemplate
    Partial Friend Class clsDtqMessageTemplate
        Inherits Global.System.Data.TypedTableBase(Of clsDrqMessageTemplate)

        Public Delegate Sub qMessageTemplateRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbqMessageTemplate.clsDtqMessageTemplateRowChangeEventArgs)

    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrqMessageTemplate
        Inherits Global.System.Data.DataRow

        Private m_dtqMessageTemplate As clsDtqMessageTemplate

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtqMessageTemplate = CType(Me.Table, clsDtqMessageTemplate)
        End Sub

        Public Property MessageTemplateID() As Integer
            Get
                Return CType(Me(Me.m_dtqMessageTemplate.MessageTemplateIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtqMessageTemplate.MessageTemplateIDColumn) = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return CType(Me(Me.m_dtqMessageTemplate.NameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtqMessageTemplate.NameColumn) = value
            End Set
        End Property

        Public Property Message() As String
            Get
                Return CType(Me(Me.m_dtqMessageTemplate.MessageColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtqMessageTemplate.MessageColumn) = value
            End Set
        End Property

        Public Property MessageTypeID() As Integer
            Get
                Return CType(Me(Me.m_dtqMessageTemplate.MessageTypeIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtqMessageTemplate.MessageTypeIDColumn) = value
            End Set
        End Property

    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtqMessageTemplateRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsDrqMessageTemplate

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrqMessageTemplate, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrqMessageTemplate
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class
