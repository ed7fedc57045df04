<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EmailVerzonden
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Line1 = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.ListViewEmailSchaduw = New System.Windows.Forms.ListView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBericht = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblVerzAanNaam = New System.Windows.Forms.Label()
        Me.lblOnderwerp = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Line2 = New System.Windows.Forms.Label()
        Me.lblVerzAan = New System.Windows.Forms.TextBox()
        Me.ListViewEmail = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 221)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(192, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Informatie over verzonden e-mail"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Overzicht verzonden e-mail bestanden"
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.Color.Black
        Me.Line1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Line1.Location = New System.Drawing.Point(26, 26)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(600, 1)
        Me.Line1.TabIndex = 1
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(89, 178)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(89, 25)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "Verwijderen"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'ListViewEmailSchaduw
        '
        Me.ListViewEmailSchaduw.Location = New System.Drawing.Point(481, 78)
        Me.ListViewEmailSchaduw.Name = "ListViewEmailSchaduw"
        Me.ListViewEmailSchaduw.Size = New System.Drawing.Size(147, 110)
        Me.ListViewEmailSchaduw.TabIndex = 3
        Me.ListViewEmailSchaduw.UseCompatibleStateImageBehavior = False
        Me.ListViewEmailSchaduw.View = System.Windows.Forms.View.List
        Me.ListViewEmailSchaduw.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(3, 243)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 18)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Datum verzonden:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDatum
        '
        Me.lblDatum.BackColor = System.Drawing.Color.Transparent
        Me.lblDatum.Location = New System.Drawing.Point(118, 243)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(495, 18)
        Me.lblDatum.TabIndex = 8
        Me.lblDatum.Text = "Datum verzonden:"
        Me.lblDatum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(3, 328)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(113, 18)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Bericht:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBericht
        '
        Me.txtBericht.BackColor = System.Drawing.SystemColors.Control
        Me.txtBericht.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtBericht.Location = New System.Drawing.Point(122, 331)
        Me.txtBericht.Multiline = True
        Me.txtBericht.Name = "txtBericht"
        Me.txtBericht.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBericht.Size = New System.Drawing.Size(495, 88)
        Me.txtBericht.TabIndex = 15
        Me.txtBericht.Text = "Daksldl alksdkl"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(3, 265)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 18)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Verzonden aan:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVerzAanNaam
        '
        Me.lblVerzAanNaam.BackColor = System.Drawing.Color.Transparent
        Me.lblVerzAanNaam.Location = New System.Drawing.Point(118, 287)
        Me.lblVerzAanNaam.Name = "lblVerzAanNaam"
        Me.lblVerzAanNaam.Size = New System.Drawing.Size(495, 18)
        Me.lblVerzAanNaam.TabIndex = 12
        Me.lblVerzAanNaam.Text = "Datum verzonden:"
        Me.lblVerzAanNaam.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOnderwerp
        '
        Me.lblOnderwerp.BackColor = System.Drawing.Color.Transparent
        Me.lblOnderwerp.Location = New System.Drawing.Point(118, 309)
        Me.lblOnderwerp.Name = "lblOnderwerp"
        Me.lblOnderwerp.Size = New System.Drawing.Size(495, 18)
        Me.lblOnderwerp.TabIndex = 13
        Me.lblOnderwerp.Text = "Datum verzonden:"
        Me.lblOnderwerp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(3, 309)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(113, 18)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Onderwerp:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.Color.Black
        Me.Line2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Line2.Location = New System.Drawing.Point(20, 228)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(600, 1)
        Me.Line2.TabIndex = 6
        '
        'lblVerzAan
        '
        Me.lblVerzAan.BackColor = System.Drawing.SystemColors.Control
        Me.lblVerzAan.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblVerzAan.Location = New System.Drawing.Point(121, 268)
        Me.lblVerzAan.Multiline = True
        Me.lblVerzAan.Name = "lblVerzAan"
        Me.lblVerzAan.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.lblVerzAan.Size = New System.Drawing.Size(491, 16)
        Me.lblVerzAan.TabIndex = 16
        Me.lblVerzAan.Text = "Datum verzonden kasdkj  as kjas dkjashd kjash dkj kjas kjas kjas kjas kjmas kjas k" & _
            "jas kjash kja skjas kjas kjas kj: aklskjask aksjd kjashdkjash kjashdk"
        '
        'ListViewEmail
        '
        Me.ListViewEmail.FormattingEnabled = True
        Me.ListViewEmail.Location = New System.Drawing.Point(79, 38)
        Me.ListViewEmail.Name = "ListViewEmail"
        Me.ListViewEmail.Size = New System.Drawing.Size(533, 134)
        Me.ListViewEmail.TabIndex = 17
        '
        'EmailVerzonden
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 431)
        Me.Controls.Add(Me.ListViewEmail)
        Me.Controls.Add(Me.lblVerzAan)
        Me.Controls.Add(Me.lblOnderwerp)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblVerzAanNaam)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtBericht)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblDatum)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ListViewEmailSchaduw)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.Line2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EmailVerzonden"
        Me.Text = "Form2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Line1 As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents ListViewEmailSchaduw As System.Windows.Forms.ListView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtBericht As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblVerzAanNaam As System.Windows.Forms.Label
    Friend WithEvents lblOnderwerp As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Line2 As System.Windows.Forms.Label
    Friend WithEvents lblVerzAan As System.Windows.Forms.TextBox
    Friend WithEvents ListViewEmail As System.Windows.Forms.ListBox
End Class
