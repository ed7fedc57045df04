<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicentieInfo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LicentieInfo))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.Line4 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblHeads = New System.Windows.Forms.Label()
        Me.Line1 = New System.Windows.Forms.Label()
        Me.lblTekst0 = New System.Windows.Forms.Label()
        Me.lblTekst1 = New System.Windows.Forms.Label()
        Me.lblInfo0 = New System.Windows.Forms.Label()
        Me.lblInfo1 = New System.Windows.Forms.Label()
        Me.lblInfo2 = New System.Windows.Forms.Label()
        Me.lblTekst2 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(88, 236)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(97, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(412, 30)
        Me.lblTitle.TabIndex = 10
        Me.lblTitle.Text = "Label2"
        '
        'Line4
        '
        Me.Line4.BackColor = System.Drawing.Color.Black
        Me.Line4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Line4.Location = New System.Drawing.Point(6, 245)
        Me.Line4.Name = "Line4"
        Me.Line4.Size = New System.Drawing.Size(510, 1)
        Me.Line4.TabIndex = 66
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(430, 249)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(70, 25)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblHeads
        '
        Me.lblHeads.AutoSize = True
        Me.lblHeads.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeads.Location = New System.Drawing.Point(97, 39)
        Me.lblHeads.Name = "lblHeads"
        Me.lblHeads.Size = New System.Drawing.Size(44, 13)
        Me.lblHeads.TabIndex = 68
        Me.lblHeads.Text = "Licentie"
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.Color.Black
        Me.Line1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Line1.Location = New System.Drawing.Point(109, 46)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(400, 1)
        Me.Line1.TabIndex = 69
        '
        'lblTekst0
        '
        Me.lblTekst0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTekst0.Location = New System.Drawing.Point(109, 62)
        Me.lblTekst0.Name = "lblTekst0"
        Me.lblTekst0.Size = New System.Drawing.Size(151, 14)
        Me.lblTekst0.TabIndex = 70
        Me.lblTekst0.Text = "Licentie:"
        Me.lblTekst0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTekst1
        '
        Me.lblTekst1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTekst1.Location = New System.Drawing.Point(109, 102)
        Me.lblTekst1.Name = "lblTekst1"
        Me.lblTekst1.Size = New System.Drawing.Size(151, 14)
        Me.lblTekst1.TabIndex = 72
        Me.lblTekst1.Text = "Licentie:"
        Me.lblTekst1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInfo0
        '
        Me.lblInfo0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo0.Location = New System.Drawing.Point(266, 62)
        Me.lblInfo0.Name = "lblInfo0"
        Me.lblInfo0.Size = New System.Drawing.Size(234, 14)
        Me.lblInfo0.TabIndex = 73
        Me.lblInfo0.Text = "Licentie:"
        '
        'lblInfo1
        '
        Me.lblInfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo1.Location = New System.Drawing.Point(266, 102)
        Me.lblInfo1.Name = "lblInfo1"
        Me.lblInfo1.Size = New System.Drawing.Size(234, 100)
        Me.lblInfo1.TabIndex = 75
        Me.lblInfo1.Text = "Licentie:"
        '
        'lblInfo2
        '
        Me.lblInfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo2.Location = New System.Drawing.Point(266, 82)
        Me.lblInfo2.Name = "lblInfo2"
        Me.lblInfo2.Size = New System.Drawing.Size(234, 14)
        Me.lblInfo2.TabIndex = 77
        Me.lblInfo2.Text = "Licentie:"
        '
        'lblTekst2
        '
        Me.lblTekst2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTekst2.Location = New System.Drawing.Point(109, 82)
        Me.lblTekst2.Name = "lblTekst2"
        Me.lblTekst2.Size = New System.Drawing.Size(151, 14)
        Me.lblTekst2.TabIndex = 76
        Me.lblTekst2.Text = "Licentie:"
        Me.lblTekst2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LicentieInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(521, 278)
        Me.Controls.Add(Me.lblInfo2)
        Me.Controls.Add(Me.lblTekst2)
        Me.Controls.Add(Me.lblInfo1)
        Me.Controls.Add(Me.lblInfo0)
        Me.Controls.Add(Me.lblTekst1)
        Me.Controls.Add(Me.lblTekst0)
        Me.Controls.Add(Me.lblHeads)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Line4)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LicentieInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Informatie"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents Line4 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblHeads As System.Windows.Forms.Label
    Friend WithEvents Line1 As System.Windows.Forms.Label
    Friend WithEvents lblTekst0 As System.Windows.Forms.Label
    Friend WithEvents lblTekst1 As System.Windows.Forms.Label
    Friend WithEvents lblInfo0 As System.Windows.Forms.Label
    Friend WithEvents lblInfo1 As System.Windows.Forms.Label
    Friend WithEvents lblInfo2 As System.Windows.Forms.Label
    Friend WithEvents lblTekst2 As System.Windows.Forms.Label

End Class
