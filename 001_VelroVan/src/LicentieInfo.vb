''' <summary>
''' Shows licence details and ends the application after a licence change. On load it fills the
''' labels with localized text from TEKST, the serial number, the registered user or a
''' not-registered text, and the machine code, then shows a side image from the config folder. When
''' gsFlagLicentieAanpassen is "1" or "2", the button releases the licence and then calls EndApp,
''' while closing the window calls EndApp alone.
''' </summary>
Public Class LicentieInfo

    Private lsModusEnd As String
    Private openFileName As String, folderName As String
    Dim fileOpened As Boolean = False

    Private Sub LicentieInfo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'if licence numbers has changed then end the application
        If gsFlagLicentieAanpassen = "1" Or gsFlagLicentieAanpassen = "2" Then
            EndApp()
        End If

    End Sub

    Private Sub LicentieInfo_Load(sender As Object, e As EventArgs) Handles Me.Load
        Icon = frmHoofdmenu.Icon
        Application.DoEvents()
        CenterToScreen()
        Application.DoEvents()
        Text = TEKST(1708)
        lblTitle.Text = gsSoftwareNaam & " " & gsVersie
        lblHeads.Text = TEKST(1709)
        lblTekst0.Text = TEKST(1710)
        lblInfo0.Text = gsSerialNumber

        lblTekst1.Text = TEKST(1711)
        ' An empty user string counts as an unregistered installation.
        If gsCopyProtectionUser = "" Then  'installatie niet geregistreerd
            lblInfo1.Text = TEKST(1721) 'Software is not registered
        Else
            lblInfo1.Text = gsCopyProtectionUser.ToString
        End If

        lblTekst2.Text = "Machinecode:"
        lblInfo2.Text = gsCryptoLicenceMachinecode
        ' An empty machine code is shown as "nvt".
        If lblInfo2.Text = "" Then lblInfo2.Text = "nvt"

        btnOK.Text = TEKST(1712) 'Afsluiten
        Try
            Dim img As New Bitmap(gsDirConfig + "infoside.gif")
            PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
            PictureBox1.Image = img
        Catch : End Try
        Application.DoEvents()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'if licence numbers has changed then end the application
        If gsFlagLicentieAanpassen = "1" Or gsFlagLicentieAanpassen = "2" Then
            Dim jetpack As New CryptoLicensingClass()      'encrypted licensing class
            jetpack.ReleaseLicense()
            EndApp()
        Else
            ' With the flag unset, FormClosing does nothing, so the application keeps running.
            Me.Close()
        End If
    End Sub

    Private Sub btnLicentieAanpassen_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

End Class
