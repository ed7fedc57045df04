''' <summary>
''' The About window of the Info menu: product and version, what the program is (TEKST 76), the
''' terms of use (TEKST 77) and the copyright lines (TEKST 75).
''' </summary>
Public Class About
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The three controls are created and laid out in the constructor below, not by a designer
    ''' file.
    ''' </summary>
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        ' The layout is suspended while the controls get their sizes and positions, and resumed
        ' once all three have been added, so the form is arranged only once.
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(12, 12)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(396, 24)
        Me.lblInfo.Location = New System.Drawing.Point(12, 44)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(396, 250)
        ' Because the button has a DialogResult, clicking it closes the form when it is shown
        ' modally, without a Click handler.
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(333, 302)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.Text = "OK"
        ' Pressing Enter anywhere in the window acts as a click on OK.
        Me.AcceptButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(420, 336)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "About"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub

    Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Takes the main menu's icon so that both windows show the same one.
        Icon = frmHoofdmenu.Icon
        Text = TEKST(14)
        lblTitle.Text = gsSoftwareNaam & " " & gsVersie
        ' An empty line separates each of the three texts.
        lblInfo.Text = TEKST(76) & vbCrLf & vbCrLf & TEKST(77) & vbCrLf & vbCrLf & TEKST(75)
    End Sub
End Class
