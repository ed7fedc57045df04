Partial Class Configuratie
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponentPart2()

        TabPage1.Controls.Add(Me.txtDataSend)
        TabPage1.Controls.Add(Me.Label15)
        TabPage1.Controls.Add(Me.Label11)
        TabPage1.Controls.Add(Me.Label14)
        TabPage1.Controls.Add(Me.btnBrowseWijzigingbestanden)
        TabPage1.Controls.Add(Me.Line1)
        TabPage1.Controls.Add(Me.Label69)
        TabPage1.Controls.Add(Me.txtDirWijzigingen)
        TabPage1.Controls.Add(Me.btnBrowseCfgLRS)
        TabPage1.Controls.Add(Me.Label31)
        TabPage1.Controls.Add(Me.btnBrowseDataSend)
        TabPage1.Controls.Add(Me.txtConfigLRS)
        TabPage1.Controls.Add(Me.txtDataReceive)
        TabPage1.Controls.Add(Me.btnBrowseLogbestanden)
        TabPage1.Controls.Add(Me.Label19)
        TabPage1.Controls.Add(Me.btnBrowseReceived)
        TabPage1.Controls.Add(Me.txtLogbestanden)
        TabPage1.Location = New System.Drawing.Point(4, 22)
        TabPage1.Name = "TabPage1"
        TabPage1.Padding = New System.Windows.Forms.Padding(3)
        TabPage1.Size = New System.Drawing.Size(621, 367)
        TabPage1.TabIndex = 0
        TabPage1.Text = "Algemeen"
        TabPage1.UseVisualStyleBackColor = True
        '
        'optUpdateGeenControleService
        '
        Me.optUpdateGeenControleService.AutoSize = True
        Me.optUpdateGeenControleService.Location = New System.Drawing.Point(169, 314)
        Me.optUpdateGeenControleService.Name = "optUpdateGeenControleService"
        Me.optUpdateGeenControleService.Size = New System.Drawing.Size(274, 17)
        Me.optUpdateGeenControleService.TabIndex = 57
        Me.optUpdateGeenControleService.Text = "Geen controle op beschikbaarheid internet uitvoeren"
        Me.optUpdateGeenControleService.UseVisualStyleBackColor = True
        '
        'txtUpdatesLocaleBron
        '
        Me.txtUpdatesLocaleBron.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUpdatesLocaleBron.Location = New System.Drawing.Point(169, 288)
        Me.txtUpdatesLocaleBron.Name = "txtUpdatesLocaleBron"
        Me.txtUpdatesLocaleBron.Size = New System.Drawing.Size(416, 20)
        Me.txtUpdatesLocaleBron.TabIndex = 55
        '
        'lblUpdatesLocaleBron
        '
        Me.lblUpdatesLocaleBron.BackColor = System.Drawing.Color.Transparent
        Me.lblUpdatesLocaleBron.Location = New System.Drawing.Point(6, 290)
        Me.lblUpdatesLocaleBron.Name = "lblUpdatesLocaleBron"
        Me.lblUpdatesLocaleBron.Size = New System.Drawing.Size(157, 20)
        Me.lblUpdatesLocaleBron.TabIndex = 54
        Me.lblUpdatesLocaleBron.Text = "Locale bron voor updates:"
        Me.lblUpdatesLocaleBron.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblUpdatesHead
        '
        Me.lblUpdatesHead.AutoSize = True
        Me.lblUpdatesHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdatesHead.Location = New System.Drawing.Point(5, 272)
        Me.lblUpdatesHead.Name = "lblUpdatesHead"
        Me.lblUpdatesHead.Size = New System.Drawing.Size(222, 13)
        Me.lblUpdatesHead.TabIndex = 53
        Me.lblUpdatesHead.Text = "Verspreiden update voor veldsoftware"
        '
        'Label110
        '
        Me.Label110.BackColor = System.Drawing.Color.Black
        Me.Label110.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.Location = New System.Drawing.Point(15, 280)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(600, 1)
        Me.Label110.TabIndex = 57
        '
        'cmdUpdatesLocaleBron
        '
        Me.cmdUpdatesLocaleBron.Location = New System.Drawing.Point(591, 288)
        Me.cmdUpdatesLocaleBron.Name = "cmdUpdatesLocaleBron"
        Me.cmdUpdatesLocaleBron.Size = New System.Drawing.Size(22, 22)
        Me.cmdUpdatesLocaleBron.TabIndex = 56
        Me.cmdUpdatesLocaleBron.Text = ".."
        Me.cmdUpdatesLocaleBron.UseVisualStyleBackColor = True
        '
        'txtTussenWijzigingen
        '
        Me.txtTussenWijzigingen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTussenWijzigingen.Location = New System.Drawing.Point(169, 235)
        Me.txtTussenWijzigingen.Name = "txtTussenWijzigingen"
        Me.txtTussenWijzigingen.Size = New System.Drawing.Size(415, 20)
        Me.txtTussenWijzigingen.TabIndex = 51
        '
        'lblTussenWijzigingen
        '
        Me.lblTussenWijzigingen.BackColor = System.Drawing.Color.Transparent
        Me.lblTussenWijzigingen.Location = New System.Drawing.Point(-8, 237)
        Me.lblTussenWijzigingen.Name = "lblTussenWijzigingen"
        Me.lblTussenWijzigingen.Size = New System.Drawing.Size(174, 20)
        Me.lblTussenWijzigingen.TabIndex = 50
        Me.lblTussenWijzigingen.Text = "Tussenbestanden Wijzigingen:"
        Me.lblTussenWijzigingen.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnTussenWijzigingen
        '
        Me.btnTussenWijzigingen.Location = New System.Drawing.Point(591, 232)
        Me.btnTussenWijzigingen.Name = "btnTussenWijzigingen"
        Me.btnTussenWijzigingen.Size = New System.Drawing.Size(22, 22)
        Me.btnTussenWijzigingen.TabIndex = 52
        Me.btnTussenWijzigingen.Text = ".."
        Me.btnTussenWijzigingen.UseVisualStyleBackColor = True
        '
        'txtTussenOpdrachtbon
        '
        Me.txtTussenOpdrachtbon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTussenOpdrachtbon.Location = New System.Drawing.Point(169, 212)
        Me.txtTussenOpdrachtbon.Name = "txtTussenOpdrachtbon"
        Me.txtTussenOpdrachtbon.Size = New System.Drawing.Size(415, 20)
        Me.txtTussenOpdrachtbon.TabIndex = 48
        '
        'lblTussenOpdrachtbon
        '
        Me.lblTussenOpdrachtbon.BackColor = System.Drawing.Color.Transparent
        Me.lblTussenOpdrachtbon.Location = New System.Drawing.Point(-8, 214)
        Me.lblTussenOpdrachtbon.Name = "lblTussenOpdrachtbon"
        Me.lblTussenOpdrachtbon.Size = New System.Drawing.Size(174, 20)
        Me.lblTussenOpdrachtbon.TabIndex = 47
        Me.lblTussenOpdrachtbon.Text = "Tussenbestanden Opdrachtbon:"
        Me.lblTussenOpdrachtbon.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnTussenOpdrachtbon
        '
        Me.btnTussenOpdrachtbon.Location = New System.Drawing.Point(591, 209)
        Me.btnTussenOpdrachtbon.Name = "btnTussenOpdrachtbon"
        Me.btnTussenOpdrachtbon.Size = New System.Drawing.Size(22, 22)
        Me.btnTussenOpdrachtbon.TabIndex = 49
        Me.btnTussenOpdrachtbon.Text = ".."
        Me.btnTussenOpdrachtbon.UseVisualStyleBackColor = True
        '
        'txtTussenStatus
        '
        Me.txtTussenStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTussenStatus.Location = New System.Drawing.Point(169, 166)
        Me.txtTussenStatus.Name = "txtTussenStatus"
        Me.txtTussenStatus.Size = New System.Drawing.Size(416, 20)
        Me.txtTussenStatus.TabIndex = 41
        '
        'lblTussenStatus
        '
        Me.lblTussenStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblTussenStatus.Location = New System.Drawing.Point(6, 168)
        Me.lblTussenStatus.Name = "lblTussenStatus"
        Me.lblTussenStatus.Size = New System.Drawing.Size(157, 20)
        Me.lblTussenStatus.TabIndex = 40
        Me.lblTussenStatus.Text = "Tussenbestanden Status:"
        Me.lblTussenStatus.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTussenHead
        '
        Me.lblTussenHead.AutoSize = True
        Me.lblTussenHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTussenHead.Location = New System.Drawing.Point(5, 150)
        Me.lblTussenHead.Name = "lblTussenHead"
        Me.lblTussenHead.Size = New System.Drawing.Size(332, 13)
        Me.lblTussenHead.TabIndex = 39
        Me.lblTussenHead.Text = "Locatie mappen tussenbestand -CM Communicatie Modus"
        '
        'Label102
        '
        Me.Label102.BackColor = System.Drawing.Color.Black
        Me.Label102.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label102.Location = New System.Drawing.Point(15, 158)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(600, 1)
        Me.Label102.TabIndex = 46
        '
        'btnTussenStatus
        '
        Me.btnTussenStatus.Location = New System.Drawing.Point(591, 166)
        Me.btnTussenStatus.Name = "btnTussenStatus"
        Me.btnTussenStatus.Size = New System.Drawing.Size(22, 22)
        Me.btnTussenStatus.TabIndex = 42
        Me.btnTussenStatus.Text = ".."
        Me.btnTussenStatus.UseVisualStyleBackColor = True
        '
        'txtTussenVoortgang
        '
        Me.txtTussenVoortgang.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTussenVoortgang.Location = New System.Drawing.Point(169, 189)
        Me.txtTussenVoortgang.Name = "txtTussenVoortgang"
        Me.txtTussenVoortgang.Size = New System.Drawing.Size(415, 20)
        Me.txtTussenVoortgang.TabIndex = 44
        '
        'lblTussenVoortgang
        '
        Me.lblTussenVoortgang.BackColor = System.Drawing.Color.Transparent
        Me.lblTussenVoortgang.Location = New System.Drawing.Point(6, 191)
        Me.lblTussenVoortgang.Name = "lblTussenVoortgang"
        Me.lblTussenVoortgang.Size = New System.Drawing.Size(160, 20)
        Me.lblTussenVoortgang.TabIndex = 43
        Me.lblTussenVoortgang.Text = "Tussenbestanden Voortgang:"
        Me.lblTussenVoortgang.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnTussenVoortgang
        '
        Me.btnTussenVoortgang.Location = New System.Drawing.Point(591, 187)
        Me.btnTussenVoortgang.Name = "btnTussenVoortgang"
        Me.btnTussenVoortgang.Size = New System.Drawing.Size(22, 22)
        Me.btnTussenVoortgang.TabIndex = 45
        Me.btnTussenVoortgang.Text = ".."
        Me.btnTussenVoortgang.UseVisualStyleBackColor = True
        '
        'txtDataSend
        '
        Me.txtDataSend.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDataSend.Location = New System.Drawing.Point(169, 95)
        Me.txtDataSend.Name = "txtDataSend"
        Me.txtDataSend.Size = New System.Drawing.Size(416, 20)
        Me.txtDataSend.TabIndex = 13
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(6, 97)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(157, 20)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Locatie inspectie map"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(5, 79)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(251, 13)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Locatie mappen voor uitwisselenbestanden"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(6, 11)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(157, 18)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Locatie log-bestanden:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnBrowseWijzigingbestanden
        '
        Me.btnBrowseWijzigingbestanden.Location = New System.Drawing.Point(591, 31)
        Me.btnBrowseWijzigingbestanden.Name = "btnBrowseWijzigingbestanden"
        Me.btnBrowseWijzigingbestanden.Size = New System.Drawing.Size(22, 20)
        Me.btnBrowseWijzigingbestanden.TabIndex = 6
        Me.btnBrowseWijzigingbestanden.Text = ".."
        Me.btnBrowseWijzigingbestanden.UseVisualStyleBackColor = True
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.Color.Black
        Me.Line1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Line1.Location = New System.Drawing.Point(15, 87)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(600, 1)
        Me.Line1.TabIndex = 21
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.Location = New System.Drawing.Point(6, 33)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(157, 18)
        Me.Label69.TabIndex = 4
        Me.Label69.Text = "Locatie wijziging-bestanden:"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDirWijzigingen
        '
        Me.txtDirWijzigingen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDirWijzigingen.Location = New System.Drawing.Point(169, 31)
        Me.txtDirWijzigingen.Name = "txtDirWijzigingen"
        Me.txtDirWijzigingen.Size = New System.Drawing.Size(416, 20)
        Me.txtDirWijzigingen.TabIndex = 5
        '
        'btnBrowseCfgLRS
        '
        Me.btnBrowseCfgLRS.Location = New System.Drawing.Point(591, 53)
        Me.btnBrowseCfgLRS.Name = "btnBrowseCfgLRS"
        Me.btnBrowseCfgLRS.Size = New System.Drawing.Size(22, 19)
        Me.btnBrowseCfgLRS.TabIndex = 9
        Me.btnBrowseCfgLRS.Text = ".."
        Me.btnBrowseCfgLRS.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(6, 55)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(157, 17)
        Me.Label31.TabIndex = 7
        Me.Label31.Text = "Configuratiemap LRS Manager:"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnBrowseDataSend
        '
        Me.btnBrowseDataSend.Location = New System.Drawing.Point(591, 95)
        Me.btnBrowseDataSend.Name = "btnBrowseDataSend"
        Me.btnBrowseDataSend.Size = New System.Drawing.Size(22, 22)
        Me.btnBrowseDataSend.TabIndex = 14
        Me.btnBrowseDataSend.Text = ".."
        Me.btnBrowseDataSend.UseVisualStyleBackColor = True
        '
        'txtConfigLRS
        '
        Me.txtConfigLRS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtConfigLRS.Location = New System.Drawing.Point(169, 53)
        Me.txtConfigLRS.Name = "txtConfigLRS"
        Me.txtConfigLRS.Size = New System.Drawing.Size(416, 20)
        Me.txtConfigLRS.TabIndex = 8
        '
        'txtDataReceive
        '
        Me.txtDataReceive.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDataReceive.Location = New System.Drawing.Point(169, 118)
        Me.txtDataReceive.Name = "txtDataReceive"
        Me.txtDataReceive.Size = New System.Drawing.Size(415, 20)
        Me.txtDataReceive.TabIndex = 16
        '
        'btnBrowseLogbestanden
        '
        Me.btnBrowseLogbestanden.Location = New System.Drawing.Point(591, 9)
        Me.btnBrowseLogbestanden.Name = "btnBrowseLogbestanden"
        Me.btnBrowseLogbestanden.Size = New System.Drawing.Size(22, 20)
        Me.btnBrowseLogbestanden.TabIndex = 3
        Me.btnBrowseLogbestanden.Text = ".."
        Me.btnBrowseLogbestanden.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(6, 120)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(160, 20)
        Me.Label19.TabIndex = 15
        Me.Label19.Text = "Ontvangen data:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnBrowseReceived
        '
        Me.btnBrowseReceived.Location = New System.Drawing.Point(591, 116)
        Me.btnBrowseReceived.Name = "btnBrowseReceived"
        Me.btnBrowseReceived.Size = New System.Drawing.Size(22, 22)
        Me.btnBrowseReceived.TabIndex = 17
        Me.btnBrowseReceived.Text = ".."
        Me.btnBrowseReceived.UseVisualStyleBackColor = True
        '
        'txtLogbestanden
        '
        Me.txtLogbestanden.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLogbestanden.Location = New System.Drawing.Point(169, 9)
        Me.txtLogbestanden.Name = "txtLogbestanden"
        Me.txtLogbestanden.Size = New System.Drawing.Size(416, 20)
        Me.txtLogbestanden.TabIndex = 2
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtResultsAsbestEindcontrole)
        Me.TabPage2.Controls.Add(Me.lblResultsAsbestEindcontrole)
        Me.TabPage2.Controls.Add(Me.btnResultsAsbestEindcontrole)
        Me.TabPage2.Controls.Add(Me.txtResultsAPEXExports)
        Me.TabPage2.Controls.Add(Me.lblApexResults)
        Me.TabPage2.Controls.Add(Me.btnResultsAPEXExports)
        Me.TabPage2.Controls.Add(Me.txtResultsPocketLRS)
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Controls.Add(Me.txtDataPocketLRS)
        Me.TabPage2.Controls.Add(Me.Label26)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.Label27)
        Me.TabPage2.Controls.Add(Me.Label20)
        Me.TabPage2.Controls.Add(Me.btnResultsPocketLRS)
        Me.TabPage2.Controls.Add(Me.txtResultsBST)
        Me.TabPage2.Controls.Add(Me.Label22)
        Me.TabPage2.Controls.Add(Me.btnResultsBST)
        Me.TabPage2.Controls.Add(Me.txtResultsAsbest)
        Me.TabPage2.Controls.Add(Me.btnDataAsbest)
        Me.TabPage2.Controls.Add(Me.Label23)
        Me.TabPage2.Controls.Add(Me.Label24)
        Me.TabPage2.Controls.Add(Me.btnResultsAsbest)
        Me.TabPage2.Controls.Add(Me.txtDataAsbest)
        Me.TabPage2.Controls.Add(Me.Label28)
        Me.TabPage2.Controls.Add(Me.btnDataBST)
        Me.TabPage2.Controls.Add(Me.Label25)
        Me.TabPage2.Controls.Add(Me.txtDataBST)
        Me.TabPage2.Controls.Add(Me.btnDataPocketLRS)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(621, 367)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Data uitwisseling"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtResultsAPEXExports
        '
        Me.txtResultsAPEXExports.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResultsAPEXExports.Location = New System.Drawing.Point(170, 202)
        Me.txtResultsAPEXExports.Name = "txtResultsAPEXExports"
        Me.txtResultsAPEXExports.Size = New System.Drawing.Size(415, 20)
        Me.txtResultsAPEXExports.TabIndex = 32
        '
        'lblApexResults
        '
        Me.lblApexResults.BackColor = System.Drawing.Color.Transparent
        Me.lblApexResults.Location = New System.Drawing.Point(7, 204)
        Me.lblApexResults.Name = "lblApexResults"
        Me.lblApexResults.Size = New System.Drawing.Size(157, 20)
        Me.lblApexResults.TabIndex = 31
        Me.lblApexResults.Text = "APEX exporten:"
        Me.lblApexResults.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnResultsAPEXExports
        '
        Me.btnResultsAPEXExports.Location = New System.Drawing.Point(592, 202)
        Me.btnResultsAPEXExports.Name = "btnResultsAPEXExports"
        Me.btnResultsAPEXExports.Size = New System.Drawing.Size(22, 22)
        Me.btnResultsAPEXExports.TabIndex = 33
        Me.btnResultsAPEXExports.Text = ".."
        Me.btnResultsAPEXExports.UseVisualStyleBackColor = True
        '
        'txtResultsPocketLRS
        '
        Me.txtResultsPocketLRS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResultsPocketLRS.Location = New System.Drawing.Point(170, 114)
        Me.txtResultsPocketLRS.Name = "txtResultsPocketLRS"
        Me.txtResultsPocketLRS.Size = New System.Drawing.Size(415, 20)
        Me.txtResultsPocketLRS.TabIndex = 20
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(7, 116)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(157, 20)
        Me.Label21.TabIndex = 19
        Me.Label21.Text = "Pocket LRS:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDataPocketLRS
        '
        Me.txtDataPocketLRS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDataPocketLRS.Location = New System.Drawing.Point(169, 27)
        Me.txtDataPocketLRS.Name = "txtDataPocketLRS"
        Me.txtDataPocketLRS.Size = New System.Drawing.Size(415, 20)
        Me.txtDataPocketLRS.TabIndex = 3
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Location = New System.Drawing.Point(6, 29)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(157, 20)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "Pocket LRS:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(5, 98)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(180, 13)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "Plaatsen ontvangen resultaten"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(5, 11)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(207, 13)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "Te versturen data van programma's"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Black
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(15, 106)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(600, 1)
        Me.Label20.TabIndex = 42
        '
        'btnResultsPocketLRS
        '
        Me.btnResultsPocketLRS.Location = New System.Drawing.Point(592, 114)
        Me.btnResultsPocketLRS.Name = "btnResultsPocketLRS"
        Me.btnResultsPocketLRS.Size = New System.Drawing.Size(22, 22)
        Me.btnResultsPocketLRS.TabIndex = 21
        Me.btnResultsPocketLRS.Text = ".."
        Me.btnResultsPocketLRS.UseVisualStyleBackColor = True
        '
        'txtResultsBST
        '
        Me.txtResultsBST.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResultsBST.Location = New System.Drawing.Point(170, 136)
        Me.txtResultsBST.Name = "txtResultsBST"
        Me.txtResultsBST.Size = New System.Drawing.Size(415, 20)
        Me.txtResultsBST.TabIndex = 23
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(7, 138)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(157, 20)
        Me.Label22.TabIndex = 22
        Me.Label22.Text = "MiRaS BST Office:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnResultsBST
        '
        Me.btnResultsBST.Location = New System.Drawing.Point(592, 136)
        Me.btnResultsBST.Name = "btnResultsBST"
        Me.btnResultsBST.Size = New System.Drawing.Size(22, 22)
        Me.btnResultsBST.TabIndex = 24
        Me.btnResultsBST.Text = ".."
        Me.btnResultsBST.UseVisualStyleBackColor = True
        '
        'txtResultsAsbest
        '
        Me.txtResultsAsbest.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResultsAsbest.Location = New System.Drawing.Point(170, 158)
        Me.txtResultsAsbest.Name = "txtResultsAsbest"
        Me.txtResultsAsbest.Size = New System.Drawing.Size(415, 20)
        Me.txtResultsAsbest.TabIndex = 26
        '
        'btnDataAsbest
        '
        Me.btnDataAsbest.Location = New System.Drawing.Point(591, 71)
        Me.btnDataAsbest.Name = "btnDataAsbest"
        Me.btnDataAsbest.Size = New System.Drawing.Size(22, 22)
        Me.btnDataAsbest.TabIndex = 17
        Me.btnDataAsbest.Text = ".."
        Me.btnDataAsbest.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(7, 160)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(157, 20)
        Me.Label23.TabIndex = 25
        Me.Label23.Text = "Asbest SC 540:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(6, 73)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(157, 20)
        Me.Label24.TabIndex = 15
        Me.Label24.Text = "Asbest SC 540:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnResultsAsbest
        '
        Me.btnResultsAsbest.Location = New System.Drawing.Point(592, 158)
        Me.btnResultsAsbest.Name = "btnResultsAsbest"
        Me.btnResultsAsbest.Size = New System.Drawing.Size(22, 22)
        Me.btnResultsAsbest.TabIndex = 27
        Me.btnResultsAsbest.Text = ".."
        Me.btnResultsAsbest.UseVisualStyleBackColor = True
        '
        'txtDataAsbest
        '
        Me.txtDataAsbest.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDataAsbest.Location = New System.Drawing.Point(169, 71)
        Me.txtDataAsbest.Name = "txtDataAsbest"
        Me.txtDataAsbest.Size = New System.Drawing.Size(415, 20)
        Me.txtDataAsbest.TabIndex = 16
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Black
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(15, 19)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(600, 1)
        Me.Label28.TabIndex = 1
        '
        'btnDataBST
        '
        Me.btnDataBST.Location = New System.Drawing.Point(591, 49)
        Me.btnDataBST.Name = "btnDataBST"
        Me.btnDataBST.Size = New System.Drawing.Size(22, 22)
        Me.btnDataBST.TabIndex = 14
        Me.btnDataBST.Text = ".."
        Me.btnDataBST.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Location = New System.Drawing.Point(6, 51)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(157, 20)
        Me.Label25.TabIndex = 5
        Me.Label25.Text = "MiRaS BST Office:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDataBST
        '
        Me.txtDataBST.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDataBST.Location = New System.Drawing.Point(169, 49)
        Me.txtDataBST.Name = "txtDataBST"
        Me.txtDataBST.Size = New System.Drawing.Size(415, 20)
        Me.txtDataBST.TabIndex = 6
        '
        'btnDataPocketLRS
        '
        Me.btnDataPocketLRS.Location = New System.Drawing.Point(591, 27)
        Me.btnDataPocketLRS.Name = "btnDataPocketLRS"
        Me.btnDataPocketLRS.Size = New System.Drawing.Size(22, 22)
        Me.btnDataPocketLRS.TabIndex = 4
        Me.btnDataPocketLRS.Text = ".."
        Me.btnDataPocketLRS.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.pnlExpLRSSQLTypeLogin)
        Me.TabPage3.Controls.Add(Me.lblExpLRS7)
        Me.TabPage3.Controls.Add(Me.txtExpLRSSQLPassword)
        Me.TabPage3.Controls.Add(Me.lblExpLRS6)
        Me.TabPage3.Controls.Add(Me.txtExpLRSSQLLogin)
        Me.TabPage3.Controls.Add(Me.lblExpLRS5)
        Me.TabPage3.Controls.Add(Me.lblExpLRS4)
        Me.TabPage3.Controls.Add(Me.txtExpLRSSQLDatabase)
        Me.TabPage3.Controls.Add(Me.lblExpLRS3)
        Me.TabPage3.Controls.Add(Me.txtExpLRSSQLServer)
        Me.TabPage3.Controls.Add(Me.optExpLRSSQL)
        Me.TabPage3.Controls.Add(Me.optExpLRSAccess)
        Me.TabPage3.Controls.Add(Me.lblExpLRS1)
        Me.TabPage3.Controls.Add(Me.lblExpLRS2)
        Me.TabPage3.Controls.Add(Me.Label107)
        Me.TabPage3.Controls.Add(Me.btnBrowseDatabaseMachine)
        Me.TabPage3.Controls.Add(Me.lblDatabaseMachine)
        Me.TabPage3.Controls.Add(Me.txtDatabaseMachine)
        Me.TabPage3.Controls.Add(Me.txtDBSource)
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.btnBrowseExportDatabaseLRSMan)
        Me.TabPage3.Controls.Add(Me.lblExportDatabaseLRSMan)
        Me.TabPage3.Controls.Add(Me.btnBrowseDatabase)
        Me.TabPage3.Controls.Add(Me.txtExportDatabaseLRSMan)
        Me.TabPage3.Controls.Add(Me.txtDbTable)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.btnHelp1)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(621, 367)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Databases"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'pnlExpLRSSQLTypeLogin
        '
        Me.pnlExpLRSSQLTypeLogin.Controls.Add(Me.optExpLRSSQLTypeLoginSQLServer)
        Me.pnlExpLRSSQLTypeLogin.Controls.Add(Me.optExpLRSSQLTypeLoginWindows)
        Me.pnlExpLRSSQLTypeLogin.Location = New System.Drawing.Point(170, 227)
        Me.pnlExpLRSSQLTypeLogin.Name = "pnlExpLRSSQLTypeLogin"
        Me.pnlExpLRSSQLTypeLogin.Size = New System.Drawing.Size(414, 18)
        Me.pnlExpLRSSQLTypeLogin.TabIndex = 28
        '
        'optExpLRSSQLTypeLoginSQLServer
        '
        Me.optExpLRSSQLTypeLoginSQLServer.AutoSize = True
        Me.optExpLRSSQLTypeLoginSQLServer.Location = New System.Drawing.Point(172, 1)
        Me.optExpLRSSQLTypeLoginSQLServer.Name = "optExpLRSSQLTypeLoginSQLServer"
        Me.optExpLRSSQLTypeLoginSQLServer.Size = New System.Drawing.Size(151, 17)
        Me.optExpLRSSQLTypeLoginSQLServer.TabIndex = 1
        Me.optExpLRSSQLTypeLoginSQLServer.Text = "SQL Server Authentication"
        Me.optExpLRSSQLTypeLoginSQLServer.UseVisualStyleBackColor = True
        '
        'optExpLRSSQLTypeLoginWindows
        '
        Me.optExpLRSSQLTypeLoginWindows.AutoSize = True
        Me.optExpLRSSQLTypeLoginWindows.Checked = True
        Me.optExpLRSSQLTypeLoginWindows.Location = New System.Drawing.Point(0, 1)
        Me.optExpLRSSQLTypeLoginWindows.Name = "optExpLRSSQLTypeLoginWindows"
        Me.optExpLRSSQLTypeLoginWindows.Size = New System.Drawing.Size(140, 17)
        Me.optExpLRSSQLTypeLoginWindows.TabIndex = 0
        Me.optExpLRSSQLTypeLoginWindows.TabStop = True
        Me.optExpLRSSQLTypeLoginWindows.Text = "Windows Authentication"
        Me.optExpLRSSQLTypeLoginWindows.UseVisualStyleBackColor = True
        '
        'lblExpLRS7
        '
        Me.lblExpLRS7.BackColor = System.Drawing.Color.Transparent
        Me.lblExpLRS7.Location = New System.Drawing.Point(4, 278)
        Me.lblExpLRS7.Name = "lblExpLRS7"
        Me.lblExpLRS7.Size = New System.Drawing.Size(157, 17)
        Me.lblExpLRS7.TabIndex = 26
        Me.lblExpLRS7.Text = "Password:"
        Me.lblExpLRS7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtExpLRSSQLPassword
        '
        Me.txtExpLRSSQLPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtExpLRSSQLPassword.Location = New System.Drawing.Point(169, 277)
        Me.txtExpLRSSQLPassword.Name = "txtExpLRSSQLPassword"
        Me.txtExpLRSSQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtExpLRSSQLPassword.Size = New System.Drawing.Size(416, 20)
        Me.txtExpLRSSQLPassword.TabIndex = 27
        '
        'lblExpLRS6
        '
        Me.lblExpLRS6.BackColor = System.Drawing.Color.Transparent
        Me.lblExpLRS6.Location = New System.Drawing.Point(4, 252)
        Me.lblExpLRS6.Name = "lblExpLRS6"
        Me.lblExpLRS6.Size = New System.Drawing.Size(157, 17)
        Me.lblExpLRS6.TabIndex = 24
        Me.lblExpLRS6.Text = "Login:"
        Me.lblExpLRS6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtExpLRSSQLLogin
        '
        Me.txtExpLRSSQLLogin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtExpLRSSQLLogin.Location = New System.Drawing.Point(169, 251)
        Me.txtExpLRSSQLLogin.Name = "txtExpLRSSQLLogin"
        Me.txtExpLRSSQLLogin.Size = New System.Drawing.Size(416, 20)
        Me.txtExpLRSSQLLogin.TabIndex = 25
        '
        'lblExpLRS5
        '
        Me.lblExpLRS5.BackColor = System.Drawing.Color.Transparent
        Me.lblExpLRS5.Location = New System.Drawing.Point(3, 229)
        Me.lblExpLRS5.Name = "lblExpLRS5"
        Me.lblExpLRS5.Size = New System.Drawing.Size(157, 17)
        Me.lblExpLRS5.TabIndex = 23
        Me.lblExpLRS5.Text = "Methode van inloggen:"
        Me.lblExpLRS5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblExpLRS4
        '
        Me.lblExpLRS4.BackColor = System.Drawing.Color.Transparent
        Me.lblExpLRS4.Location = New System.Drawing.Point(4, 200)
        Me.lblExpLRS4.Name = "lblExpLRS4"
        Me.lblExpLRS4.Size = New System.Drawing.Size(157, 17)
        Me.lblExpLRS4.TabIndex = 21
        Me.lblExpLRS4.Text = "Initial Catalog:"
        Me.lblExpLRS4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtExpLRSSQLDatabase
        '
        Me.txtExpLRSSQLDatabase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtExpLRSSQLDatabase.Location = New System.Drawing.Point(169, 199)
        Me.txtExpLRSSQLDatabase.Name = "txtExpLRSSQLDatabase"
        Me.txtExpLRSSQLDatabase.Size = New System.Drawing.Size(416, 20)
        Me.txtExpLRSSQLDatabase.TabIndex = 22
        '
        'lblExpLRS3
        '
        Me.lblExpLRS3.BackColor = System.Drawing.Color.Transparent
        Me.lblExpLRS3.Location = New System.Drawing.Point(4, 174)
        Me.lblExpLRS3.Name = "lblExpLRS3"
        Me.lblExpLRS3.Size = New System.Drawing.Size(157, 17)
        Me.lblExpLRS3.TabIndex = 19
        Me.lblExpLRS3.Text = "Data source:"
        Me.lblExpLRS3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtExpLRSSQLServer
        '
        Me.txtExpLRSSQLServer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtExpLRSSQLServer.Location = New System.Drawing.Point(169, 173)
        Me.txtExpLRSSQLServer.Name = "txtExpLRSSQLServer"
        Me.txtExpLRSSQLServer.Size = New System.Drawing.Size(416, 20)
        Me.txtExpLRSSQLServer.TabIndex = 20
        '
        'optExpLRSSQL
        '
        Me.optExpLRSSQL.AutoSize = True
        Me.optExpLRSSQL.Location = New System.Drawing.Point(279, 123)
        Me.optExpLRSSQL.Name = "optExpLRSSQL"
        Me.optExpLRSSQL.Size = New System.Drawing.Size(129, 17)
        Me.optExpLRSSQL.TabIndex = 15
        Me.optExpLRSSQL.Text = "SQL Server Database"
        Me.optExpLRSSQL.UseVisualStyleBackColor = True
        '
        'optExpLRSAccess
        '
        Me.optExpLRSAccess.AutoSize = True
        Me.optExpLRSAccess.Checked = True
        Me.optExpLRSAccess.Location = New System.Drawing.Point(169, 123)
        Me.optExpLRSAccess.Name = "optExpLRSAccess"
        Me.optExpLRSAccess.Size = New System.Drawing.Size(79, 17)
        Me.optExpLRSAccess.TabIndex = 14
        Me.optExpLRSAccess.TabStop = True
        Me.optExpLRSAccess.Text = "MS Access"
        Me.optExpLRSAccess.UseVisualStyleBackColor = True
        '
        'lblExpLRS1
        '
        Me.lblExpLRS1.AutoSize = True
        Me.lblExpLRS1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpLRS1.Location = New System.Drawing.Point(5, 106)
        Me.lblExpLRS1.Name = "lblExpLRS1"
        Me.lblExpLRS1.Size = New System.Drawing.Size(390, 13)
        Me.lblExpLRS1.TabIndex = 11
        Me.lblExpLRS1.Text = "Export database LRS Manager/R&R Module met historische waarden"
        '
        'lblExpLRS2
        '
        Me.lblExpLRS2.BackColor = System.Drawing.Color.Transparent
        Me.lblExpLRS2.Location = New System.Drawing.Point(6, 123)
        Me.lblExpLRS2.Name = "lblExpLRS2"
        Me.lblExpLRS2.Size = New System.Drawing.Size(157, 17)
        Me.lblExpLRS2.TabIndex = 13
        Me.lblExpLRS2.Text = "Type export:"
        Me.lblExpLRS2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label107
        '
        Me.Label107.BackColor = System.Drawing.Color.Black
        Me.Label107.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label107.Location = New System.Drawing.Point(18, 114)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(600, 1)
        Me.Label107.TabIndex = 12
        '
        'btnBrowseDatabaseMachine
        '
        Me.btnBrowseDatabaseMachine.Location = New System.Drawing.Point(591, 71)
        Me.btnBrowseDatabaseMachine.Name = "btnBrowseDatabaseMachine"
        Me.btnBrowseDatabaseMachine.Size = New System.Drawing.Size(22, 22)
        Me.btnBrowseDatabaseMachine.TabIndex = 10
        Me.btnBrowseDatabaseMachine.Text = ".."
        Me.btnBrowseDatabaseMachine.UseVisualStyleBackColor = True
        '
        'lblDatabaseMachine
        '
        Me.lblDatabaseMachine.BackColor = System.Drawing.Color.Transparent
        Me.lblDatabaseMachine.Location = New System.Drawing.Point(6, 73)
        Me.lblDatabaseMachine.Name = "lblDatabaseMachine"
        Me.lblDatabaseMachine.Size = New System.Drawing.Size(157, 20)
        Me.lblDatabaseMachine.TabIndex = 8
        Me.lblDatabaseMachine.Text = "Database Machine informatie:"
        Me.lblDatabaseMachine.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDatabaseMachine
        '
        Me.txtDatabaseMachine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatabaseMachine.Location = New System.Drawing.Point(169, 71)
        Me.txtDatabaseMachine.Name = "txtDatabaseMachine"
        Me.txtDatabaseMachine.Size = New System.Drawing.Size(415, 20)
        Me.txtDatabaseMachine.TabIndex = 9
        '
        'txtDBSource
        '
        Me.txtDBSource.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDBSource.Location = New System.Drawing.Point(169, 27)
        Me.txtDBSource.Name = "txtDBSource"
        Me.txtDBSource.Size = New System.Drawing.Size(415, 20)
        Me.txtDBSource.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(157, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Locatie database:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(5, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(105, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Locatie database"
        '
        'btnBrowseExportDatabaseLRSMan
        '
        Me.btnBrowseExportDatabaseLRSMan.Location = New System.Drawing.Point(589, 145)
        Me.btnBrowseExportDatabaseLRSMan.Name = "btnBrowseExportDatabaseLRSMan"
        Me.btnBrowseExportDatabaseLRSMan.Size = New System.Drawing.Size(22, 22)
        Me.btnBrowseExportDatabaseLRSMan.TabIndex = 18
        Me.btnBrowseExportDatabaseLRSMan.Text = ".."
        Me.btnBrowseExportDatabaseLRSMan.UseVisualStyleBackColor = True
        '
        'lblExportDatabaseLRSMan
        '
        Me.lblExportDatabaseLRSMan.BackColor = System.Drawing.Color.Transparent
        Me.lblExportDatabaseLRSMan.Location = New System.Drawing.Point(6, 147)
        Me.lblExportDatabaseLRSMan.Name = "lblExportDatabaseLRSMan"
        Me.lblExportDatabaseLRSMan.Size = New System.Drawing.Size(157, 20)
        Me.lblExportDatabaseLRSMan.TabIndex = 16
        Me.lblExportDatabaseLRSMan.Text = "Locatie exportdatabase LRS:"
        Me.lblExportDatabaseLRSMan.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnBrowseDatabase
        '
        Me.btnBrowseDatabase.Location = New System.Drawing.Point(591, 27)
        Me.btnBrowseDatabase.Name = "btnBrowseDatabase"
        Me.btnBrowseDatabase.Size = New System.Drawing.Size(22, 22)
        Me.btnBrowseDatabase.TabIndex = 4
        Me.btnBrowseDatabase.Text = ".."
        Me.btnBrowseDatabase.UseVisualStyleBackColor = True
        '
        'txtExportDatabaseLRSMan
        '
        Me.txtExportDatabaseLRSMan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtExportDatabaseLRSMan.Location = New System.Drawing.Point(169, 145)
        Me.txtExportDatabaseLRSMan.Name = "txtExportDatabaseLRSMan"
        Me.txtExportDatabaseLRSMan.Size = New System.Drawing.Size(415, 20)
        Me.txtExportDatabaseLRSMan.TabIndex = 17
        '
        'txtDbTable
        '
        Me.txtDbTable.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDbTable.Location = New System.Drawing.Point(169, 49)
        Me.txtDbTable.Name = "txtDbTable"
        Me.txtDbTable.Size = New System.Drawing.Size(415, 20)
        Me.txtDbTable.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(157, 20)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Selecteer tabel/query:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnHelp1
        '
        Me.btnHelp1.Location = New System.Drawing.Point(591, 49)
        Me.btnHelp1.Name = "btnHelp1"
        Me.btnHelp1.Size = New System.Drawing.Size(22, 22)
        Me.btnHelp1.TabIndex = 7
        Me.btnHelp1.Text = "?"
        Me.btnHelp1.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Black
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(18, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(600, 1)
        Me.Label13.TabIndex = 1
        '
        'TabOpmaak
        '
        Me.TabOpmaak.BackColor = System.Drawing.Color.Transparent
        Me.TabOpmaak.Controls.Add(Me.Label67)
        Me.TabOpmaak.Controls.Add(Me.Label68)
        Me.TabOpmaak.Controls.Add(Me.Label65)
        Me.TabOpmaak.Controls.Add(Me.updVerversenObjectenOverzicht)
        Me.TabOpmaak.Controls.Add(Me.Label66)
        Me.TabOpmaak.Controls.Add(Me.Label9)
        Me.TabOpmaak.Controls.Add(Me.btnHelp4)
        Me.TabOpmaak.Controls.Add(Me.txtBestandsnaam)
        Me.TabOpmaak.Controls.Add(Me.Label18)
        Me.TabOpmaak.Controls.Add(Me.ListBox1)
        Me.TabOpmaak.Controls.Add(Me.Label17)
        Me.TabOpmaak.Controls.Add(Me.Line4)
        Me.TabOpmaak.Controls.Add(Me.btnVerwijderen)
        Me.TabOpmaak.Controls.Add(Me.btnWijzigen)
        Me.TabOpmaak.Controls.Add(Me.btnToevoegen)
        Me.TabOpmaak.Controls.Add(Me.btnHelp3)
        Me.TabOpmaak.Controls.Add(Me.Label7)
        Me.TabOpmaak.Controls.Add(Me.txtDbInfo)
        Me.TabOpmaak.Controls.Add(Me.btnHelp2)
        Me.TabOpmaak.Controls.Add(Me.Label6)
        Me.TabOpmaak.Controls.Add(Me.txtDbOpmaak)
        Me.TabOpmaak.Controls.Add(Me.Label12)
        Me.TabOpmaak.Controls.Add(Me.Line3)
        Me.TabOpmaak.Location = New System.Drawing.Point(4, 27)
        Me.TabOpmaak.Name = "TabOpmaak"
        Me.TabOpmaak.Size = New System.Drawing.Size(629, 402)
        Me.TabOpmaak.TabIndex = 3
        Me.TabOpmaak.Text = "Opmaak"
        Me.TabOpmaak.UseVisualStyleBackColor = True
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(11, 184)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(119, 13)
        Me.Label67.TabIndex = 109
        Me.Label67.Text = "Overige instellingen"
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.Black
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(25, 192)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(600, 1)
        Me.Label68.TabIndex = 110
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Location = New System.Drawing.Point(267, 202)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(189, 18)
        Me.Label65.TabIndex = 108
        Me.Label65.Text = "minuten"
        '
        'updVerversenObjectenOverzicht
        '
        Me.updVerversenObjectenOverzicht.Location = New System.Drawing.Point(175, 200)
        Me.updVerversenObjectenOverzicht.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updVerversenObjectenOverzicht.Name = "updVerversenObjectenOverzicht"
        Me.updVerversenObjectenOverzicht.Size = New System.Drawing.Size(89, 20)
        Me.updVerversenObjectenOverzicht.TabIndex = 107
        Me.updVerversenObjectenOverzicht.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.Location = New System.Drawing.Point(0, 202)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(175, 18)
        Me.Label66.TabIndex = 106
        Me.Label66.Text = "Objectoverzicht verversen elke:"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(0, 121)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(175, 18)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "Opmaak naam inspectieronde:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnHelp4
        '
        Me.btnHelp4.Location = New System.Drawing.Point(592, 95)
        Me.btnHelp4.Name = "btnHelp4"
        Me.btnHelp4.Size = New System.Drawing.Size(22, 20)
        Me.btnHelp4.TabIndex = 34
        Me.btnHelp4.Text = "?"
        Me.btnHelp4.UseVisualStyleBackColor = True
        '
        'txtBestandsnaam
        '
        Me.txtBestandsnaam.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBestandsnaam.Location = New System.Drawing.Point(175, 95)
        Me.txtBestandsnaam.Name = "txtBestandsnaam"
        Me.txtBestandsnaam.Size = New System.Drawing.Size(412, 20)
        Me.txtBestandsnaam.TabIndex = 33
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(0, 97)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(175, 18)
        Me.Label18.TabIndex = 32
        Me.Label18.Text = "Opmaak naam inspectieronde:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(175, 121)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(284, 56)
        Me.ListBox1.TabIndex = 36
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(6, 79)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(229, 13)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "Opmaak aanvulling inspectie informatie"
        '
        'Line4
        '
        Me.Line4.BackColor = System.Drawing.Color.Black
        Me.Line4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Line4.Location = New System.Drawing.Point(20, 87)
        Me.Line4.Name = "Line4"
        Me.Line4.Size = New System.Drawing.Size(600, 1)
        Me.Line4.TabIndex = 65
        '
        'btnVerwijderen
        '
        Me.btnVerwijderen.Location = New System.Drawing.Point(539, 121)
        Me.btnVerwijderen.Name = "btnVerwijderen"
        Me.btnVerwijderen.Size = New System.Drawing.Size(76, 25)
        Me.btnVerwijderen.TabIndex = 39
        Me.btnVerwijderen.Text = "Verwijderen"
        Me.btnVerwijderen.UseVisualStyleBackColor = True
        '
        'btnWijzigen
        '
        Me.btnWijzigen.Location = New System.Drawing.Point(461, 147)
        Me.btnWijzigen.Name = "btnWijzigen"
        Me.btnWijzigen.Size = New System.Drawing.Size(76, 25)
        Me.btnWijzigen.TabIndex = 38
        Me.btnWijzigen.Text = "Wijzigen"
        Me.btnWijzigen.UseVisualStyleBackColor = True
        '
        'btnToevoegen
        '
        Me.btnToevoegen.Location = New System.Drawing.Point(461, 121)
        Me.btnToevoegen.Name = "btnToevoegen"
        Me.btnToevoegen.Size = New System.Drawing.Size(76, 25)
        Me.btnToevoegen.TabIndex = 37
        Me.btnToevoegen.Text = "Toevoegen"
        Me.btnToevoegen.UseVisualStyleBackColor = True
        '
        'btnHelp3
        '
        Me.btnHelp3.Location = New System.Drawing.Point(592, 52)
        Me.btnHelp3.Name = "btnHelp3"
        Me.btnHelp3.Size = New System.Drawing.Size(22, 20)
        Me.btnHelp3.TabIndex = 30
        Me.btnHelp3.Text = "?"
        Me.btnHelp3.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(0, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(175, 18)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Opmaak extra info"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDbInfo
        '
        Me.txtDbInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDbInfo.Location = New System.Drawing.Point(175, 52)
        Me.txtDbInfo.Name = "txtDbInfo"
        Me.txtDbInfo.Size = New System.Drawing.Size(412, 20)
        Me.txtDbInfo.TabIndex = 29
        '
        'btnHelp2
        '
        Me.btnHelp2.Location = New System.Drawing.Point(592, 26)
        Me.btnHelp2.Name = "btnHelp2"
        Me.btnHelp2.Size = New System.Drawing.Size(22, 20)
        Me.btnHelp2.TabIndex = 27
        Me.btnHelp2.Text = "?"
        Me.btnHelp2.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(0, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(175, 18)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Opmaak kolommen"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDbOpmaak
        '
        Me.txtDbOpmaak.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDbOpmaak.Location = New System.Drawing.Point(175, 26)
        Me.txtDbOpmaak.Name = "txtDbOpmaak"
        Me.txtDbOpmaak.Size = New System.Drawing.Size(412, 20)
        Me.txtDbOpmaak.TabIndex = 26
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Opmaak lift info"
        '
        'Line3
        '
        Me.Line3.BackColor = System.Drawing.Color.Black
        Me.Line3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Line3.Location = New System.Drawing.Point(20, 16)
        Me.Line3.Name = "Line3"
        Me.Line3.Size = New System.Drawing.Size(600, 1)
        Me.Line3.TabIndex = 40
        '
        'TabHistorischeWaarden
        '
        Me.TabHistorischeWaarden.Controls.Add(Me.optAfwMeeLaatste)
        Me.TabHistorischeWaarden.Controls.Add(Me.optAfwMeeAlle)
        Me.TabHistorischeWaarden.Controls.Add(Me.lblAfw3)
        Me.TabHistorischeWaarden.Controls.Add(Me.chkAfwResAlleEerder)
        Me.TabHistorischeWaarden.Controls.Add(Me.lblAfw1)
        Me.TabHistorischeWaarden.Controls.Add(Me.Label109)
        Me.TabHistorischeWaarden.Controls.Add(Me.chkAfwOpmerking)
        Me.TabHistorischeWaarden.Controls.Add(Me.chkAfwActie)
        Me.TabHistorischeWaarden.Controls.Add(Me.chkAfwResultaten)
        Me.TabHistorischeWaarden.Controls.Add(Me.lblAfw2)
        Me.TabHistorischeWaarden.Controls.Add(Me.chkExtraOpnOpm)
        Me.TabHistorischeWaarden.Controls.Add(Me.chkExtraOpnActies)
        Me.TabHistorischeWaarden.Controls.Add(Me.lblHistExtraOpnemen)
        Me.TabHistorischeWaarden.Controls.Add(Me.lblHistTechniek)
        Me.TabHistorischeWaarden.Controls.Add(Me.cmbHistTechniek)
        Me.TabHistorischeWaarden.Controls.Add(Me.lblHisKop)
        Me.TabHistorischeWaarden.Controls.Add(Me.Label73)
        Me.TabHistorischeWaarden.Controls.Add(Me.lblHistDataVan)
        Me.TabHistorischeWaarden.Controls.Add(Me.lstHistDataVan)
        Me.TabHistorischeWaarden.Controls.Add(Me.btnHistDataVanDel)
        Me.TabHistorischeWaarden.Controls.Add(Me.btnHistDataVanAdd)
        Me.TabHistorischeWaarden.Controls.Add(Me.lblHistMeeBij)
        Me.TabHistorischeWaarden.Controls.Add(Me.lstHistMeeBij)
        Me.TabHistorischeWaarden.Controls.Add(Me.btnHistMeeBijDel)
        Me.TabHistorischeWaarden.Controls.Add(Me.btnHistMeeBijAdd)
        Me.TabHistorischeWaarden.Location = New System.Drawing.Point(4, 27)
        Me.TabHistorischeWaarden.Name = "TabHistorischeWaarden"
        Me.TabHistorischeWaarden.Size = New System.Drawing.Size(629, 402)
        Me.TabHistorischeWaarden.TabIndex = 7
        Me.TabHistorischeWaarden.Text = "Historische Waarden"
        Me.TabHistorischeWaarden.UseVisualStyleBackColor = True
        '
        'optAfwMeeLaatste
        '
        Me.optAfwMeeLaatste.AutoSize = True
        Me.optAfwMeeLaatste.Checked = True
        Me.optAfwMeeLaatste.Location = New System.Drawing.Point(176, 353)
        Me.optAfwMeeLaatste.Name = "optAfwMeeLaatste"
        Me.optAfwMeeLaatste.Size = New System.Drawing.Size(228, 17)
        Me.optAfwMeeLaatste.TabIndex = 27
        Me.optAfwMeeLaatste.TabStop = True
        Me.optAfwMeeLaatste.Text = "Alleen de laatst uitgevoerde inspectieronde"
        Me.optAfwMeeLaatste.UseVisualStyleBackColor = True
        '
        'optAfwMeeAlle
        '
        Me.optAfwMeeAlle.AutoSize = True
        Me.optAfwMeeAlle.Location = New System.Drawing.Point(176, 330)
        Me.optAfwMeeAlle.Name = "optAfwMeeAlle"
        Me.optAfwMeeAlle.Size = New System.Drawing.Size(211, 17)
        Me.optAfwMeeAlle.TabIndex = 26
        Me.optAfwMeeAlle.Text = "Alle voorgaande uitgevoerde inspecties"
        Me.optAfwMeeAlle.UseVisualStyleBackColor = True
        '
        'lblAfw3
        '
        Me.lblAfw3.BackColor = System.Drawing.Color.Transparent
        Me.lblAfw3.Location = New System.Drawing.Point(0, 332)
        Me.lblAfw3.Name = "lblAfw3"
        Me.lblAfw3.Size = New System.Drawing.Size(175, 18)
        Me.lblAfw3.TabIndex = 22
        Me.lblAfw3.Text = "Afwijkingen meenemen van:"
        Me.lblAfw3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkAfwResAlleEerder
        '
        Me.chkAfwResAlleEerder.AutoSize = True
        Me.chkAfwResAlleEerder.Location = New System.Drawing.Point(176, 250)
        Me.chkAfwResAlleEerder.Name = "chkAfwResAlleEerder"
        Me.chkAfwResAlleEerder.Size = New System.Drawing.Size(361, 17)
        Me.chkAfwResAlleEerder.TabIndex = 17
        Me.chkAfwResAlleEerder.Text = "Stuur resultaten afwijkingen mee van alle eerder uitgevoerde inspecties"
        Me.chkAfwResAlleEerder.UseVisualStyleBackColor = True
        '
        'lblAfw1
        '
        Me.lblAfw1.AutoSize = True
        Me.lblAfw1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAfw1.Location = New System.Drawing.Point(6, 234)
        Me.lblAfw1.Name = "lblAfw1"
        Me.lblAfw1.Size = New System.Drawing.Size(401, 13)
        Me.lblAfw1.TabIndex = 15
        Me.lblAfw1.Text = "Resultaten afwijkingen meesturen alle eerder uitgevoerde inspecties?"
        '
        'Label109
        '
        Me.Label109.BackColor = System.Drawing.Color.Black
        Me.Label109.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.Location = New System.Drawing.Point(20, 242)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(600, 1)
        Me.Label109.TabIndex = 16
        '
        'chkAfwOpmerking
        '
        Me.chkAfwOpmerking.AutoSize = True
        Me.chkAfwOpmerking.Location = New System.Drawing.Point(176, 309)
        Me.chkAfwOpmerking.Name = "chkAfwOpmerking"
        Me.chkAfwOpmerking.Size = New System.Drawing.Size(127, 17)
        Me.chkAfwOpmerking.TabIndex = 21
        Me.chkAfwOpmerking.Text = "Opmerking ingevoerd"
        Me.chkAfwOpmerking.UseVisualStyleBackColor = True
        '
        'chkAfwActie
        '
        Me.chkAfwActie.AutoSize = True
        Me.chkAfwActie.Location = New System.Drawing.Point(176, 291)
        Me.chkAfwActie.Name = "chkAfwActie"
        Me.chkAfwActie.Size = New System.Drawing.Size(100, 17)
        Me.chkAfwActie.TabIndex = 20
        Me.chkAfwActie.Text = "Actie ingevoerd"
        Me.chkAfwActie.UseVisualStyleBackColor = True
        '
        'chkAfwResultaten
        '
        Me.chkAfwResultaten.AutoSize = True
        Me.chkAfwResultaten.Location = New System.Drawing.Point(176, 273)
        Me.chkAfwResultaten.Name = "chkAfwResultaten"
        Me.chkAfwResultaten.Size = New System.Drawing.Size(219, 17)
        Me.chkAfwResultaten.TabIndex = 19
        Me.chkAfwResultaten.Text = "Resultaten getoetst aan afwijkingscriteria"
        Me.chkAfwResultaten.UseVisualStyleBackColor = True
        '
        'lblAfw2
        '
        Me.lblAfw2.BackColor = System.Drawing.Color.Transparent
        Me.lblAfw2.Location = New System.Drawing.Point(0, 274)
        Me.lblAfw2.Name = "lblAfw2"
        Me.lblAfw2.Size = New System.Drawing.Size(175, 18)
        Me.lblAfw2.TabIndex = 18
        Me.lblAfw2.Text = "Beoordeling afwijking baseren op:"
        Me.lblAfw2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkExtraOpnOpm
        '
        Me.chkExtraOpnOpm.AutoSize = True
        Me.chkExtraOpnOpm.Location = New System.Drawing.Point(176, 201)
        Me.chkExtraOpnOpm.Name = "chkExtraOpnOpm"
        Me.chkExtraOpnOpm.Size = New System.Drawing.Size(144, 17)
        Me.chkExtraOpnOpm.TabIndex = 14
        Me.chkExtraOpnOpm.Text = "Ingevoerde opmerkingen"
        Me.chkExtraOpnOpm.UseVisualStyleBackColor = True
        '
        'chkExtraOpnActies
        '
        Me.chkExtraOpnActies.AutoSize = True
        Me.chkExtraOpnActies.Location = New System.Drawing.Point(176, 183)
        Me.chkExtraOpnActies.Name = "chkExtraOpnActies"
        Me.chkExtraOpnActies.Size = New System.Drawing.Size(113, 17)
        Me.chkExtraOpnActies.TabIndex = 13
        Me.chkExtraOpnActies.Text = "Ingevoerde actie's"
        Me.chkExtraOpnActies.UseVisualStyleBackColor = True
        '
        'lblHistExtraOpnemen
        '
        Me.lblHistExtraOpnemen.BackColor = System.Drawing.Color.Transparent
        Me.lblHistExtraOpnemen.Location = New System.Drawing.Point(0, 184)
        Me.lblHistExtraOpnemen.Name = "lblHistExtraOpnemen"
        Me.lblHistExtraOpnemen.Size = New System.Drawing.Size(175, 18)
        Me.lblHistExtraOpnemen.TabIndex = 12
        Me.lblHistExtraOpnemen.Text = "Extra opnemen:"
        Me.lblHistExtraOpnemen.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblHistTechniek
        '
        Me.lblHistTechniek.BackColor = System.Drawing.Color.Transparent
    End Sub
End Class
