''' <summary>
''' Checks a typed password against the expected one in Password, closing with OK on an exact match
''' and otherwise warning while staying open.
''' </summary>
Public Class frmPasswordEntry

    ''' <summary>
    ''' Expected password; if never set it stays Nothing, so Equals always returns False.
    ''' </summary>
    Private m_strPassword As String

    Public Property Caption() As String
        Get
            Caption = lblPasswordLabel.Text
        End Get

        Set(ByVal value As String)
            lblPasswordLabel.Text = value
        End Set
    End Property

    Public Property Password() As String
        Get
            Password = m_strPassword
        End Get

        Set(ByVal value As String)
            m_strPassword = value
        End Set
    End Property

    Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click

        ' Ordinal, case-sensitive comparison, so "Abc" won't match "abc".
        If txtPassword.Text.Equals(m_strPassword) = True Then

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Exit Sub
        End If

        MsgBox("Incorrect password, please try again.", MsgBoxStyle.Critical, "Password")

    End Sub

End Class
