''' <summary>
''' Shows the program's title, version, copyright and description from the assembly information.
''' </summary>
Public NotInheritable Class frmAboutBox

    Private Sub frmAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = String.Format("About {0}", My.Application.Info.Title)
        Me.lblTitle.Text = My.Application.Info.Title
        Me.lblVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.lblCopyright.Text = My.Application.Info.Copyright
        Me.txtDescription.Text = My.Application.Info.Description

    End Sub

End Class
