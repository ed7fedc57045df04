Partial Class Configuratie
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponentPart3()

        '
        'lblHistTechniek
        '
        Me.lblHistTechniek.Location = New System.Drawing.Point(0, 155)
        Me.lblHistTechniek.Name = "lblHistTechniek"
        Me.lblHistTechniek.Size = New System.Drawing.Size(175, 18)
        Me.lblHistTechniek.TabIndex = 10
        Me.lblHistTechniek.Text = "Techniek toewijzing:"
        Me.lblHistTechniek.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbHistTechniek
        '
        Me.cmbHistTechniek.FormattingEnabled = True
        Me.cmbHistTechniek.Items.AddRange(New Object() {"Toewijzing op basis van volledige index", "Toewijzing op basis van waarde in CODE veld"})
        Me.cmbHistTechniek.Location = New System.Drawing.Point(176, 153)
        Me.cmbHistTechniek.Name = "cmbHistTechniek"
        Me.cmbHistTechniek.Size = New System.Drawing.Size(360, 21)
        Me.cmbHistTechniek.TabIndex = 11
        '
        'lblHisKop
        '
        Me.lblHisKop.AutoSize = True
        Me.lblHisKop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHisKop.Location = New System.Drawing.Point(6, 8)
        Me.lblHisKop.Name = "lblHisKop"
        Me.lblHisKop.Size = New System.Drawing.Size(427, 13)
        Me.lblHisKop.TabIndex = 0
        Me.lblHisKop.Text = "Voorwaarden meesturen historische waarden als onderddel inspectieronde"
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.Black
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.Location = New System.Drawing.Point(20, 16)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(600, 1)
        Me.Label73.TabIndex = 1
        '
        'lblHistDataVan
        '
        Me.lblHistDataVan.Location = New System.Drawing.Point(-10, 92)
        Me.lblHistDataVan.Name = "lblHistDataVan"
        Me.lblHistDataVan.Size = New System.Drawing.Size(185, 18)
        Me.lblHistDataVan.TabIndex = 6
        Me.lblHistDataVan.Text = "NIET gebruiken data inspectietype:"
        Me.lblHistDataVan.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lstHistDataVan
        '
        Me.lstHistDataVan.FormattingEnabled = True
        Me.lstHistDataVan.Location = New System.Drawing.Point(176, 92)
        Me.lstHistDataVan.Name = "lstHistDataVan"
        Me.lstHistDataVan.Size = New System.Drawing.Size(360, 56)
        Me.lstHistDataVan.TabIndex = 7
        '
        'btnHistDataVanDel
        '
        Me.btnHistDataVanDel.Location = New System.Drawing.Point(537, 123)
        Me.btnHistDataVanDel.Name = "btnHistDataVanDel"
        Me.btnHistDataVanDel.Size = New System.Drawing.Size(76, 25)
        Me.btnHistDataVanDel.TabIndex = 9
        Me.btnHistDataVanDel.Text = "Verwijderen"
        Me.btnHistDataVanDel.UseVisualStyleBackColor = True
        '
        'btnHistDataVanAdd
        '
        Me.btnHistDataVanAdd.Location = New System.Drawing.Point(537, 92)
        Me.btnHistDataVanAdd.Name = "btnHistDataVanAdd"
        Me.btnHistDataVanAdd.Size = New System.Drawing.Size(76, 25)
        Me.btnHistDataVanAdd.TabIndex = 8
        Me.btnHistDataVanAdd.Text = "Toevoegen"
        Me.btnHistDataVanAdd.UseVisualStyleBackColor = True
        '
        'lblHistMeeBij
        '
        Me.lblHistMeeBij.Location = New System.Drawing.Point(0, 30)
        Me.lblHistMeeBij.Name = "lblHistMeeBij"
        Me.lblHistMeeBij.Size = New System.Drawing.Size(175, 18)
        Me.lblHistMeeBij.TabIndex = 2
        Me.lblHistMeeBij.Text = "NIET meesturen inspectietype:"
        Me.lblHistMeeBij.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lstHistMeeBij
        '
        Me.lstHistMeeBij.FormattingEnabled = True
        Me.lstHistMeeBij.Location = New System.Drawing.Point(176, 30)
        Me.lstHistMeeBij.Name = "lstHistMeeBij"
        Me.lstHistMeeBij.Size = New System.Drawing.Size(360, 56)
        Me.lstHistMeeBij.TabIndex = 3
        '
        'btnHistMeeBijDel
        '
        Me.btnHistMeeBijDel.Location = New System.Drawing.Point(537, 61)
        Me.btnHistMeeBijDel.Name = "btnHistMeeBijDel"
        Me.btnHistMeeBijDel.Size = New System.Drawing.Size(76, 25)
        Me.btnHistMeeBijDel.TabIndex = 5
        Me.btnHistMeeBijDel.Text = "Verwijderen"
        Me.btnHistMeeBijDel.UseVisualStyleBackColor = True
        '
        'btnHistMeeBijAdd
        '
        Me.btnHistMeeBijAdd.Location = New System.Drawing.Point(537, 30)
        Me.btnHistMeeBijAdd.Name = "btnHistMeeBijAdd"
        Me.btnHistMeeBijAdd.Size = New System.Drawing.Size(76, 25)
        Me.btnHistMeeBijAdd.TabIndex = 4
        Me.btnHistMeeBijAdd.Text = "Toevoegen"
        Me.btnHistMeeBijAdd.UseVisualStyleBackColor = True
        '
        'tabNorratecPlanning
        '
        Me.tabNorratecPlanning.Controls.Add(Me.Label96)
        Me.tabNorratecPlanning.Controls.Add(Me.txtNorratecPlanningEmailFouten)
        Me.tabNorratecPlanning.Controls.Add(Me.Label63)
        Me.tabNorratecPlanning.Controls.Add(Me.Label64)
        Me.tabNorratecPlanning.Controls.Add(Me.chkNORRATECPlanningActief)
        Me.tabNorratecPlanning.Controls.Add(Me.Label55)
        Me.tabNorratecPlanning.Controls.Add(Me.updNORRATECPlanningControleerFlag)
        Me.tabNorratecPlanning.Controls.Add(Me.Label54)
        Me.tabNorratecPlanning.Controls.Add(Me.Label48)
        Me.tabNorratecPlanning.Controls.Add(Me.btnKoppelInspectierondeDel)
        Me.tabNorratecPlanning.Controls.Add(Me.btnKoppelInspectierondeChange)
        Me.tabNorratecPlanning.Controls.Add(Me.btnKoppelInspectierondeAdd)
        Me.tabNorratecPlanning.Controls.Add(Me.lstKoppelInspectieronde)
        Me.tabNorratecPlanning.Controls.Add(Me.txtNorratecPlanningQuery)
        Me.tabNorratecPlanning.Controls.Add(Me.Label47)
        Me.tabNorratecPlanning.Controls.Add(Me.updAantalDagenVerwerken)
        Me.tabNorratecPlanning.Controls.Add(Me.Label46)
        Me.tabNorratecPlanning.Controls.Add(Me.dtpVerwerkPlanning)
        Me.tabNorratecPlanning.Controls.Add(Me.Label45)
        Me.tabNorratecPlanning.Location = New System.Drawing.Point(4, 27)
        Me.tabNorratecPlanning.Name = "tabNorratecPlanning"
        Me.tabNorratecPlanning.Size = New System.Drawing.Size(629, 402)
        Me.tabNorratecPlanning.TabIndex = 5
        Me.tabNorratecPlanning.Text = "NORRATEC Planning"
        Me.tabNorratecPlanning.UseVisualStyleBackColor = True
        '
        'Label96
        '
        Me.Label96.BackColor = System.Drawing.Color.Transparent
        Me.Label96.Location = New System.Drawing.Point(2, 316)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(208, 18)
        Me.Label96.TabIndex = 115
        Me.Label96.Text = "Bij fouten: e-mail verzenden aan:"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtNorratecPlanningEmailFouten
        '
        Me.txtNorratecPlanningEmailFouten.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNorratecPlanningEmailFouten.Location = New System.Drawing.Point(216, 314)
        Me.txtNorratecPlanningEmailFouten.MaxLength = 255
        Me.txtNorratecPlanningEmailFouten.Name = "txtNorratecPlanningEmailFouten"
        Me.txtNorratecPlanningEmailFouten.Size = New System.Drawing.Size(396, 20)
        Me.txtNorratecPlanningEmailFouten.TabIndex = 114
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(6, 48)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(323, 13)
        Me.Label63.TabIndex = 96
        Me.Label63.Text = "Gegevens automatische koppeling planningmodule NORRATEC"
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.Color.Black
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(18, 55)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(600, 1)
        Me.Label64.TabIndex = 113
        '
        'chkNORRATECPlanningActief
        '
        Me.chkNORRATECPlanningActief.AutoSize = True
        Me.chkNORRATECPlanningActief.Location = New System.Drawing.Point(34, 18)
        Me.chkNORRATECPlanningActief.Name = "chkNORRATECPlanningActief"
        Me.chkNORRATECPlanningActief.Size = New System.Drawing.Size(270, 17)
        Me.chkNORRATECPlanningActief.TabIndex = 95
        Me.chkNORRATECPlanningActief.Text = "Automatische koppeling planningmodule NORRATEC actief"
        Me.chkNORRATECPlanningActief.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Location = New System.Drawing.Point(307, 202)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(189, 18)
        Me.Label55.TabIndex = 105
        Me.Label55.Text = "minuten"
        '
        'updNORRATECPlanningControleerFlag
        '
        Me.updNORRATECPlanningControleerFlag.Location = New System.Drawing.Point(216, 200)
        Me.updNORRATECPlanningControleerFlag.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updNORRATECPlanningControleerFlag.Name = "updNORRATECPlanningControleerFlag"
        Me.updNORRATECPlanningControleerFlag.Size = New System.Drawing.Size(89, 20)
        Me.updNORRATECPlanningControleerFlag.TabIndex = 104
        Me.updNORRATECPlanningControleerFlag.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Location = New System.Drawing.Point(6, 202)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(208, 18)
        Me.Label54.TabIndex = 103
        Me.Label54.Text = "Geforceerd verwerken controleren elke:"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Location = New System.Drawing.Point(6, 228)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(208, 18)
        Me.Label48.TabIndex = 106
        Me.Label48.Text = "Koppeling inspectieronden:"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnKoppelInspectierondeDel
        '
        Me.btnKoppelInspectierondeDel.Location = New System.Drawing.Point(527, 282)
        Me.btnKoppelInspectierondeDel.Name = "btnKoppelInspectierondeDel"
        Me.btnKoppelInspectierondeDel.Size = New System.Drawing.Size(85, 25)
        Me.btnKoppelInspectierondeDel.TabIndex = 110
        Me.btnKoppelInspectierondeDel.Text = "Verwijderen"
        Me.btnKoppelInspectierondeDel.UseVisualStyleBackColor = True
        '
        'btnKoppelInspectierondeChange
        '
        Me.btnKoppelInspectierondeChange.Location = New System.Drawing.Point(527, 254)
        Me.btnKoppelInspectierondeChange.Name = "btnKoppelInspectierondeChange"
        Me.btnKoppelInspectierondeChange.Size = New System.Drawing.Size(85, 25)
        Me.btnKoppelInspectierondeChange.TabIndex = 109
        Me.btnKoppelInspectierondeChange.Text = "Wijzigen"
        Me.btnKoppelInspectierondeChange.UseVisualStyleBackColor = True
        '
        'btnKoppelInspectierondeAdd
        '
        Me.btnKoppelInspectierondeAdd.Location = New System.Drawing.Point(527, 226)
        Me.btnKoppelInspectierondeAdd.Name = "btnKoppelInspectierondeAdd"
        Me.btnKoppelInspectierondeAdd.Size = New System.Drawing.Size(85, 25)
        Me.btnKoppelInspectierondeAdd.TabIndex = 108
        Me.btnKoppelInspectierondeAdd.Text = "Toevoegen"
        Me.btnKoppelInspectierondeAdd.UseVisualStyleBackColor = True
        '
        'lstKoppelInspectieronde
        '
        Me.lstKoppelInspectieronde.FormattingEnabled = True
        Me.lstKoppelInspectieronde.Location = New System.Drawing.Point(216, 226)
        Me.lstKoppelInspectieronde.Name = "lstKoppelInspectieronde"
        Me.lstKoppelInspectieronde.Size = New System.Drawing.Size(310, 82)
        Me.lstKoppelInspectieronde.TabIndex = 107
        '
        'txtNorratecPlanningQuery
        '
        Me.txtNorratecPlanningQuery.Location = New System.Drawing.Point(216, 120)
        Me.txtNorratecPlanningQuery.Multiline = True
        Me.txtNorratecPlanningQuery.Name = "txtNorratecPlanningQuery"
        Me.txtNorratecPlanningQuery.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNorratecPlanningQuery.Size = New System.Drawing.Size(397, 75)
        Me.txtNorratecPlanningQuery.TabIndex = 102
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Location = New System.Drawing.Point(6, 122)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(208, 18)
        Me.Label47.TabIndex = 101
        Me.Label47.Text = "Query voor opvragen data:"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'updAantalDagenVerwerken
        '
        Me.updAantalDagenVerwerken.Location = New System.Drawing.Point(216, 94)
        Me.updAantalDagenVerwerken.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.updAantalDagenVerwerken.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updAantalDagenVerwerken.Name = "updAantalDagenVerwerken"
        Me.updAantalDagenVerwerken.Size = New System.Drawing.Size(89, 20)
        Me.updAantalDagenVerwerken.TabIndex = 100
        Me.updAantalDagenVerwerken.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Location = New System.Drawing.Point(6, 96)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(208, 18)
        Me.Label46.TabIndex = 99
        Me.Label46.Text = "Aantal dagen verwerken planning:"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'dtpVerwerkPlanning
        '
        Me.dtpVerwerkPlanning.CustomFormat = "HH:mm"
        Me.dtpVerwerkPlanning.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpVerwerkPlanning.Location = New System.Drawing.Point(216, 68)
        Me.dtpVerwerkPlanning.Name = "dtpVerwerkPlanning"
        Me.dtpVerwerkPlanning.ShowUpDown = True
        Me.dtpVerwerkPlanning.Size = New System.Drawing.Size(89, 20)
        Me.dtpVerwerkPlanning.TabIndex = 98
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Location = New System.Drawing.Point(6, 70)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(208, 18)
        Me.Label45.TabIndex = 97
        Me.Label45.Text = "Tijdstip verwerken planning:"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tabEmail
        '
        Me.tabEmail.Controls.Add(Me.pnlEmailSQLTypeLogin)
        Me.tabEmail.Controls.Add(Me.lblEmailDatabase7)
        Me.tabEmail.Controls.Add(Me.txtEmailSQLPassword)
        Me.tabEmail.Controls.Add(Me.lblEmailDatabase6)
        Me.tabEmail.Controls.Add(Me.txtEmailSQLLogin)
        Me.tabEmail.Controls.Add(Me.lblEmailDatabase5)
        Me.tabEmail.Controls.Add(Me.lblEmailDatabase4)
        Me.tabEmail.Controls.Add(Me.txtEmailSQLDatabase)
        Me.tabEmail.Controls.Add(Me.lblEmailDatabase3)
        Me.tabEmail.Controls.Add(Me.txtEmailSQLServer)
        Me.tabEmail.Controls.Add(Me.lblEmailDatabase2)
        Me.tabEmail.Controls.Add(Me.optTypeDatabaseSQL)
        Me.tabEmail.Controls.Add(Me.optTypeDatabaseAccess)
        Me.tabEmail.Controls.Add(Me.lblEmailDatabase)
        Me.tabEmail.Controls.Add(Me.btnEmailAlgSelectMap)
        Me.tabEmail.Controls.Add(Me.lblEmailDatabase1)
        Me.tabEmail.Controls.Add(Me.txtEmailAlgMap)
        Me.tabEmail.Controls.Add(Me.chkEmailActief)
        Me.tabEmail.Controls.Add(Me.txtEmailAlgAfzNaam)
        Me.tabEmail.Controls.Add(Me.lblEmailAlg5)
        Me.tabEmail.Controls.Add(Me.txtEmailAlgAfzEmail)
        Me.tabEmail.Controls.Add(Me.lblEmailAlg4)
        Me.tabEmail.Controls.Add(Me.txtEmailAlgSMTPPort)
        Me.tabEmail.Controls.Add(Me.txtEmailAlgSMTP)
        Me.tabEmail.Controls.Add(Me.lblEmailAlg3)
        Me.tabEmail.Controls.Add(Me.lblEmailAlg1)
        Me.tabEmail.Controls.Add(Me.Label98)
        Me.tabEmail.Controls.Add(Me.lblEmailAlg2)
        Me.tabEmail.Controls.Add(Me.txtEmailWijzigNamen)
        Me.tabEmail.Controls.Add(Me.lblEmailWijzig4)
        Me.tabEmail.Controls.Add(Me.txtEmailWijzig)
        Me.tabEmail.Controls.Add(Me.lblEmailWijzig3)
        Me.tabEmail.Controls.Add(Me.chkEmailWijzig2)
        Me.tabEmail.Controls.Add(Me.chkEmailWijzig1)
        Me.tabEmail.Controls.Add(Me.lblEmailWijzig1)
        Me.tabEmail.Controls.Add(Me.Label97)
        Me.tabEmail.Controls.Add(Me.lblEmailWijzig2)
        Me.tabEmail.Controls.Add(Me.Label101)
        Me.tabEmail.Location = New System.Drawing.Point(4, 27)
        Me.tabEmail.Name = "tabEmail"
        Me.tabEmail.Size = New System.Drawing.Size(629, 402)
        Me.tabEmail.TabIndex = 6
        Me.tabEmail.Text = "E-mail"
        Me.tabEmail.UseVisualStyleBackColor = True
        '
        'pnlEmailSQLTypeLogin
        '
        Me.pnlEmailSQLTypeLogin.Controls.Add(Me.optEmailSQLTypeLoginSQLServer)
        Me.pnlEmailSQLTypeLogin.Controls.Add(Me.optEmailSQLTypeLoginWindows)
        Me.pnlEmailSQLTypeLogin.Location = New System.Drawing.Point(169, 312)
        Me.pnlEmailSQLTypeLogin.Name = "pnlEmailSQLTypeLogin"
        Me.pnlEmailSQLTypeLogin.Size = New System.Drawing.Size(414, 18)
        Me.pnlEmailSQLTypeLogin.TabIndex = 37
        '
        'optEmailSQLTypeLoginSQLServer
        '
        Me.optEmailSQLTypeLoginSQLServer.AutoSize = True
        Me.optEmailSQLTypeLoginSQLServer.Location = New System.Drawing.Point(172, 1)
        Me.optEmailSQLTypeLoginSQLServer.Name = "optEmailSQLTypeLoginSQLServer"
        Me.optEmailSQLTypeLoginSQLServer.Size = New System.Drawing.Size(151, 17)
        Me.optEmailSQLTypeLoginSQLServer.TabIndex = 1
        Me.optEmailSQLTypeLoginSQLServer.Text = "SQL Server Authentication"
        Me.optEmailSQLTypeLoginSQLServer.UseVisualStyleBackColor = True
        '
        'optEmailSQLTypeLoginWindows
        '
        Me.optEmailSQLTypeLoginWindows.AutoSize = True
        Me.optEmailSQLTypeLoginWindows.Checked = True
        Me.optEmailSQLTypeLoginWindows.Location = New System.Drawing.Point(0, 1)
        Me.optEmailSQLTypeLoginWindows.Name = "optEmailSQLTypeLoginWindows"
        Me.optEmailSQLTypeLoginWindows.Size = New System.Drawing.Size(140, 17)
        Me.optEmailSQLTypeLoginWindows.TabIndex = 0
        Me.optEmailSQLTypeLoginWindows.TabStop = True
        Me.optEmailSQLTypeLoginWindows.Text = "Windows Authentication"
        Me.optEmailSQLTypeLoginWindows.UseVisualStyleBackColor = True
        '
        'lblEmailDatabase7
        '
        Me.lblEmailDatabase7.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailDatabase7.Location = New System.Drawing.Point(3, 363)
        Me.lblEmailDatabase7.Name = "lblEmailDatabase7"
        Me.lblEmailDatabase7.Size = New System.Drawing.Size(157, 17)
        Me.lblEmailDatabase7.TabIndex = 36
        Me.lblEmailDatabase7.Text = "Password:"
        Me.lblEmailDatabase7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtEmailSQLPassword
        '
        Me.txtEmailSQLPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailSQLPassword.Location = New System.Drawing.Point(168, 362)
        Me.txtEmailSQLPassword.Name = "txtEmailSQLPassword"
        Me.txtEmailSQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtEmailSQLPassword.Size = New System.Drawing.Size(416, 20)
        Me.txtEmailSQLPassword.TabIndex = 37
        '
        'lblEmailDatabase6
        '
        Me.lblEmailDatabase6.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailDatabase6.Location = New System.Drawing.Point(3, 337)
        Me.lblEmailDatabase6.Name = "lblEmailDatabase6"
        Me.lblEmailDatabase6.Size = New System.Drawing.Size(157, 17)
        Me.lblEmailDatabase6.TabIndex = 34
        Me.lblEmailDatabase6.Text = "Login:"
        Me.lblEmailDatabase6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtEmailSQLLogin
        '
        Me.txtEmailSQLLogin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailSQLLogin.Location = New System.Drawing.Point(168, 336)
        Me.txtEmailSQLLogin.Name = "txtEmailSQLLogin"
        Me.txtEmailSQLLogin.Size = New System.Drawing.Size(416, 20)
        Me.txtEmailSQLLogin.TabIndex = 35
        '
        'lblEmailDatabase5
        '
        Me.lblEmailDatabase5.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailDatabase5.Location = New System.Drawing.Point(2, 314)
        Me.lblEmailDatabase5.Name = "lblEmailDatabase5"
        Me.lblEmailDatabase5.Size = New System.Drawing.Size(157, 17)
        Me.lblEmailDatabase5.TabIndex = 33
        Me.lblEmailDatabase5.Text = "Methode van inloggen:"
        Me.lblEmailDatabase5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblEmailDatabase4
        '
        Me.lblEmailDatabase4.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailDatabase4.Location = New System.Drawing.Point(3, 289)
        Me.lblEmailDatabase4.Name = "lblEmailDatabase4"
        Me.lblEmailDatabase4.Size = New System.Drawing.Size(157, 17)
        Me.lblEmailDatabase4.TabIndex = 31
        Me.lblEmailDatabase4.Text = "Initial Catalog:"
        Me.lblEmailDatabase4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtEmailSQLDatabase
        '
        Me.txtEmailSQLDatabase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailSQLDatabase.Location = New System.Drawing.Point(168, 288)
        Me.txtEmailSQLDatabase.Name = "txtEmailSQLDatabase"
        Me.txtEmailSQLDatabase.Size = New System.Drawing.Size(416, 20)
        Me.txtEmailSQLDatabase.TabIndex = 32
        '
        'lblEmailDatabase3
        '
        Me.lblEmailDatabase3.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailDatabase3.Location = New System.Drawing.Point(3, 266)
        Me.lblEmailDatabase3.Name = "lblEmailDatabase3"
        Me.lblEmailDatabase3.Size = New System.Drawing.Size(157, 17)
        Me.lblEmailDatabase3.TabIndex = 29
        Me.lblEmailDatabase3.Text = "Data source:"
        Me.lblEmailDatabase3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtEmailSQLServer
        '
        Me.txtEmailSQLServer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailSQLServer.Location = New System.Drawing.Point(168, 265)
        Me.txtEmailSQLServer.Name = "txtEmailSQLServer"
        Me.txtEmailSQLServer.Size = New System.Drawing.Size(416, 20)
        Me.txtEmailSQLServer.TabIndex = 30
        '
        'lblEmailDatabase2
        '
        Me.lblEmailDatabase2.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailDatabase2.Location = New System.Drawing.Point(3, 243)
        Me.lblEmailDatabase2.Name = "lblEmailDatabase2"
        Me.lblEmailDatabase2.Size = New System.Drawing.Size(157, 17)
        Me.lblEmailDatabase2.TabIndex = 26
        Me.lblEmailDatabase2.Text = "Locatie database email.mdb:"
        Me.lblEmailDatabase2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'optTypeDatabaseSQL
        '
        Me.optTypeDatabaseSQL.AutoSize = True
        Me.optTypeDatabaseSQL.Location = New System.Drawing.Point(279, 224)
        Me.optTypeDatabaseSQL.Name = "optTypeDatabaseSQL"
        Me.optTypeDatabaseSQL.Size = New System.Drawing.Size(129, 17)
        Me.optTypeDatabaseSQL.TabIndex = 25
        Me.optTypeDatabaseSQL.Text = "SQL Server Database"
        Me.optTypeDatabaseSQL.UseVisualStyleBackColor = True
        '
        'optTypeDatabaseAccess
        '
        Me.optTypeDatabaseAccess.AutoSize = True
        Me.optTypeDatabaseAccess.Checked = True
        Me.optTypeDatabaseAccess.Location = New System.Drawing.Point(168, 224)
        Me.optTypeDatabaseAccess.Name = "optTypeDatabaseAccess"
        Me.optTypeDatabaseAccess.Size = New System.Drawing.Size(79, 17)
        Me.optTypeDatabaseAccess.TabIndex = 24
        Me.optTypeDatabaseAccess.TabStop = True
        Me.optTypeDatabaseAccess.Text = "MS Access"
        Me.optTypeDatabaseAccess.UseVisualStyleBackColor = True
        '
        'lblEmailDatabase
        '
        Me.lblEmailDatabase.AutoSize = True
        Me.lblEmailDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmailDatabase.Location = New System.Drawing.Point(6, 207)
        Me.lblEmailDatabase.Name = "lblEmailDatabase"
        Me.lblEmailDatabase.Size = New System.Drawing.Size(218, 13)
        Me.lblEmailDatabase.TabIndex = 21
        Me.lblEmailDatabase.Text = "Direct versturen wijzigingsformulieren"
        '
        'btnEmailAlgSelectMap
        '
        Me.btnEmailAlgSelectMap.Location = New System.Drawing.Point(587, 242)
        Me.btnEmailAlgSelectMap.Name = "btnEmailAlgSelectMap"
        Me.btnEmailAlgSelectMap.Size = New System.Drawing.Size(22, 19)
        Me.btnEmailAlgSelectMap.TabIndex = 28
        Me.btnEmailAlgSelectMap.Text = ".."
        Me.btnEmailAlgSelectMap.UseVisualStyleBackColor = True
        '
        'lblEmailDatabase1
        '
        Me.lblEmailDatabase1.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailDatabase1.Location = New System.Drawing.Point(3, 224)
        Me.lblEmailDatabase1.Name = "lblEmailDatabase1"
        Me.lblEmailDatabase1.Size = New System.Drawing.Size(157, 17)
        Me.lblEmailDatabase1.TabIndex = 23
        Me.lblEmailDatabase1.Text = "Type export:"
        Me.lblEmailDatabase1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtEmailAlgMap
        '
        Me.txtEmailAlgMap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailAlgMap.Location = New System.Drawing.Point(168, 242)
        Me.txtEmailAlgMap.Name = "txtEmailAlgMap"
        Me.txtEmailAlgMap.Size = New System.Drawing.Size(416, 20)
        Me.txtEmailAlgMap.TabIndex = 27
        '
        'chkEmailActief
        '
        Me.chkEmailActief.AutoSize = True
        Me.chkEmailActief.Location = New System.Drawing.Point(168, 12)
        Me.chkEmailActief.Name = "chkEmailActief"
        Me.chkEmailActief.Size = New System.Drawing.Size(154, 17)
        Me.chkEmailActief.TabIndex = 0
        Me.chkEmailActief.Text = "Verzenden per e-mail actief"
        Me.chkEmailActief.UseVisualStyleBackColor = True
        '
        'txtEmailAlgAfzNaam
        '
        Me.txtEmailAlgAfzNaam.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailAlgAfzNaam.Location = New System.Drawing.Point(168, 93)
        Me.txtEmailAlgAfzNaam.MaxLength = 255
        Me.txtEmailAlgAfzNaam.Name = "txtEmailAlgAfzNaam"
        Me.txtEmailAlgAfzNaam.Size = New System.Drawing.Size(416, 20)
        Me.txtEmailAlgAfzNaam.TabIndex = 10
        '
        'lblEmailAlg5
        '
        Me.lblEmailAlg5.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailAlg5.Location = New System.Drawing.Point(3, 95)
        Me.lblEmailAlg5.Name = "lblEmailAlg5"
        Me.lblEmailAlg5.Size = New System.Drawing.Size(157, 18)
        Me.lblEmailAlg5.TabIndex = 9
        Me.lblEmailAlg5.Text = "Naam afzender:"
        Me.lblEmailAlg5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtEmailAlgAfzEmail
        '
        Me.txtEmailAlgAfzEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailAlgAfzEmail.Location = New System.Drawing.Point(168, 70)
        Me.txtEmailAlgAfzEmail.MaxLength = 255
        Me.txtEmailAlgAfzEmail.Name = "txtEmailAlgAfzEmail"
        Me.txtEmailAlgAfzEmail.Size = New System.Drawing.Size(416, 20)
        Me.txtEmailAlgAfzEmail.TabIndex = 8
        '
        'lblEmailAlg4
        '
        Me.lblEmailAlg4.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailAlg4.Location = New System.Drawing.Point(3, 72)
        Me.lblEmailAlg4.Name = "lblEmailAlg4"
        Me.lblEmailAlg4.Size = New System.Drawing.Size(157, 18)
        Me.lblEmailAlg4.TabIndex = 7
        Me.lblEmailAlg4.Text = "E-mail adres afzender:"
        Me.lblEmailAlg4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtEmailAlgSMTPPort
        '
        Me.txtEmailAlgSMTPPort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailAlgSMTPPort.Location = New System.Drawing.Point(497, 47)
        Me.txtEmailAlgSMTPPort.MaxLength = 6
        Me.txtEmailAlgSMTPPort.Name = "txtEmailAlgSMTPPort"
        Me.txtEmailAlgSMTPPort.Size = New System.Drawing.Size(87, 20)
        Me.txtEmailAlgSMTPPort.TabIndex = 6
        '
        'txtEmailAlgSMTP
        '
        Me.txtEmailAlgSMTP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailAlgSMTP.Location = New System.Drawing.Point(168, 47)
        Me.txtEmailAlgSMTP.Name = "txtEmailAlgSMTP"
        Me.txtEmailAlgSMTP.Size = New System.Drawing.Size(266, 20)
        Me.txtEmailAlgSMTP.TabIndex = 4
        '
        'lblEmailAlg3
        '
        Me.lblEmailAlg3.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailAlg3.Location = New System.Drawing.Point(334, 49)
        Me.lblEmailAlg3.Name = "lblEmailAlg3"
        Me.lblEmailAlg3.Size = New System.Drawing.Size(157, 18)
        Me.lblEmailAlg3.TabIndex = 5
        Me.lblEmailAlg3.Text = "Poort:"
        Me.lblEmailAlg3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblEmailAlg1
        '
        Me.lblEmailAlg1.AutoSize = True
        Me.lblEmailAlg1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmailAlg1.Location = New System.Drawing.Point(6, 31)
        Me.lblEmailAlg1.Name = "lblEmailAlg1"
        Me.lblEmailAlg1.Size = New System.Drawing.Size(241, 13)
        Me.lblEmailAlg1.TabIndex = 1
        Me.lblEmailAlg1.Text = "Algemene instelling tbv e-mail verzending"
        '
        'Label98
        '
        Me.Label98.BackColor = System.Drawing.Color.Black
        Me.Label98.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label98.Location = New System.Drawing.Point(21, 39)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(600, 1)
        Me.Label98.TabIndex = 2
        '
        'lblEmailAlg2
        '
        Me.lblEmailAlg2.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailAlg2.Location = New System.Drawing.Point(3, 49)
        Me.lblEmailAlg2.Name = "lblEmailAlg2"
        Me.lblEmailAlg2.Size = New System.Drawing.Size(157, 18)
        Me.lblEmailAlg2.TabIndex = 3
        Me.lblEmailAlg2.Text = "SMTP:"
        Me.lblEmailAlg2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtEmailWijzigNamen
        '
        Me.txtEmailWijzigNamen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailWijzigNamen.Location = New System.Drawing.Point(168, 185)
        Me.txtEmailWijzigNamen.MaxLength = 255
        Me.txtEmailWijzigNamen.Name = "txtEmailWijzigNamen"
        Me.txtEmailWijzigNamen.Size = New System.Drawing.Size(416, 20)
        Me.txtEmailWijzigNamen.TabIndex = 20
        '
        'lblEmailWijzig4
        '
        Me.lblEmailWijzig4.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailWijzig4.Location = New System.Drawing.Point(3, 187)
        Me.lblEmailWijzig4.Name = "lblEmailWijzig4"
        Me.lblEmailWijzig4.Size = New System.Drawing.Size(157, 18)
        Me.lblEmailWijzig4.TabIndex = 19
        Me.lblEmailWijzig4.Text = "Verzenden aan:"
        Me.lblEmailWijzig4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtEmailWijzig
        '
        Me.txtEmailWijzig.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailWijzig.Location = New System.Drawing.Point(168, 162)
        Me.txtEmailWijzig.MaxLength = 255
        Me.txtEmailWijzig.Name = "txtEmailWijzig"
        Me.txtEmailWijzig.Size = New System.Drawing.Size(416, 20)
        Me.txtEmailWijzig.TabIndex = 18
        '
        'lblEmailWijzig3
        '
        Me.lblEmailWijzig3.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailWijzig3.Location = New System.Drawing.Point(3, 164)
        Me.lblEmailWijzig3.Name = "lblEmailWijzig3"
        Me.lblEmailWijzig3.Size = New System.Drawing.Size(157, 18)
        Me.lblEmailWijzig3.TabIndex = 17
        Me.lblEmailWijzig3.Text = "Verzenden aan:"
        Me.lblEmailWijzig3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkEmailWijzig2
        '
        Me.chkEmailWijzig2.AutoSize = True
        Me.chkEmailWijzig2.Location = New System.Drawing.Point(168, 144)
        Me.chkEmailWijzig2.Name = "chkEmailWijzig2"
        Me.chkEmailWijzig2.Size = New System.Drawing.Size(241, 17)
        Me.chkEmailWijzig2.TabIndex = 16
        Me.chkEmailWijzig2.Text = "Verwijderen wijzigingsformulieren na versturen"
        Me.chkEmailWijzig2.UseVisualStyleBackColor = True
        '
        'chkEmailWijzig1
        '
        Me.chkEmailWijzig1.AutoSize = True
        Me.chkEmailWijzig1.Location = New System.Drawing.Point(168, 129)
        Me.chkEmailWijzig1.Name = "chkEmailWijzig1"
        Me.chkEmailWijzig1.Size = New System.Drawing.Size(370, 17)
        Me.chkEmailWijzig1.TabIndex = 15
        Me.chkEmailWijzig1.Text = "Wijzigingsformulieren direct versturen naar e-mail ontvanger na ontvangst"
        Me.chkEmailWijzig1.UseVisualStyleBackColor = True
        '
        'lblEmailWijzig1
        '
        Me.lblEmailWijzig1.AutoSize = True
        Me.lblEmailWijzig1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmailWijzig1.Location = New System.Drawing.Point(6, 116)
        Me.lblEmailWijzig1.Name = "lblEmailWijzig1"
        Me.lblEmailWijzig1.Size = New System.Drawing.Size(218, 13)
        Me.lblEmailWijzig1.TabIndex = 11
        Me.lblEmailWijzig1.Text = "Direct versturen wijzigingsformulieren"
        '
        'Label97
        '
        Me.Label97.BackColor = System.Drawing.Color.Black
        Me.Label97.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.Location = New System.Drawing.Point(21, 124)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(600, 1)
        Me.Label97.TabIndex = 7
        '
        'lblEmailWijzig2
        '
        Me.lblEmailWijzig2.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailWijzig2.Location = New System.Drawing.Point(3, 130)
        Me.lblEmailWijzig2.Name = "lblEmailWijzig2"
        Me.lblEmailWijzig2.Size = New System.Drawing.Size(157, 18)
        Me.lblEmailWijzig2.TabIndex = 14
        Me.lblEmailWijzig2.Text = "Opties:"
        Me.lblEmailWijzig2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label101
        '
        Me.Label101.BackColor = System.Drawing.Color.Black
        Me.Label101.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label101.Location = New System.Drawing.Point(21, 215)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(600, 1)
        Me.Label101.TabIndex = 22
        '
        'tabCredo
        '
        Me.tabCredo.Controls.Add(Me.txtPathHotspotEditorConfig)
        Me.tabCredo.Controls.Add(Me.lblCredo8)
        Me.tabCredo.Controls.Add(Me.btnBrowseHotspotEditorConfig)
        Me.tabCredo.Controls.Add(Me.txtPathHotspotEditor)
        Me.tabCredo.Controls.Add(Me.lblCredo7)
        Me.tabCredo.Controls.Add(Me.btnBrowseHotspotEditor)
        Me.tabCredo.Controls.Add(Me.lblCredo6)
        Me.tabCredo.Controls.Add(Me.lblCredo4)
        Me.tabCredo.Controls.Add(Me.Label108)
        Me.tabCredo.Controls.Add(Me.txtMaxMb)
        Me.tabCredo.Controls.Add(Me.lblCredo5)
        Me.tabCredo.Controls.Add(Me.chkCredo1)
        Me.tabCredo.Controls.Add(Me.UpDownCredo1)
        Me.tabCredo.Controls.Add(Me.lblCredo3)
        Me.tabCredo.Controls.Add(Me.Label104)
        Me.tabCredo.Controls.Add(Me.txtPathCredo)
        Me.tabCredo.Controls.Add(Me.lblCredo2)
        Me.tabCredo.Controls.Add(Me.lblCredo1)
        Me.tabCredo.Controls.Add(Me.Label105)
        Me.tabCredo.Controls.Add(Me.btnBrowseCredoData)
        Me.tabCredo.Location = New System.Drawing.Point(4, 27)
        Me.tabCredo.Name = "tabCredo"
        Me.tabCredo.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCredo.Size = New System.Drawing.Size(629, 402)
        Me.tabCredo.TabIndex = 8
        Me.tabCredo.Text = "Credo/LIS"
        Me.tabCredo.UseVisualStyleBackColor = True
        '
        'txtPathHotspotEditorConfig
        '
        Me.txtPathHotspotEditorConfig.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPathHotspotEditorConfig.Location = New System.Drawing.Point(170, 76)
        Me.txtPathHotspotEditorConfig.Name = "txtPathHotspotEditorConfig"
        Me.txtPathHotspotEditorConfig.Size = New System.Drawing.Size(416, 20)
        Me.txtPathHotspotEditorConfig.TabIndex = 9
        '
        'lblCredo8
        '
        Me.lblCredo8.BackColor = System.Drawing.Color.Transparent
        Me.lblCredo8.Location = New System.Drawing.Point(0, 78)
        Me.lblCredo8.Name = "lblCredo8"
        Me.lblCredo8.Size = New System.Drawing.Size(164, 20)
        Me.lblCredo8.TabIndex = 8
        Me.lblCredo8.Text = "Configuratiemap HotspotEditor:"
        Me.lblCredo8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnBrowseHotspotEditorConfig
        '
        Me.btnBrowseHotspotEditorConfig.Location = New System.Drawing.Point(592, 76)
        Me.btnBrowseHotspotEditorConfig.Name = "btnBrowseHotspotEditorConfig"
        Me.btnBrowseHotspotEditorConfig.Size = New System.Drawing.Size(22, 22)
        Me.btnBrowseHotspotEditorConfig.TabIndex = 10
        Me.btnBrowseHotspotEditorConfig.Text = ".."
        Me.btnBrowseHotspotEditorConfig.UseVisualStyleBackColor = True
        '
        'txtPathHotspotEditor
        '
        Me.txtPathHotspotEditor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPathHotspotEditor.Location = New System.Drawing.Point(170, 50)
        Me.txtPathHotspotEditor.Name = "txtPathHotspotEditor"
        Me.txtPathHotspotEditor.Size = New System.Drawing.Size(416, 20)
        Me.txtPathHotspotEditor.TabIndex = 6
        '
        'lblCredo7
        '
        Me.lblCredo7.BackColor = System.Drawing.Color.Transparent
        Me.lblCredo7.Location = New System.Drawing.Point(7, 52)
        Me.lblCredo7.Name = "lblCredo7"
        Me.lblCredo7.Size = New System.Drawing.Size(157, 20)
        Me.lblCredo7.TabIndex = 5
        Me.lblCredo7.Text = "Locatie HotspotEditor.exe:"
        Me.lblCredo7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnBrowseHotspotEditor
        '
        Me.btnBrowseHotspotEditor.Location = New System.Drawing.Point(592, 50)
        Me.btnBrowseHotspotEditor.Name = "btnBrowseHotspotEditor"
        Me.btnBrowseHotspotEditor.Size = New System.Drawing.Size(22, 22)
        Me.btnBrowseHotspotEditor.TabIndex = 7
        Me.btnBrowseHotspotEditor.Text = ".."
        Me.btnBrowseHotspotEditor.UseVisualStyleBackColor = True
        '
        'lblCredo6
        '
        Me.lblCredo6.BackColor = System.Drawing.Color.Transparent
        Me.lblCredo6.Location = New System.Drawing.Point(219, 214)
        Me.lblCredo6.Name = "lblCredo6"
        Me.lblCredo6.Size = New System.Drawing.Size(162, 20)
        Me.lblCredo6.TabIndex = 19
        Me.lblCredo6.Text = "kB"
        Me.lblCredo6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCredo4
        '
        Me.lblCredo4.AutoSize = True
        Me.lblCredo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCredo4.Location = New System.Drawing.Point(6, 191)
        Me.lblCredo4.Name = "lblCredo4"
        Me.lblCredo4.Size = New System.Drawing.Size(269, 13)
        Me.lblCredo4.TabIndex = 15
        Me.lblCredo4.Text = "Uitwisseling grafische ondergronden naar PPC"
        '
        'Label108
        '
        Me.Label108.BackColor = System.Drawing.Color.Black
        Me.Label108.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label108.Location = New System.Drawing.Point(16, 199)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(600, 1)
        Me.Label108.TabIndex = 16
        '
        'txtMaxMb
        '
        Me.txtMaxMb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMaxMb.Location = New System.Drawing.Point(168, 214)
        Me.txtMaxMb.Name = "txtMaxMb"
        Me.txtMaxMb.Size = New System.Drawing.Size(45, 20)
        Me.txtMaxMb.TabIndex = 18
        '
        'lblCredo5
        '
        Me.lblCredo5.BackColor = System.Drawing.Color.Transparent
        Me.lblCredo5.Location = New System.Drawing.Point(2, 214)
        Me.lblCredo5.Name = "lblCredo5"
        Me.lblCredo5.Size = New System.Drawing.Size(162, 20)
        Me.lblCredo5.TabIndex = 17
        Me.lblCredo5.Text = "Maximaal formaat afbeeldingen:"
        Me.lblCredo5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkCredo1
        '
        Me.chkCredo1.Location = New System.Drawing.Point(170, 124)
        Me.chkCredo1.Name = "chkCredo1"
        Me.chkCredo1.Size = New System.Drawing.Size(416, 30)
        Me.chkCredo1.TabIndex = 13
        Me.chkCredo1.Text = "Aanvullende informatie Credo Equipment toevoegen aan informatiescherm volgnummer:"
        Me.chkCredo1.UseVisualStyleBackColor = True
        '
        'UpDownCredo1
        '
        Me.UpDownCredo1.Location = New System.Drawing.Point(202, 155)
        Me.UpDownCredo1.Name = "UpDownCredo1"
        Me.UpDownCredo1.Size = New System.Drawing.Size(45, 20)
        Me.UpDownCredo1.TabIndex = 14
        '
        'lblCredo3
        '
        Me.lblCredo3.AutoSize = True
        Me.lblCredo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCredo3.Location = New System.Drawing.Point(6, 107)
        Me.lblCredo3.Name = "lblCredo3"
        Me.lblCredo3.Size = New System.Drawing.Size(229, 13)
        Me.lblCredo3.TabIndex = 11
        Me.lblCredo3.Text = "Opmaak aanvulling inspectie informatie"
        '
        'Label104
        '
        Me.Label104.BackColor = System.Drawing.Color.Black
        Me.Label104.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.Location = New System.Drawing.Point(16, 115)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(600, 1)
        Me.Label104.TabIndex = 12
        '
        'txtPathCredo
        '
        Me.txtPathCredo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPathCredo.Location = New System.Drawing.Point(170, 24)
        Me.txtPathCredo.Name = "txtPathCredo"
        Me.txtPathCredo.Size = New System.Drawing.Size(416, 20)
        Me.txtPathCredo.TabIndex = 3
        '
        'lblCredo2
        '
        Me.lblCredo2.BackColor = System.Drawing.Color.Transparent
        Me.lblCredo2.Location = New System.Drawing.Point(7, 26)
        Me.lblCredo2.Name = "lblCredo2"
        Me.lblCredo2.Size = New System.Drawing.Size(157, 20)
        Me.lblCredo2.TabIndex = 2
        Me.lblCredo2.Text = "Locatie CED bestanden:"
        Me.lblCredo2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCredo1
        '
        Me.lblCredo1.AutoSize = True
        Me.lblCredo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCredo1.Location = New System.Drawing.Point(6, 8)
        Me.lblCredo1.Name = "lblCredo1"
        Me.lblCredo1.Size = New System.Drawing.Size(266, 13)
        Me.lblCredo1.TabIndex = 0
        Me.lblCredo1.Text = "Locatie map Credo Equipment Databestanden"
        '
        'Label105
        '
        Me.Label105.BackColor = System.Drawing.Color.Black
        Me.Label105.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label105.Location = New System.Drawing.Point(16, 16)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(600, 1)
        Me.Label105.TabIndex = 1
        '
        'btnBrowseCredoData
        '
        Me.btnBrowseCredoData.Location = New System.Drawing.Point(592, 24)
        Me.btnBrowseCredoData.Name = "btnBrowseCredoData"
        Me.btnBrowseCredoData.Size = New System.Drawing.Size(22, 22)
        Me.btnBrowseCredoData.TabIndex = 4
        Me.btnBrowseCredoData.Text = ".."
        Me.btnBrowseCredoData.UseVisualStyleBackColor = True
        '
        'tabXMLSyrilin
        '
        Me.tabXMLSyrilin.Controls.Add(Me.txtXMLSyrilinEmailVerzendenAan)
        Me.tabXMLSyrilin.Controls.Add(Me.lblXMLSyrilinVerzendenAan)
        Me.tabXMLSyrilin.Controls.Add(Me.lblXMLSyrilin2)
        Me.tabXMLSyrilin.Controls.Add(Me.Label113)
        Me.tabXMLSyrilin.Controls.Add(Me.txtXMLSyrilinImportBackup)
        Me.tabXMLSyrilin.Controls.Add(Me.lblXMLSyrilinImportBackup)
        Me.tabXMLSyrilin.Controls.Add(Me.btnBrowseXMLSyrilinImportBackup)
        Me.tabXMLSyrilin.Controls.Add(Me.txtXMLSyrilinExport)
        Me.tabXMLSyrilin.Controls.Add(Me.lblXMLSyrilinExport)
        Me.tabXMLSyrilin.Controls.Add(Me.btnBrowseXMLSyrilinExport)
        Me.tabXMLSyrilin.Controls.Add(Me.txtXMLSyrilinImport)
        Me.tabXMLSyrilin.Controls.Add(Me.lblXMLSyrilinImport)
        Me.tabXMLSyrilin.Controls.Add(Me.lblXMLSyrilin)
        Me.tabXMLSyrilin.Controls.Add(Me.Label112)
        Me.tabXMLSyrilin.Controls.Add(Me.btnBrowseXMLSyrilinImport)
        Me.tabXMLSyrilin.Location = New System.Drawing.Point(4, 27)
        Me.tabXMLSyrilin.Name = "tabXMLSyrilin"
        Me.tabXMLSyrilin.Padding = New System.Windows.Forms.Padding(3)
        Me.tabXMLSyrilin.Size = New System.Drawing.Size(629, 402)
        Me.tabXMLSyrilin.TabIndex = 9
        Me.tabXMLSyrilin.Text = "Im/Export Syrilin"
        Me.tabXMLSyrilin.UseVisualStyleBackColor = True
        '
        'txtXMLSyrilinEmailVerzendenAan
        '
        Me.txtXMLSyrilinEmailVerzendenAan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtXMLSyrilinEmailVerzendenAan.Location = New System.Drawing.Point(168, 129)
        Me.txtXMLSyrilinEmailVerzendenAan.MaxLength = 255
        Me.txtXMLSyrilinEmailVerzendenAan.Name = "txtXMLSyrilinEmailVerzendenAan"
        Me.txtXMLSyrilinEmailVerzendenAan.Size = New System.Drawing.Size(416, 20)
        Me.txtXMLSyrilinEmailVerzendenAan.TabIndex = 20
        '
        'lblXMLSyrilinVerzendenAan
        '
        Me.lblXMLSyrilinVerzendenAan.BackColor = System.Drawing.Color.Transparent
        Me.lblXMLSyrilinVerzendenAan.Location = New System.Drawing.Point(5, 131)
        Me.lblXMLSyrilinVerzendenAan.Name = "lblXMLSyrilinVerzendenAan"
        Me.lblXMLSyrilinVerzendenAan.Size = New System.Drawing.Size(157, 18)
        Me.lblXMLSyrilinVerzendenAan.TabIndex = 25
        Me.lblXMLSyrilinVerzendenAan.Text = "Verzenden aan:"
        Me.lblXMLSyrilinVerzendenAan.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblXMLSyrilin2
        '
        Me.lblXMLSyrilin2.AutoSize = True
        Me.lblXMLSyrilin2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXMLSyrilin2.Location = New System.Drawing.Point(6, 113)
        Me.lblXMLSyrilin2.Name = "lblXMLSyrilin2"
        Me.lblXMLSyrilin2.Size = New System.Drawing.Size(182, 13)
        Me.lblXMLSyrilin2.TabIndex = 23
        Me.lblXMLSyrilin2.Text = "Email verzenden aan bij fouten"
        '
        'Label113
        '
        Me.Label113.BackColor = System.Drawing.Color.Black
        Me.Label113.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.Location = New System.Drawing.Point(16, 121)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(600, 1)
        Me.Label113.TabIndex = 24
        '
        'txtXMLSyrilinImportBackup
        '
        Me.txtXMLSyrilinImportBackup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtXMLSyrilinImportBackup.Location = New System.Drawing.Point(170, 50)
        Me.txtXMLSyrilinImportBackup.Name = "txtXMLSyrilinImportBackup"
        Me.txtXMLSyrilinImportBackup.Size = New System.Drawing.Size(416, 20)
        Me.txtXMLSyrilinImportBackup.TabIndex = 17
        '
        'lblXMLSyrilinImportBackup
        '
        Me.lblXMLSyrilinImportBackup.BackColor = System.Drawing.Color.Transparent
        Me.lblXMLSyrilinImportBackup.Location = New System.Drawing.Point(7, 44)
        Me.lblXMLSyrilinImportBackup.Name = "lblXMLSyrilinImportBackup"
        Me.lblXMLSyrilinImportBackup.Size = New System.Drawing.Size(157, 29)
        Me.lblXMLSyrilinImportBackup.TabIndex = 16
        Me.lblXMLSyrilinImportBackup.Text = "Locatie backup verwerkte importbestanden:"
        Me.lblXMLSyrilinImportBackup.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnBrowseXMLSyrilinImportBackup
        '
        Me.btnBrowseXMLSyrilinImportBackup.Location = New System.Drawing.Point(592, 50)
        Me.btnBrowseXMLSyrilinImportBackup.Name = "btnBrowseXMLSyrilinImportBackup"
        Me.btnBrowseXMLSyrilinImportBackup.Size = New System.Drawing.Size(22, 22)
        Me.btnBrowseXMLSyrilinImportBackup.TabIndex = 18
        Me.btnBrowseXMLSyrilinImportBackup.Text = ".."
        Me.btnBrowseXMLSyrilinImportBackup.UseVisualStyleBackColor = True
        '
        'txtXMLSyrilinExport
        '
        Me.txtXMLSyrilinExport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtXMLSyrilinExport.Location = New System.Drawing.Point(170, 76)
        Me.txtXMLSyrilinExport.Name = "txtXMLSyrilinExport"
        Me.txtXMLSyrilinExport.Size = New System.Drawing.Size(416, 20)
        Me.txtXMLSyrilinExport.TabIndex = 14
        '
        'lblXMLSyrilinExport
        '
        Me.lblXMLSyrilinExport.BackColor = System.Drawing.Color.Transparent
        Me.lblXMLSyrilinExport.Location = New System.Drawing.Point(7, 78)
        Me.lblXMLSyrilinExport.Name = "lblXMLSyrilinExport"
        Me.lblXMLSyrilinExport.Size = New System.Drawing.Size(157, 20)
        Me.lblXMLSyrilinExport.TabIndex = 13
        Me.lblXMLSyrilinExport.Text = "Locatie export XML Syrilin:"
        Me.lblXMLSyrilinExport.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnBrowseXMLSyrilinExport
        '
        Me.btnBrowseXMLSyrilinExport.Location = New System.Drawing.Point(592, 76)
        Me.btnBrowseXMLSyrilinExport.Name = "btnBrowseXMLSyrilinExport"
        Me.btnBrowseXMLSyrilinExport.Size = New System.Drawing.Size(22, 22)
        Me.btnBrowseXMLSyrilinExport.TabIndex = 15
        Me.btnBrowseXMLSyrilinExport.Text = ".."
        Me.btnBrowseXMLSyrilinExport.UseVisualStyleBackColor = True
        '
        'txtXMLSyrilinImport
        '
        Me.txtXMLSyrilinImport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtXMLSyrilinImport.Location = New System.Drawing.Point(170, 24)
        Me.txtXMLSyrilinImport.Name = "txtXMLSyrilinImport"
        Me.txtXMLSyrilinImport.Size = New System.Drawing.Size(416, 20)
        Me.txtXMLSyrilinImport.TabIndex = 11
        '
        'lblXMLSyrilinImport
        '
        Me.lblXMLSyrilinImport.BackColor = System.Drawing.Color.Transparent
        Me.lblXMLSyrilinImport.Location = New System.Drawing.Point(7, 26)
        Me.lblXMLSyrilinImport.Name = "lblXMLSyrilinImport"
        Me.lblXMLSyrilinImport.Size = New System.Drawing.Size(157, 20)
        Me.lblXMLSyrilinImport.TabIndex = 10
        Me.lblXMLSyrilinImport.Text = "Locatie import XML Syrilin:"
        Me.lblXMLSyrilinImport.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblXMLSyrilin
        '
        Me.lblXMLSyrilin.AutoSize = True
        Me.lblXMLSyrilin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXMLSyrilin.Location = New System.Drawing.Point(6, 8)
        Me.lblXMLSyrilin.Name = "lblXMLSyrilin"
        Me.lblXMLSyrilin.Size = New System.Drawing.Size(330, 13)
        Me.lblXMLSyrilin.TabIndex = 8
        Me.lblXMLSyrilin.Text = "Locatie mappen voor import/export XML bestanden Syrilin"
        '
        'Label112
        '
        Me.Label112.BackColor = System.Drawing.Color.Black
        Me.Label112.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.Location = New System.Drawing.Point(16, 16)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(600, 1)
        Me.Label112.TabIndex = 9
        '
        'btnBrowseXMLSyrilinImport
        '
        Me.btnBrowseXMLSyrilinImport.Location = New System.Drawing.Point(592, 24)
        Me.btnBrowseXMLSyrilinImport.Name = "btnBrowseXMLSyrilinImport"
        Me.btnBrowseXMLSyrilinImport.Size = New System.Drawing.Size(22, 22)
        Me.btnBrowseXMLSyrilinImport.TabIndex = 12
        Me.btnBrowseXMLSyrilinImport.Text = ".."
        Me.btnBrowseXMLSyrilinImport.UseVisualStyleBackColor = True
        '
        'frmInspecteurs
        '
        Me.frmInspecteurs.BackColor = System.Drawing.SystemColors.ControlDark
        Me.frmInspecteurs.Controls.Add(Me.lblInspecteur12)
        Me.frmInspecteurs.Controls.Add(Me.txtInsp10)
        Me.frmInspecteurs.Controls.Add(Me.lblInspecteursDefModus)
        Me.frmInspecteurs.Controls.Add(Me.chkInspecteur3)
        Me.frmInspecteurs.Controls.Add(Me.chkInspecteur2)
        Me.frmInspecteurs.Controls.Add(Me.chkInspecteur1)
        Me.frmInspecteurs.Controls.Add(Me.lblInspecteur11)
        Me.frmInspecteurs.Controls.Add(Me.txtInsp9)
        Me.frmInspecteurs.Controls.Add(Me.txtInsp6)
        Me.frmInspecteurs.Controls.Add(Me.lblInspecteur9)
        Me.frmInspecteurs.Controls.Add(Me.txtInsp8)
        Me.frmInspecteurs.Controls.Add(Me.lblInspecteur8)
        Me.frmInspecteurs.Controls.Add(Me.txtInsp7)
        Me.frmInspecteurs.Controls.Add(Me.lblInspecteur6)
        Me.frmInspecteurs.Controls.Add(Me.txtInsp5)
        Me.frmInspecteurs.Controls.Add(Me.lblInspecteur5)
        Me.frmInspecteurs.Controls.Add(Me.txtInsp4)
        Me.frmInspecteurs.Controls.Add(Me.lblInspecteur4)
        Me.frmInspecteurs.Controls.Add(Me.txtInsp3)
        Me.frmInspecteurs.Controls.Add(Me.lblInspecteur3)
        Me.frmInspecteurs.Controls.Add(Me.txtInsp2)
        Me.frmInspecteurs.Controls.Add(Me.btnInspecteurSubQuit)
        Me.frmInspecteurs.Controls.Add(Me.btnInspecteurSubOK)
        Me.frmInspecteurs.Controls.Add(Me.lblInspecteur1)
        Me.frmInspecteurs.Controls.Add(Me.lblInspecteur2)
        Me.frmInspecteurs.Controls.Add(Me.txtInsp1)
        Me.frmInspecteurs.Controls.Add(Me.Label29)
        Me.frmInspecteurs.Controls.Add(Me.lblInspecteur7)
        Me.frmInspecteurs.Controls.Add(Me.lblInspecteur10)
        Me.frmInspecteurs.Location = New System.Drawing.Point(19, 491)
        Me.frmInspecteurs.Name = "frmInspecteurs"
        Me.frmInspecteurs.Size = New System.Drawing.Size(526, 302)
        Me.frmInspecteurs.TabIndex = 37
        '
        'lblInspecteur12
        '
        Me.lblInspecteur12.BackColor = System.Drawing.Color.Transparent
        Me.lblInspecteur12.Location = New System.Drawing.Point(3, 208)
        Me.lblInspecteur12.Name = "lblInspecteur12"
        Me.lblInspecteur12.Size = New System.Drawing.Size(148, 18)
        Me.lblInspecteur12.TabIndex = 71
        Me.lblInspecteur12.Text = "Wachtwoord:"
        Me.lblInspecteur12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtInsp10
        '
        Me.txtInsp10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInsp10.Location = New System.Drawing.Point(157, 206)
        Me.txtInsp10.Name = "txtInsp10"
        Me.txtInsp10.Size = New System.Drawing.Size(255, 20)
        Me.txtInsp10.TabIndex = 72
        '
        'lblInspecteursDefModus
        '
        Me.lblInspecteursDefModus.AutoSize = True
        Me.lblInspecteursDefModus.Location = New System.Drawing.Point(315, 240)
        Me.lblInspecteursDefModus.Name = "lblInspecteursDefModus"
        Me.lblInspecteursDefModus.Size = New System.Drawing.Size(45, 13)
        Me.lblInspecteursDefModus.TabIndex = 61
        Me.lblInspecteursDefModus.Text = "Label31"
        Me.lblInspecteursDefModus.Visible = False
        '
        'chkInspecteur3
        '
        Me.chkInspecteur3.AutoSize = True
        Me.chkInspecteur3.Location = New System.Drawing.Point(157, 270)
        Me.chkInspecteur3.Name = "chkInspecteur3"
        Me.chkInspecteur3.Size = New System.Drawing.Size(93, 17)
        Me.chkInspecteur3.TabIndex = 60
        Me.chkInspecteur3.Text = "Asbest SC540"
        Me.chkInspecteur3.UseVisualStyleBackColor = True
        '
        'chkInspecteur2
        '
        Me.chkInspecteur2.AutoSize = True
        Me.chkInspecteur2.Location = New System.Drawing.Point(157, 250)
        Me.chkInspecteur2.Name = "chkInspecteur2"
        Me.chkInspecteur2.Size = New System.Drawing.Size(87, 17)
        Me.chkInspecteur2.TabIndex = 59
        Me.chkInspecteur2.Text = "BST CE Plus"
        Me.chkInspecteur2.UseVisualStyleBackColor = True
        '
        'chkInspecteur1
        '
        Me.chkInspecteur1.AutoSize = True
        Me.chkInspecteur1.Location = New System.Drawing.Point(157, 230)
        Me.chkInspecteur1.Name = "chkInspecteur1"
        Me.chkInspecteur1.Size = New System.Drawing.Size(84, 17)
        Me.chkInspecteur1.TabIndex = 58
        Me.chkInspecteur1.Text = "Pocket LRS"
        Me.chkInspecteur1.UseVisualStyleBackColor = True
        '
        'lblInspecteur11
        '
        Me.lblInspecteur11.BackColor = System.Drawing.Color.Transparent
        Me.lblInspecteur11.Location = New System.Drawing.Point(3, 229)
        Me.lblInspecteur11.Name = "lblInspecteur11"
        Me.lblInspecteur11.Size = New System.Drawing.Size(148, 18)
        Me.lblInspecteur11.TabIndex = 57
        Me.lblInspecteur11.Text = "Geauthoriseerd:"
        Me.lblInspecteur11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtInsp9
        '
        Me.txtInsp9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInsp9.Location = New System.Drawing.Point(303, 183)
        Me.txtInsp9.Name = "txtInsp9"
        Me.txtInsp9.Size = New System.Drawing.Size(109, 20)
        Me.txtInsp9.TabIndex = 56
        '
        'txtInsp6
        '
        Me.txtInsp6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInsp6.Location = New System.Drawing.Point(303, 132)
        Me.txtInsp6.Name = "txtInsp6"
        Me.txtInsp6.Size = New System.Drawing.Size(109, 20)
        Me.txtInsp6.TabIndex = 50
        '
        'lblInspecteur9
        '
        Me.lblInspecteur9.BackColor = System.Drawing.Color.Transparent
        Me.lblInspecteur9.Location = New System.Drawing.Point(3, 185)
        Me.lblInspecteur9.Name = "lblInspecteur9"
        Me.lblInspecteur9.Size = New System.Drawing.Size(148, 18)
        Me.lblInspecteur9.TabIndex = 53
        Me.lblInspecteur9.Text = "Telefoon:"
        Me.lblInspecteur9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtInsp8
        '
        Me.txtInsp8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInsp8.Location = New System.Drawing.Point(157, 183)
        Me.txtInsp8.Name = "txtInsp8"
        Me.txtInsp8.Size = New System.Drawing.Size(109, 20)
        Me.txtInsp8.TabIndex = 54
        '
        'lblInspecteur8
        '
        Me.lblInspecteur8.BackColor = System.Drawing.Color.Transparent
        Me.lblInspecteur8.Location = New System.Drawing.Point(3, 159)
        Me.lblInspecteur8.Name = "lblInspecteur8"
        Me.lblInspecteur8.Size = New System.Drawing.Size(148, 18)
        Me.lblInspecteur8.TabIndex = 51
        Me.lblInspecteur8.Text = "E-mail adres:"
        Me.lblInspecteur8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtInsp7
        '
        Me.txtInsp7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInsp7.Location = New System.Drawing.Point(157, 157)
        Me.txtInsp7.Name = "txtInsp7"
        Me.txtInsp7.Size = New System.Drawing.Size(255, 20)
        Me.txtInsp7.TabIndex = 52
        '
        'lblInspecteur6
        '
        Me.lblInspecteur6.BackColor = System.Drawing.Color.Transparent
        Me.lblInspecteur6.Location = New System.Drawing.Point(3, 134)
        Me.lblInspecteur6.Name = "lblInspecteur6"
        Me.lblInspecteur6.Size = New System.Drawing.Size(148, 18)
        Me.lblInspecteur6.TabIndex = 47
        Me.lblInspecteur6.Text = "Postcode:"
        Me.lblInspecteur6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtInsp5
        '
        Me.txtInsp5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInsp5.Location = New System.Drawing.Point(157, 132)
        Me.txtInsp5.Name = "txtInsp5"
        Me.txtInsp5.Size = New System.Drawing.Size(109, 20)
        Me.txtInsp5.TabIndex = 48
        '
        'lblInspecteur5
        '
        Me.lblInspecteur5.BackColor = System.Drawing.Color.Transparent
        Me.lblInspecteur5.Location = New System.Drawing.Point(3, 108)
        Me.lblInspecteur5.Name = "lblInspecteur5"
        Me.lblInspecteur5.Size = New System.Drawing.Size(148, 18)
        Me.lblInspecteur5.TabIndex = 45
        Me.lblInspecteur5.Text = "Adres:"
        Me.lblInspecteur5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
    End Sub

End Class
