''' <summary>
''' Shows a small 289 by 80 progress form, centred horizontally on the primary screen and placed 40
''' pixels below the vertical centre. Its closing, text-change and timeout-tick handlers are empty,
''' so those events have no effect.
''' </summary>
Public Class TcpVoortgang
    Private Sub TcpVoortgang_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub
    Private Sub TcpVoortgang_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 289
        Me.Height = 80
        Dim mySize As Rectangle = Screen.PrimaryScreen.Bounds
        Me.Location = New Point((mySize.Width - Me.Width) / 2, ((mySize.Height - Me.Height) / 2 + 40))
    End Sub

    Private Sub lblTekst_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTekst.TextChanged

    End Sub
    Private Sub TimeoutTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeoutTimer.Tick

    End Sub
End Class
