' Stand-in for Infragistics WinForms controls (Infragistics.Win.Misc): button, label, group box, panel,
' splitter and desktop alert, written from the program's callers.
Namespace Infragistics.Win.Misc

    ''' <summary>A push button. Being a WinForms Button it is an IButtonControl (AcceptButton,
    ''' CancelButton) and its DialogResult closes a modal form.</summary>
    Public Class UltraButton
        Inherits Button
    End Class

    ''' <summary>A text label.</summary>
    Public Class UltraLabel
        Inherits Label

        Private m_appearance As Appearance

        ''' <summary>The fore colour and horizontal alignment of the appearance are shown.</summary>
        Public Property Appearance As Appearance
            Get
                If m_appearance Is Nothing Then m_appearance = New Appearance()
                Return m_appearance
            End Get
            Set(value As Appearance)
                ' Values are copied only when an appearance is assigned, so changing the object
                ' the getter returns later alters nothing on screen here, whereas an Infragistics
                ' label redraws when its appearance changes.
                m_appearance = value
                If value Is Nothing Then Return
                If Not value.ForeColor.IsEmpty Then ForeColor = value.ForeColor
                Select Case If(value.TextHAlignAsString, "").ToLowerInvariant()
                    Case "center" : TextAlign = ContentAlignment.MiddleCenter
                    Case "right" : TextAlign = ContentAlignment.MiddleRight
                    Case "left" : TextAlign = ContentAlignment.MiddleLeft
                End Select
            End Set
        End Property
    End Class

    ''' <summary>A captioned frame around child controls.</summary>
    Public Class UltraGroupBox
        Inherits GroupBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A panel whose children go into its ClientArea.</summary>
    Public Class UltraPanel
        Inherits Panel

        Private ReadOnly m_clientArea As New Panel()

        Public Sub New()
            m_clientArea.Dock = DockStyle.Fill
            Controls.Add(m_clientArea)
        End Sub

        Public ReadOnly Property ClientArea As Panel
            Get
                Return m_clientArea
            End Get
        End Property
    End Class

    ''' <summary>A splitter that resizes the control docked before it (docked left unless told otherwise).</summary>
    Public Class UltraSplitter
        Inherits Splitter

        Public Property RestoreExtent As Integer
    End Class

    Public Class UltraDesktopAlertButton
        Public Property Appearance As Appearance
        Public Property Key As String
        Public Property ToolTipText As String
    End Class

    Public Class UltraDesktopAlertButtonsCollection
        Implements IEnumerable

        Private ReadOnly m_list As New List(Of UltraDesktopAlertButton)

        Public Sub AddRange(ByVal buttons As UltraDesktopAlertButton())
            m_list.AddRange(buttons)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_list.GetEnumerator()
        End Function
    End Class

    ''' <summary>What Show returns: the small window that shows one alert.</summary>
    Public Class UltraDesktopAlertWindowInfo
        Friend Sub New(ByVal window As Form)
            Me.Window = window
        End Sub

        Friend ReadOnly Property Window As Form
    End Class

    Public Class AlertButtonClickedEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal button As UltraDesktopAlertButton)
            Me.Button = button
        End Sub

        Friend ReadOnly Property Button As UltraDesktopAlertButton
    End Class

    Public Class DesktopAlertLinkClickedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>Shows a small window near the bottom right corner of the screen with a caption, a
    ''' link text and the alert buttons; it closes itself after AutoCloseDelay unless AutoClose is
    ''' False.</summary>
    Public Class UltraDesktopAlert
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly m_buttons As New UltraDesktopAlertButtonsCollection()

        Public Event AlertButtonClicked As EventHandler(Of AlertButtonClickedEventArgs)
        Public Event DesktopAlertLinkClicked As EventHandler(Of DesktopAlertLinkClickedEventArgs)

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property AlertButtons As UltraDesktopAlertButtonsCollection
            Get
                Return m_buttons
            End Get
        End Property

        Public Property AllowMove As DefaultableBoolean
        Public Property AutoClose As DefaultableBoolean
        Public Property AutoCloseDelay As Integer = 5000
        Public Property ButtonImageSize As Size
        Public Property ButtonStyle As UIElementButtonStyle
        Public Property DropDownButtonVisible As DefaultableBoolean

        ''' <summary>
        ''' AllowMove, ButtonStyle and DropDownButtonVisible are stored but never read by this
        ''' stub's Show, while Infragistics applies them to its alert windows.
        ''' </summary>
        Public Function Show(ByVal caption As String, ByVal text As String) As UltraDesktopAlertWindowInfo
            Dim frm As New Form With {
                .FormBorderStyle = FormBorderStyle.FixedToolWindow,
                .ShowInTaskbar = False,
                .TopMost = True,
                .StartPosition = FormStartPosition.Manual,
                .Text = caption,
                .ClientSize = New Size(280, 80)}
            Dim lnk As New LinkLabel With {.Text = text, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
            AddHandler lnk.LinkClicked, Sub(s, e)
                                            RaiseEvent DesktopAlertLinkClicked(Me, New DesktopAlertLinkClickedEventArgs())
                                            frm.Close()
                                        End Sub
            frm.Controls.Add(lnk)
            Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 30, .FlowDirection = FlowDirection.RightToLeft}
            For Each b As UltraDesktopAlertButton In m_buttons
                Dim alertButton As UltraDesktopAlertButton = b
                Dim btn As New Button With {.Text = If(String.IsNullOrEmpty(b.ToolTipText), b.Key, b.ToolTipText), .AutoSize = True}
                If b.Appearance IsNot Nothing Then
                    btn.Image = b.Appearance.ImageCopy(ButtonImageSize)
                    btn.TextImageRelation = TextImageRelation.ImageBeforeText
                End If
                AddHandler btn.Click, Sub(s, e)
                                          RaiseEvent AlertButtonClicked(Me, New AlertButtonClickedEventArgs(alertButton))
                                          frm.Close()
                                      End Sub
                bar.Controls.Add(btn)
            Next
            If bar.Controls.Count > 0 Then
                frm.Controls.Add(bar)
                frm.ClientSize = New Size(280, 110)
            End If
            Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
            frm.Location = New Point(area.Right - frm.Width - 8, area.Bottom - frm.Height - 8)
            If AutoClose <> DefaultableBoolean.False AndAlso AutoCloseDelay > 0 Then
                Dim closeTimer As New Timer With {.Interval = AutoCloseDelay}
                AddHandler closeTimer.Tick, Sub(s, e)
                                                closeTimer.Dispose()
                                                If Not frm.IsDisposed Then frm.Close()
                                            End Sub
                AddHandler frm.FormClosed, Sub(s, e) closeTimer.Dispose()
                closeTimer.Start()
            End If
            frm.Show()
            Return New UltraDesktopAlertWindowInfo(frm)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
