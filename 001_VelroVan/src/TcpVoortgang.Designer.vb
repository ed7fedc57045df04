<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TcpVoortgang
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents ProgressBarDownload As System.Windows.Forms.ProgressBar
    Friend WithEvents TimeoutTimer As System.Windows.Forms.Timer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblTekst = New System.Windows.Forms.Label
        Me.ProgressBarDownload = New System.Windows.Forms.ProgressBar
        Me.TimeoutTimer = New System.Windows.Forms.Timer(Me.components)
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
        'ProgressBarDownload
        '
        Me.ProgressBarDownload.Location = New System.Drawing.Point(3, 25)
        Me.ProgressBarDownload.Name = "ProgressBarDownload"
        Me.ProgressBarDownload.Size = New System.Drawing.Size(275, 20)
        Me.ProgressBarDownload.TabIndex = 0
        '
        'TimeoutTimer
        '
        Me.TimeoutTimer.Interval = 30000
        '
        'TcpVoortgang
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(283, 48)
        Me.ControlBox = False
        Me.Controls.Add(Me.ProgressBarDownload)
        Me.Controls.Add(Me.lblTekst)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TcpVoortgang"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Voortgang"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTekst As System.Windows.Forms.Label
End Class
