<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Help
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lblHelpKop = New System.Windows.Forms.Label()
        Me.txtHelpBody = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.SystemColors.Control
        Me.btnExit.Location = New System.Drawing.Point(173, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(20, 20)
        Me.btnExit.TabIndex = 0
        Me.btnExit.Text = "x"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'lblHelpKop
        '
        Me.lblHelpKop.AutoSize = True
        Me.lblHelpKop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelpKop.Location = New System.Drawing.Point(2, 2)
        Me.lblHelpKop.Name = "lblHelpKop"
        Me.lblHelpKop.Size = New System.Drawing.Size(68, 13)
        Me.lblHelpKop.TabIndex = 1
        Me.lblHelpKop.Text = "lblHelpKop"
        '
        'txtHelpBody
        '
        Me.txtHelpBody.BackColor = System.Drawing.SystemColors.Info
        Me.txtHelpBody.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtHelpBody.Location = New System.Drawing.Point(2, 25)
        Me.txtHelpBody.Multiline = True
        Me.txtHelpBody.Name = "txtHelpBody"
        Me.txtHelpBody.Size = New System.Drawing.Size(191, 85)
        Me.txtHelpBody.TabIndex = 2
        '
        'Help
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.ClientSize = New System.Drawing.Size(195, 112)
        Me.Controls.Add(Me.txtHelpBody)
        Me.Controls.Add(Me.lblHelpKop)
        Me.Controls.Add(Me.btnExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Help"
        Me.Text = "Help"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblHelpKop As System.Windows.Forms.Label
    Friend WithEvents txtHelpBody As TextBox
End Class
