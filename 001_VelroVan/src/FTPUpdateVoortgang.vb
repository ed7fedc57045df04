''' <summary>
''' Small progress window for an FTP update. On load it sets a fixed size of 289 by 80 first,
''' because the placement uses Width and Height. It then centres itself horizontally on the primary
''' screen and sits 40 pixels below the vertical centre. On a 1920x1080 screen the window lands at
''' (816, 540).
''' </summary>
Public Class FTPUpdateVoortgang

#Region "Constructor"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    Private Sub FTPUpdateVoortgang_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    End Sub

    Private Sub FTPUpdateVoortgang_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 289
        Me.Height = 80
        Dim thisScreen As Rectangle = System.Windows.Forms.Screen.PrimaryScreen.Bounds
        Me.Location = New Point((thisScreen.Width - Me.Width) / 2, ((thisScreen.Height - Me.Height) / 2) + 40)
    End Sub
    Private Sub lblTekst_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTekst.TextChanged
    End Sub

    Private Sub TimeoutTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeoutTimer.Tick
    End Sub
End Class
