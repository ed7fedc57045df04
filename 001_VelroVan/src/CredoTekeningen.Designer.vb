<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CredoTekeningen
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
        Me.components = New System.ComponentModel.Container
        Me.Label11 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.treDrawings = New System.Windows.Forms.TreeView
        Me.ctxMenuList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnListSetBlack = New System.Windows.Forms.ToolStripMenuItem
        Me.mnListSetBlue = New System.Windows.Forms.ToolStripMenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnAddDrawing = New System.Windows.Forms.Button
        Me.btnEditDrawing = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnDelete = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnDeleteHotspots = New System.Windows.Forms.Button
        Me.btnAddDrawingClipboard = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ctxMenuList.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 68)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(213, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Gekoppelde grafische ondergronden"
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.Color.Black
        Me.Line1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Line1.Location = New System.Drawing.Point(26, 76)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(600, 1)
        Me.Line1.TabIndex = 40
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(496, 364)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(97, 36)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "Sluiten"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'treDrawings
        '
        Me.treDrawings.BackColor = System.Drawing.Color.White
        Me.treDrawings.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.treDrawings.ContextMenuStrip = Me.ctxMenuList
        Me.treDrawings.FullRowSelect = True
        Me.treDrawings.HideSelection = False
        Me.treDrawings.Location = New System.Drawing.Point(175, 84)
        Me.treDrawings.Name = "treDrawings"
        Me.treDrawings.ShowLines = False
        Me.treDrawings.ShowPlusMinus = False
        Me.treDrawings.ShowRootLines = False
        Me.treDrawings.Size = New System.Drawing.Size(438, 144)
        Me.treDrawings.TabIndex = 0
        Me.treDrawings.TabStop = False
        '
        'ctxMenuList
        '
        Me.ctxMenuList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnListSetBlack, Me.mnListSetBlue})
        Me.ctxMenuList.Name = "ctxMenuInspecteurs"
        Me.ctxMenuList.ShowImageMargin = False
        Me.ctxMenuList.Size = New System.Drawing.Size(267, 48)
        '
        'mnListSetBlack
        '
        Me.mnListSetBlack.Name = "mnListSetBlack"
        Me.mnListSetBlack.Size = New System.Drawing.Size(266, 22)
        Me.mnListSetBlack.Text = "Stel in als 'Voorbehandeld) (zwart)"
        '
        'mnListSetBlue
        '
        Me.mnListSetBlue.Name = "mnListSetBlue"
        Me.mnListSetBlue.Size = New System.Drawing.Size(266, 22)
        Me.mnListSetBlue.Text = "Stel in als 'Nog niet voorbehandeld' (blauw)"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(19, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(155, 13)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Betreft Credo Equipment:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(172, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Betreft:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(172, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 49
        Me.Label3.Text = "Betreft:"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(2, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(172, 13)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "Credo Equipment Databestand:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnAddDrawing
        '
        Me.btnAddDrawing.Location = New System.Drawing.Point(187, 272)
        Me.btnAddDrawing.Name = "btnAddDrawing"
        Me.btnAddDrawing.Size = New System.Drawing.Size(97, 36)
        Me.btnAddDrawing.TabIndex = 2
        Me.btnAddDrawing.Text = "Toevoegen"
        Me.btnAddDrawing.UseVisualStyleBackColor = True
        '
        'btnEditDrawing
        '
        Me.btnEditDrawing.Location = New System.Drawing.Point(393, 272)
        Me.btnEditDrawing.Name = "btnEditDrawing"
        Me.btnEditDrawing.Size = New System.Drawing.Size(97, 36)
        Me.btnEditDrawing.TabIndex = 4
        Me.btnEditDrawing.Text = "Intekenen/ bewerken"
        Me.btnEditDrawing.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(2, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(172, 13)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "Grafische ondergronden:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(184, 229)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(429, 43)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Rood = achtergrondbestand niet meer beschikbaar, Blauw=Nog geen afwijkingen, NDO " & _
            "of Hotspots ingetekendasd asdas asdasdas asda sas asas asasasd aasdasdasd 1234567" & _
            "78890"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(290, 272)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(97, 36)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Verwijderen"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'btnDeleteHotspots
        '
        Me.btnDeleteHotspots.Location = New System.Drawing.Point(496, 272)
        Me.btnDeleteHotspots.Name = "btnDeleteHotspots"
        Me.btnDeleteHotspots.Size = New System.Drawing.Size(97, 36)
        Me.btnDeleteHotspots.TabIndex = 5
        Me.btnDeleteHotspots.Text = "Verwijder eerder ingetekende"
        Me.btnDeleteHotspots.UseVisualStyleBackColor = True
        '
        'btnAddDrawingClipboard
        '
        Me.btnAddDrawingClipboard.Location = New System.Drawing.Point(187, 314)
        Me.btnAddDrawingClipboard.Name = "btnAddDrawingClipboard"
        Me.btnAddDrawingClipboard.Size = New System.Drawing.Size(97, 36)
        Me.btnAddDrawingClipboard.TabIndex = 6
        Me.btnAddDrawingClipboard.Text = "Aanmaken van Clipboard"
        Me.btnAddDrawingClipboard.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'CredoTekeningen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(642, 411)
        Me.Controls.Add(Me.btnAddDrawingClipboard)
        Me.Controls.Add(Me.btnDeleteHotspots)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnEditDrawing)
        Me.Controls.Add(Me.btnAddDrawing)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.treDrawings)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Line1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CredoTekeningen"
        Me.Text = "Grafische ondergronden voor Credo Equipment databestand 'kjaskjasdkah'"
        Me.ctxMenuList.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Line1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents treDrawings As System.Windows.Forms.TreeView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnAddDrawing As System.Windows.Forms.Button
    Friend WithEvents btnEditDrawing As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnDeleteHotspots As System.Windows.Forms.Button
    Friend WithEvents ctxMenuList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnListSetBlack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnListSetBlue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAddDrawingClipboard As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
