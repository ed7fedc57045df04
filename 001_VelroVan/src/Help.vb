''' <summary>
''' Displays a help box whose heading, body and position are read from frmConfig fields, so callers
''' must set those fields before showing it.
''' </summary>
Public Class Help
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub Help_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' HelpLeft and HelpTop mark the box's bottom-right corner.
        Me.Left = frmConfig.HelpLeft - Me.Width
        Me.Top = frmConfig.HelpTop - Me.Height
        Me.lblHelpKop.Text = frmConfig.HelpTextKop
        Me.txtHelpBody.Text = frmConfig.HelpTextBody
        btnExit.Left = Me.Width - btnExit.Width
        btnExit.Top = 0
    End Sub

End Class
