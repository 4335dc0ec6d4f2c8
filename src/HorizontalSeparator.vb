' A thin horizontal rule, drawn as an etched line across the control's width (the separator frmMessageTemplateAddEdit places above its buttons).
Public Class HorizontalSeparator
    Inherits Control

    Public Sub New()
        MyBase.New()
        Me.SetStyle(ControlStyles.Selectable, False)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.TabStop = False
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.DrawLine(SystemPens.ControlDark, 0, 0, Me.Width - 1, 0)
        e.Graphics.DrawLine(SystemPens.ControlLightLight, 0, 1, Me.Width - 1, 1)
    End Sub

End Class
