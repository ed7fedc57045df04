Partial Class FTPUpdateVoortgang
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblTekst = New System.Windows.Forms.Label()
        Me.TimeoutTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lblTekst2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblTekst
        '
        Me.lblTekst.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lblTekst.ForeColor = System.Drawing.Color.Black
        Me.lblTekst.Location = New System.Drawing.Point(3, 4)
        Me.lblTekst.Name = "lblTekst"
        Me.lblTekst.Size = New System.Drawing.Size(275, 18)
        Me.lblTekst.TabIndex = 1
        Me.lblTekst.Text = "lblTekst"
        Me.lblTekst.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TimeoutTimer
        '
        Me.TimeoutTimer.Interval = 30000
        '
        'lblTekst2
        '
        Me.lblTekst2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lblTekst2.ForeColor = System.Drawing.Color.Black
        Me.lblTekst2.Location = New System.Drawing.Point(3, 26)
        Me.lblTekst2.Name = "lblTekst2"
        Me.lblTekst2.Size = New System.Drawing.Size(275, 18)
        Me.lblTekst2.TabIndex = 2
        Me.lblTekst2.Text = "Label1"
        Me.lblTekst2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FTPUpdateVoortgang
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(283, 48)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblTekst2)
        Me.Controls.Add(Me.lblTekst)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FTPUpdateVoortgang"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Voortgang"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TimeoutTimer As System.Windows.Forms.Timer
    Friend WithEvents lblTekst2 As System.Windows.Forms.Label
    Friend WithEvents lblTekst As System.Windows.Forms.Label
End Class
