Public Class Splash
    Private Sub Splash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.FormBorderStyle = FormBorderStyle.None
        lblBottom.Text = Algemeen.TEKST(2)
        lblBottom.Update()
        Dim mySize As Rectangle = Screen.PrimaryScreen.Bounds
        ' Centres on the primary screen, e.g. (1920 - 600) / 2 = 660.
        Me.Location = New Point((mySize.Width - Me.Width) / 2, (mySize.Height - Me.Height) / 2)
        Try
            Dim Picture As System.Drawing.Bitmap
            ' A missing or unreadable splash.jpg is ignored and the designer background stays.
            Picture = New Bitmap(Algemeen.gsDirConfig & "splash.jpg")
            Me.BackgroundImageLayout = ImageLayout.Stretch
            Me.BackgroundImage = Picture
        Catch ex As Exception

        End Try

        System.Windows.Forms.Application.DoEvents()

        Me.Focus()
        Me.TopMost = True
        Me.Visible = True
        Me.SplashTimer.Enabled = True
    End Sub
    Delegate Sub delStatusText(ByVal [text] As String)

    ''' <summary>
    ''' Calls from another thread are re-sent to the UI thread, so each message is logged only once,
    ''' on that pass.
    ''' </summary>
    Public Sub StatusText(ByVal [text] As String)
        If ListBoxProgress.InvokeRequired Then
            Dim d As New delStatusText(AddressOf StatusText)
            Me.Invoke(d, New Object() {[text]})
        Else
            ListBoxProgress.Text = [text]
            ListBoxProgress.Update()

            Algemeen.ToLog("Splash Screen:" + [text])
            Me.ListBoxProgress.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Fires every 3000 ms and waits until gbFinishTimer is True. The timer is switched off before
    ''' the modal dialog, so the hand-over to the main menu runs only once.
    ''' </summary>
    Public Sub SplashTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplashTimer.Tick
        If gbFinishTimer = True Then
            Cursor.Current = Cursors.Default
            System.Windows.Forms.Application.DoEvents()

            Algemeen.frmSplash.TopMost = False
            Me.SplashTimer.Enabled = False
            Try
                Algemeen.frmHoofdmenu.Focus()
            Catch
                'Als Logon venster verborgen is, kan deze niet geselecteerd worden via Focus
            End Try
            Me.Visible = False
            Me.Hide()
            ' Mono sizes a form without control box from its client size while its title is still empty,
            ' so the title bar later takes room from the client area; setting the client size again with
            ' the title in place keeps the designed client area, as Windows does. The input boxes do the same.
            Algemeen.frmRedenStoppen.ClientSize = Algemeen.frmRedenStoppen.ClientSize
            If gbWriteConsole = False And gbPlanningModus = False Then Algemeen.frmRedenStoppen.ShowDialog()
            Algemeen.frmHoofdmenu.NorratecPlanningSetTimers("START")

            Algemeen.frmHoofdmenu.VerversenObjectenOverzichtSetTimers()
            If gsModusSyrilin = "1" Then
                Algemeen.frmHoofdmenu.tmrVerwerkSyrilinAchtergebleven.Interval = 2000
                Algemeen.frmHoofdmenu.tmrVerwerkSyrilinAchtergebleven.Enabled = True
            End If
        End If
    End Sub
End Class
