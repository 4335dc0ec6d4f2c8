''' <summary>
''' Form that gives keyboard focus to dg as soon as it loads.
''' </summary>
Public Class frmQuotePending

    ''' <summary>
    ''' Handles MyBase.Load, so it runs before the form is first shown.
    ''' </summary>
    Private Sub frmQuotePending_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dg.Focus()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

    End Sub
End Class
