Partial Public Class Configuratie
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponentPart4()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Configuratie))

        Me.txtInsp4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInsp4.Location = New System.Drawing.Point(157, 106)
        Me.txtInsp4.Name = "txtInsp4"
        Me.txtInsp4.Size = New System.Drawing.Size(255, 20)
        Me.txtInsp4.TabIndex = 46
        '
        'lblInspecteur4
        '
        Me.lblInspecteur4.BackColor = System.Drawing.Color.Transparent
        Me.lblInspecteur4.Location = New System.Drawing.Point(3, 82)
        Me.lblInspecteur4.Name = "lblInspecteur4"
        Me.lblInspecteur4.Size = New System.Drawing.Size(148, 18)
        Me.lblInspecteur4.TabIndex = 43
        Me.lblInspecteur4.Text = "Omschrijving:"
        Me.lblInspecteur4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtInsp3
        '
        Me.txtInsp3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInsp3.Location = New System.Drawing.Point(157, 80)
        Me.txtInsp3.Name = "txtInsp3"
        Me.txtInsp3.Size = New System.Drawing.Size(255, 20)
        Me.txtInsp3.TabIndex = 44
        '
        'lblInspecteur3
        '
        Me.lblInspecteur3.BackColor = System.Drawing.Color.Transparent
        Me.lblInspecteur3.Location = New System.Drawing.Point(3, 56)
        Me.lblInspecteur3.Name = "lblInspecteur3"
        Me.lblInspecteur3.Size = New System.Drawing.Size(148, 18)
        Me.lblInspecteur3.TabIndex = 41
        Me.lblInspecteur3.Text = "Nick name:"
        Me.lblInspecteur3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtInsp2
        '
        Me.txtInsp2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInsp2.Location = New System.Drawing.Point(157, 54)
        Me.txtInsp2.Name = "txtInsp2"
        Me.txtInsp2.Size = New System.Drawing.Size(255, 20)
        Me.txtInsp2.TabIndex = 42
        '
        'btnInspecteurSubQuit
        '
        Me.btnInspecteurSubQuit.Location = New System.Drawing.Point(424, 62)
        Me.btnInspecteurSubQuit.Name = "btnInspecteurSubQuit"
        Me.btnInspecteurSubQuit.Size = New System.Drawing.Size(82, 25)
        Me.btnInspecteurSubQuit.TabIndex = 70
        Me.btnInspecteurSubQuit.Text = "Annuleren"
        Me.btnInspecteurSubQuit.UseVisualStyleBackColor = True
        '
        'btnInspecteurSubOK
        '
        Me.btnInspecteurSubOK.Location = New System.Drawing.Point(424, 29)
        Me.btnInspecteurSubOK.Name = "btnInspecteurSubOK"
        Me.btnInspecteurSubOK.Size = New System.Drawing.Size(82, 25)
        Me.btnInspecteurSubOK.TabIndex = 69
        Me.btnInspecteurSubOK.Text = "Doorvoeren"
        Me.btnInspecteurSubOK.UseVisualStyleBackColor = True
        '
        'lblInspecteur1
        '
        Me.lblInspecteur1.AutoSize = True
        Me.lblInspecteur1.BackColor = System.Drawing.Color.Transparent
        Me.lblInspecteur1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInspecteur1.Location = New System.Drawing.Point(3, 7)
        Me.lblInspecteur1.Name = "lblInspecteur1"
        Me.lblInspecteur1.Size = New System.Drawing.Size(285, 13)
        Me.lblInspecteur1.TabIndex = 38
        Me.lblInspecteur1.Text = "Definitie Inspecteur/Veldwerker/Inventariseerder"
        '
        'lblInspecteur2
        '
        Me.lblInspecteur2.BackColor = System.Drawing.Color.Transparent
        Me.lblInspecteur2.Location = New System.Drawing.Point(3, 30)
        Me.lblInspecteur2.Name = "lblInspecteur2"
        Me.lblInspecteur2.Size = New System.Drawing.Size(148, 18)
        Me.lblInspecteur2.TabIndex = 39
        Me.lblInspecteur2.Text = "Naam inspecteur:"
        Me.lblInspecteur2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtInsp1
        '
        Me.txtInsp1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInsp1.Location = New System.Drawing.Point(157, 28)
        Me.txtInsp1.Name = "txtInsp1"
        Me.txtInsp1.Size = New System.Drawing.Size(255, 20)
        Me.txtInsp1.TabIndex = 40
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Black
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(10, 15)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(505, 1)
        Me.Label29.TabIndex = 61
        '
        'lblInspecteur7
        '
        Me.lblInspecteur7.BackColor = System.Drawing.Color.Transparent
        Me.lblInspecteur7.Location = New System.Drawing.Point(219, 134)
        Me.lblInspecteur7.Name = "lblInspecteur7"
        Me.lblInspecteur7.Size = New System.Drawing.Size(86, 18)
        Me.lblInspecteur7.TabIndex = 49
        Me.lblInspecteur7.Text = "Plaats:"
        Me.lblInspecteur7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInspecteur10
        '
        Me.lblInspecteur10.BackColor = System.Drawing.Color.Transparent
        Me.lblInspecteur10.Location = New System.Drawing.Point(265, 185)
        Me.lblInspecteur10.Name = "lblInspecteur10"
        Me.lblInspecteur10.Size = New System.Drawing.Size(39, 18)
        Me.lblInspecteur10.TabIndex = 55
        Me.lblInspecteur10.Text = "Fax:"
        Me.lblInspecteur10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlKoppelInspectieronde
        '
        Me.pnlKoppelInspectieronde.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlKoppelInspectieronde.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlKoppelInspectieronde.Controls.Add(Me.btnKoppelCodeDel)
        Me.pnlKoppelInspectieronde.Controls.Add(Me.btnKoppelCodeChange)
        Me.pnlKoppelInspectieronde.Controls.Add(Me.btnKoppelCodeAdd)
        Me.pnlKoppelInspectieronde.Controls.Add(Me.lblKoppelInspectiesDefNaam)
        Me.pnlKoppelInspectieronde.Controls.Add(Me.cmbKoppelInspInspecties)
        Me.pnlKoppelInspectieronde.Controls.Add(Me.lstKoppelInspCoderingen)
        Me.pnlKoppelInspectieronde.Controls.Add(Me.lblKoppelInspectiesDefModus)
        Me.pnlKoppelInspectieronde.Controls.Add(Me.Label56)
        Me.pnlKoppelInspectieronde.Controls.Add(Me.cmdKoppelInspQuit)
        Me.pnlKoppelInspectieronde.Controls.Add(Me.cmdKoppelInspOK)
        Me.pnlKoppelInspectieronde.Controls.Add(Me.Label57)
        Me.pnlKoppelInspectieronde.Controls.Add(Me.Label58)
        Me.pnlKoppelInspectieronde.Controls.Add(Me.Label59)
        Me.pnlKoppelInspectieronde.Location = New System.Drawing.Point(563, 474)
        Me.pnlKoppelInspectieronde.Name = "pnlKoppelInspectieronde"
        Me.pnlKoppelInspectieronde.Size = New System.Drawing.Size(526, 200)
        Me.pnlKoppelInspectieronde.TabIndex = 84
        '
        'btnKoppelCodeDel
        '
        Me.btnKoppelCodeDel.Location = New System.Drawing.Point(401, 141)
        Me.btnKoppelCodeDel.Name = "btnKoppelCodeDel"
        Me.btnKoppelCodeDel.Size = New System.Drawing.Size(17, 21)
        Me.btnKoppelCodeDel.TabIndex = 92
        Me.btnKoppelCodeDel.Text = "-"
        Me.btnKoppelCodeDel.UseVisualStyleBackColor = True
        '
        'btnKoppelCodeChange
        '
        Me.btnKoppelCodeChange.Location = New System.Drawing.Point(401, 119)
        Me.btnKoppelCodeChange.Name = "btnKoppelCodeChange"
        Me.btnKoppelCodeChange.Size = New System.Drawing.Size(17, 21)
        Me.btnKoppelCodeChange.TabIndex = 91
        Me.btnKoppelCodeChange.Text = "E"
        Me.btnKoppelCodeChange.UseVisualStyleBackColor = True
        '
        'btnKoppelCodeAdd
        '
        Me.btnKoppelCodeAdd.Location = New System.Drawing.Point(401, 96)
        Me.btnKoppelCodeAdd.Name = "btnKoppelCodeAdd"
        Me.btnKoppelCodeAdd.Size = New System.Drawing.Size(17, 21)
        Me.btnKoppelCodeAdd.TabIndex = 90
        Me.btnKoppelCodeAdd.Text = "+"
        Me.btnKoppelCodeAdd.UseVisualStyleBackColor = True
        '
        'lblKoppelInspectiesDefNaam
        '
        Me.lblKoppelInspectiesDefNaam.AutoSize = True
        Me.lblKoppelInspectiesDefNaam.Location = New System.Drawing.Point(461, 109)
        Me.lblKoppelInspectiesDefNaam.Name = "lblKoppelInspectiesDefNaam"
        Me.lblKoppelInspectiesDefNaam.Size = New System.Drawing.Size(45, 13)
        Me.lblKoppelInspectiesDefNaam.TabIndex = 96
        Me.lblKoppelInspectiesDefNaam.Text = "Label31"
        Me.lblKoppelInspectiesDefNaam.Visible = False
        '
        'cmbKoppelInspInspecties
        '
        Me.cmbKoppelInspInspecties.FormattingEnabled = True
        Me.cmbKoppelInspInspecties.Location = New System.Drawing.Point(16, 50)
        Me.cmbKoppelInspInspecties.Name = "cmbKoppelInspInspecties"
        Me.cmbKoppelInspInspecties.Size = New System.Drawing.Size(379, 21)
        Me.cmbKoppelInspInspecties.TabIndex = 87
        '
        'lstKoppelInspCoderingen
        '
        Me.lstKoppelInspCoderingen.FormattingEnabled = True
        Me.lstKoppelInspCoderingen.Location = New System.Drawing.Point(13, 95)
        Me.lstKoppelInspCoderingen.Name = "lstKoppelInspCoderingen"
        Me.lstKoppelInspCoderingen.Size = New System.Drawing.Size(382, 95)
        Me.lstKoppelInspCoderingen.TabIndex = 89
        '
        'lblKoppelInspectiesDefModus
        '
        Me.lblKoppelInspectiesDefModus.AutoSize = True
        Me.lblKoppelInspectiesDefModus.Location = New System.Drawing.Point(461, 95)
        Me.lblKoppelInspectiesDefModus.Name = "lblKoppelInspectiesDefModus"
        Me.lblKoppelInspectiesDefModus.Size = New System.Drawing.Size(45, 13)
        Me.lblKoppelInspectiesDefModus.TabIndex = 95
        Me.lblKoppelInspectiesDefModus.Text = "Label31"
        Me.lblKoppelInspectiesDefModus.Visible = False
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Location = New System.Drawing.Point(13, 74)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(138, 18)
        Me.Label56.TabIndex = 88
        Me.Label56.Text = "Toegewezen coderingen:"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdKoppelInspQuit
        '
        Me.cmdKoppelInspQuit.Location = New System.Drawing.Point(424, 62)
        Me.cmdKoppelInspQuit.Name = "cmdKoppelInspQuit"
        Me.cmdKoppelInspQuit.Size = New System.Drawing.Size(82, 25)
        Me.cmdKoppelInspQuit.TabIndex = 94
        Me.cmdKoppelInspQuit.Text = "Annuleren"
        Me.cmdKoppelInspQuit.UseVisualStyleBackColor = True
        '
        'cmdKoppelInspOK
        '
        Me.cmdKoppelInspOK.Location = New System.Drawing.Point(424, 29)
        Me.cmdKoppelInspOK.Name = "cmdKoppelInspOK"
        Me.cmdKoppelInspOK.Size = New System.Drawing.Size(82, 25)
        Me.cmdKoppelInspOK.TabIndex = 93
        Me.cmdKoppelInspOK.Text = "Doorvoeren"
        Me.cmdKoppelInspOK.UseVisualStyleBackColor = True
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(3, 7)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(401, 13)
        Me.Label57.TabIndex = 85
        Me.Label57.Text = "Koppel planningsitem aan inspectieronde via de volgende coderingen"
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Location = New System.Drawing.Point(16, 30)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(135, 18)
        Me.Label58.TabIndex = 86
        Me.Label58.Text = "Naam inspectieronde:"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.Black
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(10, 15)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(505, 1)
        Me.Label59.TabIndex = 61
        '
        'chkKoppelInspCodeIDAanv
        '
        Me.chkKoppelInspCodeIDAanv.AutoSize = True
        Me.chkKoppelInspCodeIDAanv.Location = New System.Drawing.Point(395, 57)
        Me.chkKoppelInspCodeIDAanv.Name = "chkKoppelInspCodeIDAanv"
        Me.chkKoppelInspCodeIDAanv.Size = New System.Drawing.Size(92, 17)
        Me.chkKoppelInspCodeIDAanv.TabIndex = 77
        Me.chkKoppelInspCodeIDAanv.Text = "Niet opnemen"
        Me.chkKoppelInspCodeIDAanv.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Location = New System.Drawing.Point(11, 59)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(148, 18)
        Me.Label51.TabIndex = 75
        Me.Label51.Text = "[LIFT-ID_AANVULLING]="
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtKoppelInspCodeIDAanv
        '
        Me.txtKoppelInspCodeIDAanv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKoppelInspCodeIDAanv.Location = New System.Drawing.Point(162, 57)
        Me.txtKoppelInspCodeIDAanv.Name = "txtKoppelInspCodeIDAanv"
        Me.txtKoppelInspCodeIDAanv.Size = New System.Drawing.Size(227, 20)
        Me.txtKoppelInspCodeIDAanv.TabIndex = 76
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Location = New System.Drawing.Point(11, 33)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(148, 18)
        Me.Label52.TabIndex = 73
        Me.Label52.Text = "[SOORT_KEURING]="
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtKoppelInspCodeSoort
        '
        Me.txtKoppelInspCodeSoort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKoppelInspCodeSoort.Location = New System.Drawing.Point(162, 31)
        Me.txtKoppelInspCodeSoort.Name = "txtKoppelInspCodeSoort"
        Me.txtKoppelInspCodeSoort.Size = New System.Drawing.Size(227, 20)
        Me.txtKoppelInspCodeSoort.TabIndex = 74
        '
        'chkKoppelInspCodeNorm
        '
        Me.chkKoppelInspCodeNorm.AutoSize = True
        Me.chkKoppelInspCodeNorm.Location = New System.Drawing.Point(395, 83)
        Me.chkKoppelInspCodeNorm.Name = "chkKoppelInspCodeNorm"
        Me.chkKoppelInspCodeNorm.Size = New System.Drawing.Size(92, 17)
        Me.chkKoppelInspCodeNorm.TabIndex = 80
        Me.chkKoppelInspCodeNorm.Text = "Niet opnemen"
        Me.chkKoppelInspCodeNorm.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Location = New System.Drawing.Point(11, 85)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(148, 18)
        Me.Label49.TabIndex = 78
        Me.Label49.Text = "[NORM]="
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtKoppelInspCodeNorm
        '
        Me.txtKoppelInspCodeNorm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKoppelInspCodeNorm.Location = New System.Drawing.Point(162, 83)
        Me.txtKoppelInspCodeNorm.Name = "txtKoppelInspCodeNorm"
        Me.txtKoppelInspCodeNorm.Size = New System.Drawing.Size(227, 20)
        Me.txtKoppelInspCodeNorm.TabIndex = 79
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(8, 13)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(106, 13)
        Me.Label50.TabIndex = 72
        Me.Label50.Text = "Opmaak codering"
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.Black
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(74, 21)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(410, 1)
        Me.Label53.TabIndex = 96
        '
        'btnKoppelInspectierondeSubQuit
        '
        Me.btnKoppelInspectierondeSubQuit.Location = New System.Drawing.Point(250, 114)
        Me.btnKoppelInspectierondeSubQuit.Name = "btnKoppelInspectierondeSubQuit"
        Me.btnKoppelInspectierondeSubQuit.Size = New System.Drawing.Size(82, 25)
        Me.btnKoppelInspectierondeSubQuit.TabIndex = 82
        Me.btnKoppelInspectierondeSubQuit.Text = "Annuleren"
        Me.btnKoppelInspectierondeSubQuit.UseVisualStyleBackColor = True
        '
        'btnKoppelInspectierondeSubOK
        '
        Me.btnKoppelInspectierondeSubOK.Location = New System.Drawing.Point(162, 114)
        Me.btnKoppelInspectierondeSubOK.Name = "btnKoppelInspectierondeSubOK"
        Me.btnKoppelInspectierondeSubOK.Size = New System.Drawing.Size(82, 25)
        Me.btnKoppelInspectierondeSubOK.TabIndex = 81
        Me.btnKoppelInspectierondeSubOK.Text = "Doorvoeren"
        Me.btnKoppelInspectierondeSubOK.UseVisualStyleBackColor = True
        '
        'pnlKoppelInspectierondeSub
        '
        Me.pnlKoppelInspectierondeSub.BackColor = System.Drawing.Color.Silver
        Me.pnlKoppelInspectierondeSub.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlKoppelInspectierondeSub.Controls.Add(Me.lblKoppelInspectiesDefModusSub)
        Me.pnlKoppelInspectierondeSub.Controls.Add(Me.btnKoppelInspectierondeSubOK)
        Me.pnlKoppelInspectierondeSub.Controls.Add(Me.btnKoppelInspectierondeSubQuit)
        Me.pnlKoppelInspectierondeSub.Controls.Add(Me.txtKoppelInspCodeSoort)
        Me.pnlKoppelInspectierondeSub.Controls.Add(Me.Label52)
        Me.pnlKoppelInspectierondeSub.Controls.Add(Me.Label50)
        Me.pnlKoppelInspectierondeSub.Controls.Add(Me.txtKoppelInspCodeIDAanv)
        Me.pnlKoppelInspectierondeSub.Controls.Add(Me.Label53)
        Me.pnlKoppelInspectierondeSub.Controls.Add(Me.Label51)
        Me.pnlKoppelInspectierondeSub.Controls.Add(Me.chkKoppelInspCodeNorm)
        Me.pnlKoppelInspectierondeSub.Controls.Add(Me.chkKoppelInspCodeIDAanv)
        Me.pnlKoppelInspectierondeSub.Controls.Add(Me.Label49)
        Me.pnlKoppelInspectierondeSub.Controls.Add(Me.txtKoppelInspCodeNorm)
        Me.pnlKoppelInspectierondeSub.Location = New System.Drawing.Point(575, 662)
        Me.pnlKoppelInspectierondeSub.Name = "pnlKoppelInspectierondeSub"
        Me.pnlKoppelInspectierondeSub.Size = New System.Drawing.Size(501, 160)
        Me.pnlKoppelInspectierondeSub.TabIndex = 71
        '
        'lblKoppelInspectiesDefModusSub
        '
        Me.lblKoppelInspectiesDefModusSub.AutoSize = True
        Me.lblKoppelInspectiesDefModusSub.Location = New System.Drawing.Point(352, 113)
        Me.lblKoppelInspectiesDefModusSub.Name = "lblKoppelInspectiesDefModusSub"
        Me.lblKoppelInspectiesDefModusSub.Size = New System.Drawing.Size(45, 13)
        Me.lblKoppelInspectiesDefModusSub.TabIndex = 83
        Me.lblKoppelInspectiesDefModusSub.Text = "Label31"
        Me.lblKoppelInspectiesDefModusSub.Visible = False
        '
        'pnlHist
        '
        Me.pnlHist.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlHist.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlHist.Controls.Add(Me.lblHistDefModus)
        Me.pnlHist.Controls.Add(Me.Label70)
        Me.pnlHist.Controls.Add(Me.btnPnlHistQuit)
        Me.pnlHist.Controls.Add(Me.btnPanelHistOK)
        Me.pnlHist.Controls.Add(Me.Label71)
        Me.pnlHist.Controls.Add(Me.lstPnlHist)
        Me.pnlHist.Location = New System.Drawing.Point(663, 208)
        Me.pnlHist.Name = "pnlHist"
        Me.pnlHist.Size = New System.Drawing.Size(408, 221)
        Me.pnlHist.TabIndex = 119
        '
        'lblHistDefModus
        '
        Me.lblHistDefModus.AutoSize = True
        Me.lblHistDefModus.Location = New System.Drawing.Point(322, 144)
        Me.lblHistDefModus.Name = "lblHistDefModus"
        Me.lblHistDefModus.Size = New System.Drawing.Size(45, 13)
        Me.lblHistDefModus.TabIndex = 124
        Me.lblHistDefModus.Text = "Label31"
        Me.lblHistDefModus.Visible = False
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(3, 5)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(252, 13)
        Me.Label70.TabIndex = 120
        Me.Label70.Text = "Selecteer Inspectieronde om toe te voegen"
        '
        'btnPnlHistQuit
        '
        Me.btnPnlHistQuit.Location = New System.Drawing.Point(309, 55)
        Me.btnPnlHistQuit.Name = "btnPnlHistQuit"
        Me.btnPnlHistQuit.Size = New System.Drawing.Size(82, 25)
        Me.btnPnlHistQuit.TabIndex = 123
        Me.btnPnlHistQuit.Text = "Annuleren"
        Me.btnPnlHistQuit.UseVisualStyleBackColor = True
        '
        'btnPanelHistOK
        '
        Me.btnPanelHistOK.Location = New System.Drawing.Point(309, 24)
        Me.btnPanelHistOK.Name = "btnPanelHistOK"
        Me.btnPanelHistOK.Size = New System.Drawing.Size(82, 25)
        Me.btnPanelHistOK.TabIndex = 122
        Me.btnPanelHistOK.Text = "Selecteren"
        Me.btnPanelHistOK.UseVisualStyleBackColor = True
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.Black
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(8, 12)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(505, 1)
        Me.Label71.TabIndex = 95
        '
        'lstPnlHist
        '
        Me.lstPnlHist.FormattingEnabled = True
        Me.lstPnlHist.Location = New System.Drawing.Point(15, 22)
        Me.lstPnlHist.Name = "lstPnlHist"
        Me.lstPnlHist.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstPnlHist.Size = New System.Drawing.Size(288, 186)
        Me.lstPnlHist.TabIndex = 121
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(402, 310)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(131, 17)
        Me.CheckBox1.TabIndex = 83
        Me.CheckBox1.Text = "Verwijderde inspecties"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(173, 329)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(228, 17)
        Me.CheckBox2.TabIndex = 81
        Me.CheckBox2.Text = "Door planning liften toegewezen inspecties"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(402, 329)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(224, 17)
        Me.CheckBox3.TabIndex = 82
        Me.CheckBox3.Text = "Door planning liften verwijderde inspecties"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(173, 310)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(138, 17)
        Me.CheckBox4.TabIndex = 79
        Me.CheckBox4.Text = "Toegewezen inspecties"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(7, 294)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(65, 13)
        Me.Label72.TabIndex = 77
        Me.Label72.Text = "Voortgang"
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.Black
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(20, 303)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(600, 1)
        Me.Label74.TabIndex = 80
        '
        'Label75
        '
        Me.Label75.BackColor = System.Drawing.Color.Transparent
        Me.Label75.Location = New System.Drawing.Point(8, 311)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(157, 18)
        Me.Label75.TabIndex = 78
        Me.Label75.Text = "Tonen in voorgangslijst:"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label76
        '
        Me.Label76.BackColor = System.Drawing.Color.Transparent
        Me.Label76.Location = New System.Drawing.Point(170, 136)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(444, 18)
        Me.Label76.TabIndex = 63
        Me.Label76.Text = "Historie Verzenden: verzonden maar nog geen resultaten ontvangen"
        '
        'Label77
        '
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Location = New System.Drawing.Point(170, 118)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(444, 18)
        Me.Label77.TabIndex = 62
        Me.Label77.Text = "Historie Verzenden: verzonden maar nog geen resultaten ontvangen"
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(173, 268)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(169, 17)
        Me.CheckBox5.TabIndex = 73
        Me.CheckBox5.Text = "Objectendatabase nooit tonen"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.Location = New System.Drawing.Point(7, 250)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(50, 13)
        Me.Label78.TabIndex = 71
        Me.Label78.Text = "Diverse"
        '
        'Label79
        '
        Me.Label79.BackColor = System.Drawing.Color.Black
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.Location = New System.Drawing.Point(19, 259)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(600, 1)
        Me.Label79.TabIndex = 76
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.Location = New System.Drawing.Point(6, 155)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(153, 13)
        Me.Label80.TabIndex = 62
        Me.Label80.Text = "Opschonen historie lijsten"
        '
        'Label81
        '
        Me.Label81.BackColor = System.Drawing.Color.Black
        Me.Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.Location = New System.Drawing.Point(18, 162)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(600, 1)
        Me.Label81.TabIndex = 74
        '
        'Label82
        '
        Me.Label82.BackColor = System.Drawing.Color.Transparent
        Me.Label82.Location = New System.Drawing.Point(7, 269)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(157, 18)
        Me.Label82.TabIndex = 72
        Me.Label82.Text = "Modus objectendatabase:"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(174, 227)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(237, 17)
        Me.CheckBox6.TabIndex = 70
        Me.CheckBox6.Text = "Voer opschonen uit bij opstarten RALVORIA Server"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(303, 200)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(45, 20)
        Me.NumericUpDown1.TabIndex = 68
        '
        'Label83
        '
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Location = New System.Drawing.Point(353, 202)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(157, 18)
        Me.Label83.TabIndex = 69
        Me.Label83.Text = "dagen"
        '
        'Label84
        '
        Me.Label84.BackColor = System.Drawing.Color.Transparent
        Me.Label84.Location = New System.Drawing.Point(170, 202)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(136, 18)
        Me.Label84.TabIndex = 67
        Me.Label84.Text = "Overzicht Verzonden na"
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Location = New System.Drawing.Point(303, 175)
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(45, 20)
        Me.NumericUpDown2.TabIndex = 65
        '
        'Label85
        '
        Me.Label85.BackColor = System.Drawing.Color.Transparent
        Me.Label85.Location = New System.Drawing.Point(353, 177)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(157, 18)
        Me.Label85.TabIndex = 66
        Me.Label85.Text = "dagen"
        '
        'Label86
        '
        Me.Label86.BackColor = System.Drawing.Color.Transparent
        Me.Label86.Location = New System.Drawing.Point(170, 177)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(136, 18)
        Me.Label86.TabIndex = 64
        Me.Label86.Text = "Overzicht Verzonden na"
        '
        'Label87
        '
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.Location = New System.Drawing.Point(7, 177)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(157, 18)
        Me.Label87.TabIndex = 63
        Me.Label87.Text = "Automatisch opschonen:"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label88
        '
        Me.Label88.BackColor = System.Drawing.Color.Transparent
        Me.Label88.Location = New System.Drawing.Point(170, 100)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(444, 18)
        Me.Label88.TabIndex = 61
        Me.Label88.Text = "Historie Verzenden: verzonden maar nog geen resultaten ontvangen"
        '
        'Label89
        '
        Me.Label89.BackColor = System.Drawing.Color.Transparent
        Me.Label89.Location = New System.Drawing.Point(170, 82)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(444, 18)
        Me.Label89.TabIndex = 60
        Me.Label89.Text = "Historie Verzenden: verzonden maar nog geen resultaten ontvangen"
        '
        'Label90
        '
        Me.Label90.BackColor = System.Drawing.Color.Transparent
        Me.Label90.Location = New System.Drawing.Point(170, 64)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(444, 18)
        Me.Label90.TabIndex = 59
        Me.Label90.Text = "Historie Verzenden: verzonden maar nog geen resultaten ontvangen"
        '
        'Label91
        '
        Me.Label91.BackColor = System.Drawing.Color.Transparent
        Me.Label91.Location = New System.Drawing.Point(170, 46)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(444, 18)
        Me.Label91.TabIndex = 58
        Me.Label91.Text = "Historie Verzenden: verzonden maar nog geen resultaten ontvangen"
        '
        'Label92
        '
        Me.Label92.BackColor = System.Drawing.Color.Transparent
        Me.Label92.Location = New System.Drawing.Point(170, 28)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(444, 18)
        Me.Label92.TabIndex = 57
        Me.Label92.Text = "Te gebruiken kleuren:"
        '
        'Label93
        '
        Me.Label93.BackColor = System.Drawing.Color.Transparent
        Me.Label93.Location = New System.Drawing.Point(7, 28)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(157, 18)
        Me.Label93.TabIndex = 55
        Me.Label93.Text = "Te gebruiken kleuren:"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.Location = New System.Drawing.Point(6, 8)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(224, 13)
        Me.Label94.TabIndex = 40
        Me.Label94.Text = "Kleuren historie verzenden/ontvangen"
        '
        'Label95
        '
        Me.Label95.BackColor = System.Drawing.Color.Black
        Me.Label95.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.Location = New System.Drawing.Point(18, 15)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(600, 1)
        Me.Label95.TabIndex = 41
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 1500
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Informatie"
        '
        'ToolTip2
        '
        Me.ToolTip2.AutoPopDelay = 5000
        Me.ToolTip2.InitialDelay = 1500
        Me.ToolTip2.ReshowDelay = 100
        Me.ToolTip2.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip2.ToolTipTitle = "Informatie"
        '
        'ToolTipDataUitwisseling
        '
        Me.ToolTipDataUitwisseling.AutoPopDelay = 5000
        Me.ToolTipDataUitwisseling.InitialDelay = 1500
        Me.ToolTipDataUitwisseling.ReshowDelay = 100
        Me.ToolTipDataUitwisseling.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTipDataUitwisseling.ToolTipTitle = "Informatie"
        '
        'txtResultsAsbestEindcontrole
        '
        Me.txtResultsAsbestEindcontrole.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResultsAsbestEindcontrole.Location = New System.Drawing.Point(170, 180)
        Me.txtResultsAsbestEindcontrole.Name = "txtResultsAsbestEindcontrole"
        Me.txtResultsAsbestEindcontrole.Size = New System.Drawing.Size(415, 20)
        Me.txtResultsAsbestEindcontrole.TabIndex = 29
        '
        'lblResultsAsbestEindcontrole
        '
        Me.lblResultsAsbestEindcontrole.BackColor = System.Drawing.Color.Transparent
        Me.lblResultsAsbestEindcontrole.Location = New System.Drawing.Point(7, 182)
        Me.lblResultsAsbestEindcontrole.Name = "lblResultsAsbestEindcontrole"
        Me.lblResultsAsbestEindcontrole.Size = New System.Drawing.Size(157, 20)
        Me.lblResultsAsbestEindcontrole.TabIndex = 28
        Me.lblResultsAsbestEindcontrole.Text = "ProBIS Asbest Eindcontrole:"
        Me.lblResultsAsbestEindcontrole.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnResultsAsbestEindcontrole
        '
        Me.btnResultsAsbestEindcontrole.Location = New System.Drawing.Point(592, 180)
        Me.btnResultsAsbestEindcontrole.Name = "btnResultsAsbestEindcontrole"
        Me.btnResultsAsbestEindcontrole.Size = New System.Drawing.Size(22, 22)
        Me.btnResultsAsbestEindcontrole.TabIndex = 30
        Me.btnResultsAsbestEindcontrole.Text = ".."
        Me.btnResultsAsbestEindcontrole.UseVisualStyleBackColor = True
        '
        'Configuratie
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(1088, 839)
        Me.Controls.Add(Me.pnlHist)
        Me.Controls.Add(Me.pnlKoppelInspectierondeSub)
        Me.Controls.Add(Me.pnlKoppelInspectieronde)
        Me.Controls.Add(Me.frmInspecteurs)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Configuratie"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuratie"
        Me.TabControl1.ResumeLayout(False)
        Me.TabAlgemeen.ResumeLayout(False)
        Me.TabAlgemeen.PerformLayout()
        CType(Me.txtHistOpschOntv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHistOpschVerz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabVerbinding.ResumeLayout(False)
        Me.TabVerbinding.PerformLayout()
        Me.TabPaden.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.pnlExpLRSSQLTypeLogin.ResumeLayout(False)
        Me.pnlExpLRSSQLTypeLogin.PerformLayout()
        Me.TabOpmaak.ResumeLayout(False)
        Me.TabOpmaak.PerformLayout()
        CType(Me.updVerversenObjectenOverzicht, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabHistorischeWaarden.ResumeLayout(False)
        Me.TabHistorischeWaarden.PerformLayout()
        Me.tabNorratecPlanning.ResumeLayout(False)
        Me.tabNorratecPlanning.PerformLayout()
        CType(Me.updNORRATECPlanningControleerFlag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updAantalDagenVerwerken, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEmail.ResumeLayout(False)
        Me.tabEmail.PerformLayout()
        Me.pnlEmailSQLTypeLogin.ResumeLayout(False)
        Me.pnlEmailSQLTypeLogin.PerformLayout()
        Me.tabCredo.ResumeLayout(False)
        Me.tabCredo.PerformLayout()
        CType(Me.UpDownCredo1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabXMLSyrilin.ResumeLayout(False)
        Me.tabXMLSyrilin.PerformLayout()
        Me.frmInspecteurs.ResumeLayout(False)
        Me.frmInspecteurs.PerformLayout()
        Me.pnlKoppelInspectieronde.ResumeLayout(False)
        Me.pnlKoppelInspectieronde.PerformLayout()
        Me.pnlKoppelInspectierondeSub.ResumeLayout(False)
        Me.pnlKoppelInspectierondeSub.PerformLayout()
        Me.pnlHist.ResumeLayout(False)
        Me.pnlHist.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
