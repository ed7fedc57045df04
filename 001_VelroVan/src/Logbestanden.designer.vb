<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Logbestanden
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
        Me.btnPrint = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.lstLogbestanden = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lstInhoud = New System.Windows.Forms.ListBox
        Me.chkErrLog = New System.Windows.Forms.CheckBox
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.SuspendLayout()
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(99, 399)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(89, 25)
        Me.btnPrint.TabIndex = 5
        Me.btnPrint.Text = "Afdrukken"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(161, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Beschikbare log-bestanden"
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.Color.Black
        Me.Line1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Line1.Location = New System.Drawing.Point(26, 26)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(600, 1)
        Me.Line1.TabIndex = 40
        '
        'lstLogbestanden
        '
        Me.lstLogbestanden.FormattingEnabled = True
        Me.lstLogbestanden.Location = New System.Drawing.Point(89, 39)
        Me.lstLogbestanden.Name = "lstLogbestanden"
        Me.lstLogbestanden.Size = New System.Drawing.Size(524, 82)
        Me.lstLogbestanden.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 147)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Inhoud logbestand"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Black
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(26, 156)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(600, 1)
        Me.Label2.TabIndex = 43
        '
        'lstInhoud
        '
        Me.lstInhoud.FormattingEnabled = True
        Me.lstInhoud.HorizontalScrollbar = True
        Me.lstInhoud.Location = New System.Drawing.Point(89, 167)
        Me.lstInhoud.Name = "lstInhoud"
        Me.lstInhoud.Size = New System.Drawing.Size(524, 225)
        Me.lstInhoud.TabIndex = 4
        '
        'chkErrLog
        '
        Me.chkErrLog.AutoSize = True
        Me.chkErrLog.Checked = True
        Me.chkErrLog.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkErrLog.Location = New System.Drawing.Point(99, 125)
        Me.chkErrLog.Name = "chkErrLog"
        Me.chkErrLog.Size = New System.Drawing.Size(159, 17)
        Me.chkErrLog.TabIndex = 2
        Me.chkErrLog.Text = "Error log informatie weglaten"
        Me.chkErrLog.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Logbestanden
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(642, 433)
        Me.Controls.Add(Me.chkErrLog)
        Me.Controls.Add(Me.lstInhoud)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lstLogbestanden)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.btnPrint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Logbestanden"
        Me.Text = "Logbestanden"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Line1 As System.Windows.Forms.Label
    Friend WithEvents lstLogbestanden As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lstInhoud As System.Windows.Forms.ListBox
    Friend WithEvents chkErrLog As System.Windows.Forms.CheckBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
End Class
