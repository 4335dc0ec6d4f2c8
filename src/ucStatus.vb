''' <summary>
''' A user control that reports one status message through lblMessage, colored for either an error
''' or a success. ShowError, ShowSuccess and Clear set the text and the mode, and the timErrorTimer
''' Tick handler blinks an error by toggling the label's visibility until a countdown runs out. The
''' shared flag m_blnErrorShown decides which color setter repaints the live label and whether ticks
''' do anything.
''' </summary>
Public Class ucStatus
    Private m_cErrorColor As Color = Color.Red
    Private m_cSuccessColor As Color = Color.Green

    Private m_intFlashCount As Integer = 5
    Private m_intErrorFlashCounter As Integer
    ''' <summary>
    ''' True only from ShowError until the next ShowSuccess or Clear.
    ''' </summary>
    Private m_blnErrorShown As Boolean

    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.Description("Determines the position of the displayed status text.")> _
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.ContentAlignment), "MiddleRight")> _
    Public Property TextAlign() As ContentAlignment
        Get
            Return lblMessage.TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            lblMessage.TextAlign = value
        End Set
    End Property

    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.Description("Gets or sets the color to use when displaying errors.")> _
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Red")> _
    Public Property ErrorColor() As Color
        Get
            Return m_cErrorColor
        End Get
        Set(ByVal value As Color)
            m_cErrorColor = value
            ' Only repaints while an error is displayed, so a success message keeps its own color.
            If m_blnErrorShown = True Then
                lblMessage.ForeColor = m_cErrorColor
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.Description("Gets or sets the color to use when displaying successes.")> _
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Green")> _
    Public Property SuccessColor() As Color
        Get
            Return m_cSuccessColor
        End Get
        Set(ByVal value As Color)
            m_cSuccessColor = value
            ' Also applies after Clear, since Clear resets the error flag.
            If m_blnErrorShown = False Then
                lblMessage.ForeColor = m_cSuccessColor
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.Description("Gets or sets the number of times to flash error messages.")> _
    <System.ComponentModel.DefaultValue(5)> _
    Public Property FlashCount() As Integer
        Get
            Return m_intFlashCount
        End Get
        Set(ByVal value As Integer)
            m_intFlashCount = value
        End Set
    End Property

    Public Sub ShowError(ByVal strMessage As String)
        lblMessage.Text = strMessage
        lblMessage.ForeColor = m_cErrorColor
        lblMessage.Visible = True
        ' Each flash takes two ticks, one hidden and one shown, so FlashCount 5 gives 10 ticks;
        ' zero or a negative count leaves the error steady.
        m_intErrorFlashCounter = m_intFlashCount * 2
        m_blnErrorShown = True
    End Sub

    Public Sub ShowSuccess(ByVal strMessage As String)
        lblMessage.Text = strMessage
        lblMessage.ForeColor = m_cSuccessColor
        lblMessage.Visible = True
        m_intErrorFlashCounter = 0
        m_blnErrorShown = False
    End Sub

    Public Sub Clear()
        lblMessage.Text = String.Empty
        lblMessage.Visible = True
        m_intErrorFlashCounter = 0
        m_blnErrorShown = False
    End Sub

    Private Sub timErrorTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timErrorTimer.Tick
        If m_blnErrorShown Then
            If m_intErrorFlashCounter > 0 Then
                m_intErrorFlashCounter -= 1
                ' Odd counts show and even counts hide: from 10 the label goes shown at 9, hidden
                ' at 8, and so on to hidden at 0.
                lblMessage.Visible = ((m_intErrorFlashCounter Mod 2) = 1)
            Else
                ' Reached once the countdown ends, so the error finishes visible and stays that
                ' way.
                lblMessage.Visible = True
            End If
        End If
    End Sub
End Class
