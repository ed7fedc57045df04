<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Splash
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblBlack As System.Windows.Forms.Label
    Friend WithEvents lblBottom As System.Windows.Forms.Label
    Friend WithEvents ListBoxProgress As System.Windows.Forms.Label
    Friend WithEvents SplashTimer As System.Windows.Forms.Timer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Splash))
        Me.SplashTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lblBlack = New System.Windows.Forms.Label
        Me.lblBottom = New System.Windows.Forms.Label
        Me.ListBoxProgress = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'SplashTimer
        '
        Me.SplashTimer.Interval = 3000
        '
        'lblBlack
        '
        Me.lblBlack.BackColor = System.Drawing.Color.Black
        Me.lblBlack.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblBlack.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        Me.lblBlack.ForeColor = System.Drawing.Color.White
        Me.lblBlack.Location = New System.Drawing.Point(0, 372)
        Me.lblBlack.Name = "lblBlack"
        Me.lblBlack.Size = New System.Drawing.Size(600, 5)
        Me.lblBlack.TabIndex = 15
        Me.lblBlack.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblBottom
        '
        Me.lblBottom.BackColor = System.Drawing.Color.Black
        Me.lblBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        Me.lblBottom.ForeColor = System.Drawing.Color.White
        Me.lblBottom.Location = New System.Drawing.Point(0, 377)
        Me.lblBottom.Name = "lblBottom"
        Me.lblBottom.Size = New System.Drawing.Size(600, 18)
        Me.lblBottom.TabIndex = 16
        Me.lblBottom.Text = "This software is property of Contoso Solutions B.V. Restricted for registe" & _
            "red users only"
        Me.lblBottom.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ListBoxProgress
        '
        Me.ListBoxProgress.BackColor = System.Drawing.Color.Transparent
        Me.ListBoxProgress.ForeColor = System.Drawing.Color.White
        Me.ListBoxProgress.Location = New System.Drawing.Point(35, 179)
        Me.ListBoxProgress.Name = "ListBoxProgress"
        Me.ListBoxProgress.Size = New System.Drawing.Size(274, 43)
        Me.ListBoxProgress.TabIndex = 17
        Me.ListBoxProgress.Text = "Label1"
        Me.ListBoxProgress.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ListBoxProgress.Visible = False
        '
        'Splash
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(600, 395)
        Me.ControlBox = False
        Me.Controls.Add(Me.ListBoxProgress)
        Me.Controls.Add(Me.lblBlack)
        Me.Controls.Add(Me.lblBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Splash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
End Class
