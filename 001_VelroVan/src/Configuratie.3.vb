' Loads the configuration form: it translates every caption and tooltip through TEKST, copies the
' current global settings (the gs…, gi… and gd… values and the Email module's database settings)
' into the controls, and removes or hides tabs for modes that are switched off. The work runs in
' one fixed sequence inside the Load handler. Texts and layout come first, then the stored values,
' then the lists for ports, inspectors and linked inspection rounds. The mode-dependent tab
' removal comes last, and the General tab and the log-file box get focus. Three other members of
' the class take part at fixed points: chkEmailActief_CheckedChanged, FillComboBoxIp and
' FillListBox. Two handlers, chkEmailActief_CheckedChanged and chkAfwResAlleEerder_CheckedChanged,
' are called directly so that enabled states match the loaded values. Many numeric settings are
' read inside On Error Resume Next, so a bad stored value leaves the default shown a line earlier.
Imports System.Data.OleDb
Imports System.Text
Imports Microsoft.Win32
Imports InspectorClassLibrary
Imports System.Security
Imports System.IO.Ports

Partial Public Class Configuratie
    Inherits System.Windows.Forms.Form

#Region " Form Load "
    ''' <summary>
    ''' Runs once when the form loads and only reads the globals, with one set of exceptions. It
    ''' writes gsEmailVanAntwoordAdres, and it writes the gsHistorischAfw… flags when
    ''' gsHistorischAfwOpnemen is not "1". Nothing is saved here; the controls only show the state
    ''' that the globals have at load time.
    ''' </summary>
    Private Sub Configuratie_Load(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) _
                                  Handles MyBase.Load


        ' Shared loop counter for the port, inspector and linked-round loops below; each loop
        ' resets it, so no value carries over between sections.
        Dim teller As Integer
        ' Scratch string reused for the update-source path, the update flag, each inspector line
        ' and the chosen history technique.
        Dim tmp As String

        Dim i As Integer

        gbNietReageren = False

        ' The size is set before CenterToScreen so that centering uses the final 650 by 500 size.
        ' DoEvents lets the pending resize and icon messages run before and after the move.
        Width = 650
        Height = 500
        Icon = frmHoofdmenu.Icon
        Application.DoEvents()
        CenterToScreen()
        Application.DoEvents()

        ' The title bar shows the software name and version joined by a single space.
        Me.Text = gsSoftwareNaam & " " & gsVersie

        ' Aanpassen van taal
        TabAlgemeen.Text = TEKST(98)
        TabVerbinding.Text = TEKST(20)
        TabPaden.Text = TEKST(21)
        TabOpmaak.Text = TEKST(40)
        TabHistorischeWaarden.Text = TEKST(1818)

        Label1.Text = TEKST(22)
        ToolTip1.SetToolTip(Label1, TEKST(154))
        ToolTip1.SetToolTip(txtDBSource, TEKST(154))
        Label2.Text = TEKST(23)
        ToolTip1.SetToolTip(Label2, TEKST(35))
        ToolTip1.SetToolTip(ComboBoxIP, TEKST(35))
        Label3.Text = TEKST(24)
        ToolTip1.SetToolTip(Label3, TEKST(37))
        ToolTip1.SetToolTip(TextBoxFTPPort, TEKST(37))
        Label99.Text = TEKST(1874)
        btnFTPFlexAdd.Text = TEKST(278)
        btnFTPFlexChange.Text = TEKST(279)
        btnFTPFlexDel.Text = TEKST(280)
        ToolTip1.SetToolTip(Label99, TEKST(1875))
        ToolTip1.SetToolTip(lstFTPFlex, TEKST(1875))
        Label4.Text = TEKST(25)
        ToolTip1.SetToolTip(Label4, TEKST(36))
        ToolTip1.SetToolTip(TextBoxPPCport, TEKST(36))
        Label5.Text = TEKST(32)
        ToolTip1.SetToolTip(Label5, TEKST(155))
        ToolTip1.SetToolTip(txtDbTable, TEKST(155))
        Label6.Text = TEKST(33)
        ToolTip1.SetToolTip(Label6, TEKST(157))
        ToolTip1.SetToolTip(txtDbOpmaak, TEKST(157))
        Label7.Text = TEKST(34)
        ToolTip1.SetToolTip(Label7, TEKST(158))
        ToolTip1.SetToolTip(txtDbInfo, TEKST(158))
        Label9.Text = TEKST(160)
        ToolTip1.SetToolTip(Label9, TEKST(161))
        ToolTip1.SetToolTip(ListBox1, TEKST(161))
        Label11.Text = TEKST(30)
        Label27.Text = TEKST(246)
        Label26.Text = TEKST(249)
        ToolTipDataUitwisseling.SetToolTip(Label26, TEKST(255))
        ToolTipDataUitwisseling.SetToolTip(txtDataPocketLRS, TEKST(255))
        Label25.Text = TEKST(250)
        ToolTipDataUitwisseling.SetToolTip(Label25, TEKST(256))
        ToolTipDataUitwisseling.SetToolTip(txtDataBST, TEKST(256))
        Label24.Text = TEKST(251)
        ToolTipDataUitwisseling.SetToolTip(Label24, TEKST(257))
        ToolTipDataUitwisseling.SetToolTip(txtDataAsbest, TEKST(257))
        Label16.Text = TEKST(247)
        Label21.Text = TEKST(249)
        ToolTipDataUitwisseling.SetToolTip(Label21, TEKST(252))
        ToolTipDataUitwisseling.SetToolTip(txtResultsPocketLRS, TEKST(252))
        Label22.Text = TEKST(250)
        ToolTipDataUitwisseling.SetToolTip(Label22, TEKST(253))
        ToolTipDataUitwisseling.SetToolTip(txtResultsBST, TEKST(253))
        Label23.Text = TEKST(251)
        ToolTipDataUitwisseling.SetToolTip(Label23, TEKST(254))
        ToolTipDataUitwisseling.SetToolTip(txtResultsAsbest, TEKST(254))
        lblApexResults.Text = TEKST(2062)
        ToolTipDataUitwisseling.SetToolTip(lblApexResults, TEKST(2063))
        ToolTipDataUitwisseling.SetToolTip(txtResultsAPEXExports, TEKST(2063))
        Label10.Text = TEKST(248)
        Label8.Text = TEKST(29)
        Label12.Text = TEKST(104)
        Label14.Text = TEKST(96)
        ToolTip2.SetToolTip(Label14, TEKST(156))
        ToolTip2.SetToolTip(txtLogbestanden, TEKST(156))

        Label69.Text = TEKST(355)
        ToolTip2.SetToolTip(Label69, TEKST(356))
        ToolTip2.SetToolTip(txtDirWijzigingen, TEKST(356))


        Label15.Text = TEKST(97)
        ToolTip2.SetToolTip(Label15, TEKST(153))
        ToolTip2.SetToolTip(txtDataSend, TEKST(153))
        Label17.Text = TEKST(105)
        Label18.Text = TEKST(112)
        ToolTip2.SetToolTip(Label18, TEKST(159))
        ToolTip2.SetToolTip(txtBestandsnaam, TEKST(159))
        Label19.Text = TEKST(149)
        ToolTip2.SetToolTip(Label19, TEKST(152))
        ToolTip2.SetToolTip(txtDataReceive, TEKST(152))


        lblTussenHead.Text = TEKST(1866)
        lblTussenStatus.Text = TEKST(1868)
        ' Each intermediate-file tooltip joins the shared prefix TEKST(1867) with a file-specific
        ' text. Label, text box and browse button all get the same string.
        ToolTip2.SetToolTip(lblTussenStatus, TEKST(1867) & " " & TEKST(1863))
        ToolTip2.SetToolTip(txtTussenStatus, TEKST(1867) & " " & TEKST(1863))
        ToolTip2.SetToolTip(btnTussenStatus, TEKST(1867) & " " & TEKST(1863))
        lblTussenVoortgang.Text = TEKST(1869)
        ToolTip2.SetToolTip(lblTussenVoortgang, TEKST(1867) & " " & TEKST(1862))
        ToolTip2.SetToolTip(txtTussenVoortgang, TEKST(1867) & " " & TEKST(1862))
        ToolTip2.SetToolTip(btnTussenVoortgang, TEKST(1867) & " " & TEKST(1862))
        lblTussenOpdrachtbon.Text = TEKST(1870)
        ToolTip2.SetToolTip(lblTussenOpdrachtbon, TEKST(1867) & " " & TEKST(1861))
        ToolTip2.SetToolTip(txtTussenOpdrachtbon, TEKST(1867) & " " & TEKST(1861))
        ToolTip2.SetToolTip(btnTussenOpdrachtbon, TEKST(1867) & " " & TEKST(1861))
        lblTussenWijzigingen.Text = TEKST(1873)
        ToolTip2.SetToolTip(lblTussenWijzigingen, TEKST(1867) & " " & TEKST(1872))
        ToolTip2.SetToolTip(txtTussenWijzigingen, TEKST(1867) & " " & TEKST(1872))
        ToolTip2.SetToolTip(btnTussenWijzigingen, TEKST(1867) & " " & TEKST(1872))

        '---- Update velden ----
        lblUpdatesHead.Text = TEKST(2036)
        lblUpdatesLocaleBron.Text = TEKST(2037)
        ToolTip2.SetToolTip(lblUpdatesLocaleBron, TEKST(2039))
        ToolTip2.SetToolTip(txtUpdatesLocaleBron, TEKST(2039))
        ToolTip2.SetToolTip(cmdUpdatesLocaleBron, TEKST(2039))

        optUpdateGeenControleService.Text = TEKST(2045)
        ToolTip2.SetToolTip(optUpdateGeenControleService, TEKST(2046))

        btnToevoegen.Text = TEKST(106)
        btnWijzigen.Text = TEKST(107)
        btnVerwijderen.Text = TEKST(108)
        lblInspecteurs.Text = TEKST(277)
        btnInspecteurAdd.Text = TEKST(278)
        btnInspecteurChange.Text = TEKST(279)
        btnInspecteurDel.Text = TEKST(280)

        lblInspecteur1.Text = TEKST(281)
        lblInspecteur2.Text = TEKST(282)
        lblInspecteur3.Text = TEKST(283)
        lblInspecteur4.Text = TEKST(284)
        lblInspecteur5.Text = TEKST(285)
        lblInspecteur6.Text = TEKST(286)
        lblInspecteur7.Text = TEKST(287)
        lblInspecteur8.Text = TEKST(288)
        lblInspecteur9.Text = TEKST(289)
        lblInspecteur10.Text = TEKST(290)
        lblInspecteur11.Text = TEKST(291)
        chkInspecteur1.Text = TEKST(292)
        chkInspecteur2.Text = TEKST(293)
        chkInspecteur3.Text = TEKST(294)
        btnInspecteurSubOK.Text = TEKST(296)
        btnInspecteurSubQuit.Text = TEKST(295)

        lblInspecteur12.Text = TEKST(1901)

        Label31.Text = TEKST(303)
        ToolTip1.SetToolTip(Label31, TEKST(304))
        ToolTip1.SetToolTip(txtConfigLRS, TEKST(304))
        ' The Pocket LRS configuration path row appears only when gsModusPOCKETLRS is exactly "1";
        ' any other value, including empty, hides label, text box and browse button.
        If gsModusPOCKETLRS <> "1" Then
            Label31.Visible = False
            txtConfigLRS.Visible = False
            btnBrowseCfgLRS.Visible = False
        End If

        lblVerbindingOverig.Text = TEKST(351)
        chkCheckIsConnenctionAvailable.Text = TEKST(1886)
        ' The defaults here are not symmetric. This box is checked for every value except "0",
        ' while the comm-mode box below is checked only for "1". For example, an empty setting
        ' gives checked here and unchecked below.
        If gsCheckIsConnenctionAvailable = "0" Then
            chkCheckIsConnenctionAvailable.Checked = False
        Else
            chkCheckIsConnenctionAvailable.Checked = True
        End If
        chkCheckCommModusRunning.Text = TEKST(1897)
        If gsCommModusCheckRunning = "1" Then
            chkCheckCommModusRunning.Checked = True
        Else
            chkCheckCommModusRunning.Checked = False
        End If

        Label32.Text = TEKST(306)
        Label34.Text = TEKST(307)
        lblKleur1.Text = TEKST(309)
        lblKleur2.Text = TEKST(310)
        lblKleur3.Text = TEKST(311)
        lblKleur4.Text = TEKST(312)
        lblKleur5.Text = TEKST(313)
        ToolTip1.SetToolTip(Label34, TEKST(308))
        ToolTip1.SetToolTip(lblKleur1, TEKST(308))
        ToolTip1.SetToolTip(lblKleur2, TEKST(308))
        ToolTip1.SetToolTip(lblKleur3, TEKST(308))
        ToolTip1.SetToolTip(lblKleur4, TEKST(308))
        ToolTip1.SetToolTip(lblKleur5, TEKST(308))

        lblKleur6.Text = TEKST(1757)
        lblKleur7.Text = TEKST(1758)
        ToolTip1.SetToolTip(lblKleur6, TEKST(308))
        ToolTip1.SetToolTip(lblKleur7, TEKST(308))

        ' History colours are read from positions 1 to 7 of gcKleurenHistory and applied to the
        ' sample labels, so each label shows its own colour; position 0 is not read.
        lblKleur1.ForeColor = gcKleurenHistory(1)
        lblKleur2.ForeColor = gcKleurenHistory(2)
        lblKleur3.ForeColor = gcKleurenHistory(3)
        lblKleur4.ForeColor = gcKleurenHistory(4)
        lblKleur5.ForeColor = gcKleurenHistory(5)
        lblKleur6.ForeColor = gcKleurenHistory(6)
        lblKleur7.ForeColor = gcKleurenHistory(7)

        Label35.Text = TEKST(323)
        Label36.Text = TEKST(324)
        Label39.Text = TEKST(325)
        Label37.Text = TEKST(326)
        Label38.Text = TEKST(326)
        chkHistOpschonen.Text = TEKST(327)

        txtHistOpschVerz.Value = gdHistorieOpschonenVerzonden
        txtHistOpschOntv.Value = gdHistorieOpschonenOntvangen
        ' Checked for any stored value other than "0", so a missing or blank setting turns startup
        ' cleanup on.
        If gdHistorieOpschonenStartup = "0" Then
            chkHistOpschonen.Checked = False
        Else
            chkHistOpschonen.Checked = True
        End If

        Label41.Text = TEKST(337)
        Label43.Text = TEKST(338)
        Label40.Text = TEKST(339)
        chkObjectenOverrule.Text = TEKST(340)
        ToolTip1.SetToolTip(chkObjectenOverrule, TEKST(341))
        chkObjectenOverrule.Checked = False
        If gsOverruleModusDatabase = "1" Then chkObjectenOverrule.Checked = True


        '--- Database: kopieren benodigde info in eigen database --
        chkObjectenDatabaseDoNotCopy.Text = TEKST(1985)
        ToolTip1.SetToolTip(chkObjectenDatabaseDoNotCopy, TEKST(1986))
        chkObjectenDatabaseDoNotCopy.Checked = False
        ' This box has the opposite sense to its setting. It is checked when gsDBCopy is "0",
        ' meaning copying is off, and unchecked for "1" or any other value.
        If gsDBCopy = "0" Then chkObjectenDatabaseDoNotCopy.Checked = True


        ' Single selection is the default; the multi option is set only when the stored flag is
        ' "1".
        optSelectieInspecteursSingle.Checked = True
        If gsInspecteursLijstMultiSelect = "1" Then
            optSelectieInspecteursMulti.Checked = True
        End If

        chkVragenOrdernummer.Text = TEKST(1838)
        ToolTip1.SetToolTip(chkVragenOrdernummer, TEKST(1839))
        chkVragenOrdernummer.Checked = False
        If gsVraagOrdernummer = "1" Then
            chkVragenOrdernummer.Checked = True
        End If

        chkStartOnlyOnce.Text = TEKST(1970)
        ToolTip1.SetToolTip(chkStartOnlyOnce, TEKST(1971))
        chkStartOnlyOnce.Checked = False
        If gsStartOnlyOnce = "1" Then
            chkStartOnlyOnce.Checked = True
        End If

        Label48.Text = TEKST(1745)
        Label47.Text = TEKST(1746)
        ToolTip1.SetToolTip(txtNorratecPlanningQuery, TEKST(1747))
        Label46.Text = TEKST(1748)
        ToolTip1.SetToolTip(updAantalDagenVerwerken, TEKST(1751))
        Label45.Text = TEKST(1749)
        ToolTip1.SetToolTip(dtpVerwerkPlanning, TEKST(1752))
        tabNorratecPlanning.Text = TEKST(1750)


        Label96.Text = TEKST(1827)
        ToolTip1.SetToolTip(txtNorratecPlanningEmailFouten, TEKST(1828))


        btnKoppelInspectierondeAdd.Text = TEKST(106)
        ToolTip1.SetToolTip(btnKoppelInspectierondeAdd, TEKST(1742))
        btnKoppelInspectierondeChange.Text = TEKST(107)
        ToolTip1.SetToolTip(btnKoppelInspectierondeChange, TEKST(1743))
        btnKoppelInspectierondeDel.Text = TEKST(108)
        ToolTip1.SetToolTip(btnKoppelInspectierondeDel, TEKST(1744))

        btnKoppelCodeAdd.Text = TEKST(1731)
        ToolTip1.SetToolTip(btnKoppelCodeAdd, TEKST(1732))
        btnKoppelCodeChange.Text = TEKST(1733)
        ToolTip1.SetToolTip(btnKoppelCodeChange, TEKST(1734))
        btnKoppelCodeDel.Text = TEKST(1735)
        ToolTip1.SetToolTip(btnKoppelCodeDel, TEKST(1736))

        Label56.Text = TEKST(1737)
        Label58.Text = TEKST(1738)
        Label57.Text = TEKST(1739)

        cmdKoppelInspQuit.Text = TEKST(295)
        cmdKoppelInspOK.Text = TEKST(296)

        Label50.Text = TEKST(1726)
        Label52.Text = TEKST(1727)
        Label51.Text = TEKST(1728)
        Label49.Text = TEKST(1729)
        chkKoppelInspCodeIDAanv.Text = TEKST(1730)
        chkKoppelInspCodeNorm.Text = TEKST(1730)
        btnKoppelInspectierondeSubQuit.Text = TEKST(295)
        btnKoppelInspectierondeSubOK.Text = TEKST(296)

        '--- NORRATEC planning ----
        Label54.Text = TEKST(1778)
        Label55.Text = TEKST(1779)
        ToolTip1.SetToolTip(updNORRATECPlanningControleerFlag, TEKST(1780))
        Label60.Text = TEKST(1785)
        Label62.Text = TEKST(1786)
        chkTonenVoortgang1.Text = TEKST(1787)
        ToolTip1.SetToolTip(chkTonenVoortgang1, TEKST(1788))
        chkTonenVoortgang2.Text = TEKST(1789)
        ToolTip1.SetToolTip(chkTonenVoortgang2, TEKST(1790))
        chkTonenVoortgang3.Text = TEKST(1791)
        ToolTip1.SetToolTip(chkTonenVoortgang3, TEKST(1792))
        chkTonenVoortgang4.Text = TEKST(1793)
        ToolTip1.SetToolTip(chkTonenVoortgang4, TEKST(1794))

        ' Boxes 3 and 4 belong to NORRATEC planning and are visible only when gsModusPlanningDef
        ' is "1".
        chkTonenVoortgang3.Visible = False
        chkTonenVoortgang4.Visible = False
        If gsModusPlanningDef = "1" Then
            chkTonenVoortgang3.Visible = True
            chkTonenVoortgang4.Visible = True
        End If

        ' Boxes 1 and 2 default to unchecked and turn on only for "1". Boxes 3 and 4 default to
        ' checked and turn off only for "0". A blank setting therefore leaves 1 and 2 off and 3
        ' and 4 on.
        chkTonenVoortgang1.Checked = False
        chkTonenVoortgang2.Checked = False
        chkTonenVoortgang3.Checked = True
        chkTonenVoortgang4.Checked = True

        If gsShowInVoortgangToegewezen = "1" Then chkTonenVoortgang1.Checked = True
        If gsShowInVoortgangVerwijderd = "1" Then chkTonenVoortgang2.Checked = True
        If gsNORRATECPlanningShowInVoortgangToegewezen = "0" Then chkTonenVoortgang3.Checked = False
        If gsNORRATECPlanningShowInVoortgangVerwijder = "0" Then chkTonenVoortgang4.Checked = False

        '--- Database LRS en Pocket LRS --
        Label67.Text = TEKST(351)
        Label66.Text = TEKST(352)
        ToolTip1.SetToolTip(Label66, TEKST(353))
        ToolTip1.SetToolTip(updVerversenObjectenOverzicht, TEKST(353))
        Label65.Text = TEKST(1779)

        chkNORRATECPlanningActief.Text = TEKST(1799)

        Label63.Text = TEKST(1800)


        lblExportDatabaseLRSMan.Text = TEKST(1804)
        ToolTip1.SetToolTip(lblExportDatabaseLRSMan, TEKST(1805))
        ToolTip1.SetToolTip(txtExportDatabaseLRSMan, TEKST(1805))

        lblExpLRS1.Text = TEKST(1883)
        lblExpLRS2.Text = TEKST(1877)
        lblExpLRS3.Text = TEKST(1879)
        ToolTip1.SetToolTip(lblExpLRS3, TEKST(1880))
        ToolTip1.SetToolTip(txtExpLRSSQLServer, TEKST(1880))
        lblExpLRS4.Text = TEKST(1881)
        ToolTip1.SetToolTip(lblExpLRS4, TEKST(1882))
        ToolTip1.SetToolTip(txtExpLRSSQLDatabase, TEKST(1882))
        lblExpLRS5.Text = TEKST(1887)
        optExpLRSSQLTypeLoginWindows.Text = TEKST(1892)
        optExpLRSSQLTypeLoginSQLServer.Text = TEKST(1893)
        ToolTip1.SetToolTip(optExpLRSSQLTypeLoginWindows, TEKST(1888))
        ToolTip1.SetToolTip(optExpLRSSQLTypeLoginSQLServer, TEKST(1889))
        lblExpLRS6.Text = TEKST(1890)
        lblExpLRS7.Text = TEKST(1891)


        ' Herstellen plaats detailonderdelen
        lblExportDatabaseLRSMan.Left = 6
        lblExportDatabaseLRSMan.Top = 147
        txtExportDatabaseLRSMan.Left = 169
        txtExportDatabaseLRSMan.Top = 145

        ' The browse button sits at the right edge of the Access path row, on the same Top as its
        ' text box.
        btnBrowseExportDatabaseLRSMan.Left = 589
        btnBrowseExportDatabaseLRSMan.Top = 145

        lblExpLRS3.Left = 6
        lblExpLRS3.Top = 147
        txtExpLRSSQLServer.Left = 169
        txtExpLRSSQLServer.Top = 145
        lblExpLRS4.Left = 6
        ' Each following row is placed relative to the one above, so moving the server row moves
        ' the whole SQL block with it.
        lblExpLRS4.Top = lblExpLRS3.Top + 22
        txtExpLRSSQLDatabase.Left = 169
        txtExpLRSSQLDatabase.Top = txtExpLRSSQLServer.Top + 22

        lblExpLRS5.Left = 6
        lblExpLRS5.Top = lblExpLRS4.Top + 22
        pnlExpLRSSQLTypeLogin.Left = 169
        pnlExpLRSSQLTypeLogin.Top = txtExpLRSSQLDatabase.Top + 22

        lblExpLRS6.Left = 6
        lblExpLRS6.Top = lblExpLRS5.Top + 22
        txtExpLRSSQLLogin.Left = 169
        txtExpLRSSQLLogin.Top = pnlExpLRSSQLTypeLogin.Top + 22
        lblExpLRS7.Left = 6
        lblExpLRS7.Top = lblExpLRS6.Top + 22
        txtExpLRSSQLPassword.Left = 169
        txtExpLRSSQLPassword.Top = txtExpLRSSQLLogin.Top + 22


        '--- Historie ----
        btnPnlHistQuit.Text = TEKST(7)

        btnHistMeeBijAdd.Text = TEKST(106)
        btnHistMeeBijDel.Text = TEKST(108)
        btnHistDataVanAdd.Text = TEKST(106)
        btnHistDataVanDel.Text = TEKST(108)

        lblHisKop.Text = TEKST(1808)
        lblHistMeeBij.Text = TEKST(1809)
        ToolTip1.SetToolTip(lblHistMeeBij, TEKST(1810))
        ToolTip1.SetToolTip(lstHistMeeBij, TEKST(1810))
        ToolTip1.SetToolTip(btnHistMeeBijAdd, TEKST(1810))
        lblHistDataVan.Text = TEKST(1811)
        ToolTip1.SetToolTip(lblHistDataVan, TEKST(1812))
        ToolTip1.SetToolTip(lstHistDataVan, TEKST(1812))
        ToolTip1.SetToolTip(btnHistDataVanAdd, TEKST(1812))
        Label70.Text = TEKST(1813)
        btnPanelHistOK.Text = TEKST(1814)

        lblAfw1.Text = TEKST(1959)
        chkAfwResAlleEerder.Text = TEKST(1960)
        ToolTip1.SetToolTip(chkAfwResAlleEerder, TEKST(1961))
        lblAfw2.Text = TEKST(1962)
        chkAfwResultaten.Text = TEKST(1963)
        ToolTip1.SetToolTip(chkAfwResultaten, TEKST(1964))
        chkAfwActie.Text = TEKST(1965)
        ToolTip1.SetToolTip(chkAfwActie, TEKST(1966))
        chkAfwOpmerking.Text = TEKST(1967)
        ToolTip1.SetToolTip(chkAfwOpmerking, TEKST(1968))
        lblAfw3.Text = TEKST(1973)
        optAfwMeeAlle.Text = TEKST(1974)
        ToolTip1.SetToolTip(optAfwMeeAlle, TEKST(1975))
        optAfwMeeLaatste.Text = TEKST(1976)
        ToolTip1.SetToolTip(optAfwMeeLaatste, TEKST(1977))


        '--- Email ----
        tabEmail.Text = TEKST(378)
        chkEmailActief.Text = TEKST(403)
        lblEmailWijzig1.Text = TEKST(383)
        lblEmailWijzig2.Text = TEKST(384)
        chkEmailWijzig1.Text = TEKST(385)
        ToolTip1.SetToolTip(chkEmailWijzig1, TEKST(386))
        chkEmailWijzig2.Text = TEKST(387)
        ToolTip1.SetToolTip(chkEmailWijzig2, TEKST(388))
        lblEmailWijzig3.Text = TEKST(389)
        ToolTip1.SetToolTip(txtEmailWijzig, TEKST(390))
        lblEmailWijzig4.Text = TEKST(391)
        ToolTip1.SetToolTip(txtEmailWijzigNamen, TEKST(392))
        lblEmailAlg1.Text = TEKST(393)
        lblEmailAlg2.Text = TEKST(394)
        ToolTip1.SetToolTip(txtEmailAlgSMTP, TEKST(395))
        lblEmailAlg3.Text = TEKST(396)
        ToolTip1.SetToolTip(txtEmailAlgSMTPPort, TEKST(397))
        lblEmailAlg5.Text = TEKST(398)
        ToolTip1.SetToolTip(txtEmailAlgAfzNaam, TEKST(399))
        lblEmailAlg4.Text = TEKST(400)
        ToolTip1.SetToolTip(txtEmailAlgAfzEmail, TEKST(401))

        '--- Database E-mail ----
        chkEmailActief.Checked = False
        If gsEmailAlgActief = "1" Then
            chkEmailActief.Checked = True
        End If

        chkEmailWijzig1.Checked = False
        ' Each email flag checks its box only for "1". The address and name fields are copied as
        ' stored, with no validation here.
        If gsEmailWijzigformModus = "1" Then chkEmailWijzig1.Checked = True
        chkEmailWijzig2.Checked = False
        If gsEmailWijzigformDelete = "1" Then chkEmailWijzig2.Checked = True
        txtEmailWijzig.Text = gsEmailWijzigformAdres
        txtEmailWijzigNamen.Text = gsEmailWijzigformAdresNaam

        ' The SMTP port goes in as text; it is not parsed or range-checked at load time.
        txtEmailAlgSMTP.Text = gsEmailSMTP
        txtEmailAlgSMTPPort.Text = gsEmailSMTPPort
        txtEmailAlgAfzEmail.Text = gsEmailVan
        txtEmailAlgAfzNaam.Text = gsEmailVanNaam
        ' The reply-to address follows the sender, as saving stores it; the sender stays as loaded.
        gsEmailVanAntwoordAdres = gsEmailVan

        ' The handler is called directly because setting Checked only raises CheckedChanged when
        ' the value really changes. Without this call, a form loaded with email off (Checked
        ' already False) would never update the controls that depend on the box.
        chkEmailActief_CheckedChanged(sender, e)

        '--- Database email 
        '---------------
        ' fraai maken
        Dim tmp1 As String
        ' Trailing colon removal: a stored text "E-mail database:" is shown as "E-mail database"
        ' because here it serves as a heading rather than a field label.
        tmp1 = TEKST(425)
        If tmp1.EndsWith(":") Then
            tmp1 = tmp1.Substring(0, tmp1.Length - 1)
        End If
        lblEmailDatabase.Text = tmp1

        lblEmailDatabase1.Text = TEKST(1877)
        lblEmailDatabase2.Text = TEKST(1878)
        ToolTip1.SetToolTip(lblEmailDatabase2, TEKST(426))
        ToolTip1.SetToolTip(txtEmailAlgMap, TEKST(426))
        lblEmailDatabase3.Text = TEKST(1879)
        ToolTip1.SetToolTip(lblEmailDatabase3, TEKST(1880))
        ToolTip1.SetToolTip(txtEmailSQLServer, TEKST(1880))
        lblEmailDatabase4.Text = TEKST(1881)
        ToolTip1.SetToolTip(lblEmailDatabase4, TEKST(1882))
        ToolTip1.SetToolTip(txtEmailSQLDatabase, TEKST(1882))
        lblEmailDatabase5.Text = TEKST(1887)
        optEmailSQLTypeLoginWindows.Text = TEKST(1892)
        optEmailSQLTypeLoginSQLServer.Text = TEKST(1893)
        ToolTip1.SetToolTip(optEmailSQLTypeLoginWindows, TEKST(1888))
        ToolTip1.SetToolTip(optEmailSQLTypeLoginSQLServer, TEKST(1889))
        lblEmailDatabase6.Text = TEKST(1890)
        lblEmailDatabase7.Text = TEKST(1891)

        ' gegevens vullen
        ' Herstellen plaats detailonderdelen
        lblEmailDatabase2.Left = 3
        lblEmailDatabase2.Top = 245
        txtEmailAlgMap.Left = 168
        txtEmailAlgMap.Top = 244
        btnEmailAlgSelectMap.Left = 587
        btnEmailAlgSelectMap.Top = 244

        lblEmailDatabase3.Left = 3
        lblEmailDatabase3.Top = 245
        txtEmailSQLServer.Left = 168
        txtEmailSQLServer.Top = 244

        lblEmailDatabase4.Left = 3
        lblEmailDatabase4.Top = 268
        txtEmailSQLDatabase.Left = 168
        txtEmailSQLDatabase.Top = 267

        lblEmailDatabase5.Left = 3
        ' Below the database row, each row sits 22 pixels under the previous one, so shifting
        ' lblEmailDatabase4 or txtEmailSQLDatabase shifts everything under it.
        lblEmailDatabase5.Top = lblEmailDatabase4.Top + 22
        pnlEmailSQLTypeLogin.Left = 168
        pnlEmailSQLTypeLogin.Top = txtEmailSQLDatabase.Top + 22

        lblEmailDatabase6.Left = 3
        lblEmailDatabase6.Top = lblEmailDatabase5.Top + 22
        txtEmailSQLLogin.Left = 168
        txtEmailSQLLogin.Top = pnlEmailSQLTypeLogin.Top + 22
        lblEmailDatabase7.Left = 3
        lblEmailDatabase7.Top = lblEmailDatabase6.Top + 22
        txtEmailSQLPassword.Left = 168
        txtEmailSQLPassword.Top = txtEmailSQLLogin.Top + 22

        '-- Enable disable
        If Email.gsDatabaseEmailType = "1" Then ' SQL Server
            optTypeDatabaseSQL.Checked = True
        Else
            optTypeDatabaseAccess.Checked = True ' compatibility zet MS Access
        End If
        txtEmailAlgMap.Text = Email.gsDatabaseEmail

        txtEmailSQLServer.Text = Email.gsDatabaseEmailSQLServer
        txtEmailSQLDatabase.Text = Email.gsDatabaseEmailSQLDatabase
        ' Login type "1" means SQL Server authentication; anything else selects Windows
        ' authentication. The login and password are copied into the boxes regardless.
        If Email.gsDatabaseEmailSQLServerLoginType = "1" Then
            optEmailSQLTypeLoginSQLServer.Checked = True
        Else
            optEmailSQLTypeLoginWindows.Checked = True
        End If
        txtEmailSQLLogin.Text = Email.gsDatabaseEmailSQLServerLogin
        txtEmailSQLPassword.Text = Email.gsDatabaseEmailSQLServerPassword

        '--- Historische waarden: extra op te nemen hist. waarden ----
        lblHistExtraOpnemen.Text = TEKST(1819)
        chkExtraOpnActies.Text = TEKST(1820)
        ToolTip1.SetToolTip(chkExtraOpnActies, TEKST(1821))
        chkExtraOpnOpm.Text = TEKST(1822)
        ToolTip1.SetToolTip(chkExtraOpnOpm, TEKST(1823))

        TabPage1.Text = TEKST(1853) ' locatie databasemachine
        TabPage2.Text = TEKST(1854) ' Databases
        TabPage3.Text = TEKST(1855) ' Geavanceerd

        lblDatabaseMachine.Text = TEKST(1856)
        ToolTip1.SetToolTip(lblDatabaseMachine, TEKST(1857))
        ToolTip1.SetToolTip(txtDatabaseMachine, TEKST(1857))
        ToolTip1.SetToolTip(btnBrowseDatabaseMachine, TEKST(1857))
        txtDatabaseMachine.Text = gsDatabaseMachine


        '--- Credo ----
        tabCredo.Text = TEKST(1910)
        lblCredo1.Text = TEKST(1907)
        lblCredo2.Text = TEKST(1908)
        ToolTip1.SetToolTip(lblCredo2, TEKST(1909))
        ToolTip1.SetToolTip(txtPathCredo, TEKST(1909))
        ToolTip1.SetToolTip(btnBrowseCredoData, TEKST(1909))
        lblCredo3.Text = TEKST(1915)
        chkCredo1.Text = TEKST(1916)
        lblCredo4.Text = TEKST(1922)
        lblCredo5.Text = TEKST(1923)
        lblCredo6.Text = TEKST(1924)
        ToolTip1.SetToolTip(txtMaxMb, TEKST(1925))

        lblCredo7.Text = TEKST(1926)
        ToolTip1.SetToolTip(lblCredo7, TEKST(1927))
        ToolTip1.SetToolTip(txtPathHotspotEditor, TEKST(1927))
        ToolTip1.SetToolTip(btnBrowseHotspotEditor, TEKST(1927))

        lblCredo8.Text = TEKST(1928)
        ToolTip1.SetToolTip(lblCredo8, TEKST(1929))
        ToolTip1.SetToolTip(txtPathHotspotEditorConfig, TEKST(1929))
        ToolTip1.SetToolTip(btnBrowseHotspotEditorConfig, TEKST(1929))


        ' Credo
        txtPathCredo.Text = gsDirCredoEquipmentData
        txtPathHotspotEditor.Text = gsDirHotspotEditor
        txtPathHotspotEditorConfig.Text = gsDirHotspotEditorConfig

        ' The ISD controls are reset to 0 and disabled first, so a flag other than "1" always
        ' shows a disabled, zero box.
        chkCredo1.Checked = False
        UpDownCredo1.Value = 0
        UpDownCredo1.Enabled = False
        If gsCredoMakeISD = "1" Then
            chkCredo1.Checked = True
            UpDownCredo1.Enabled = True
            ' The value 1 is set before the parse, so a stored number that CInt cannot convert, or
            ' that the control rejects, leaves 1 in place because On Error Resume Next skips the
            ' failed assignment.
            UpDownCredo1.Value = 1
            On Error Resume Next
            UpDownCredo1.Value = CInt(gsCredoMakeISDNr)
            On Error GoTo 0
        End If
        ' The -1 default survives a failed conversion. Any result of 10 or below, including that
        ' -1, is replaced by 1000. For example, "abc" gives -1 and then 1000, "8" becomes 1000,
        ' and "250" stays 250.
        Dim tmpCredoMb As Integer = -1
        On Error Resume Next
        tmpCredoMb = CInt(gsCredoConvBackgroundMaxSize)
        On Error GoTo 0
        If tmpCredoMb <= 10 Then
            tmpCredoMb = 1000
        End If
        txtMaxMb.Text = tmpCredoMb.ToString
        ' The Credo tab is removed unless gsModusCredo is "1". The removal is wrapped in On Error
        ' so that a tab already gone does not stop the load.
        If gsModusCredo = "1" Then
            ' NOP
        Else
            On Error Resume Next
            TabControl1.TabPages.Remove(tabCredo)
            On Error GoTo 0
        End If


        '--- Data in en uit gaande data Syrilin ----
        tabXMLSyrilin.Text = "im/export Syrilin"
        lblXMLSyrilin.Text = "Locatie mappen voor import/export XML bestanden Syrilin"
        lblXMLSyrilinImport.Text = "Locatie import XML Syrilin:"
        ToolTip2.SetToolTip(lblXMLSyrilinImport, "Selecteer de map waar de XML importbestanden door Syrilin worden geplaatst")
        ToolTip2.SetToolTip(txtXMLSyrilinImport, "Selecteer de map waar de XML importbestanden door Syrilin worden geplaatst")
        lblXMLSyrilinExport.Text = "Locatie export XML Syrilin:"
        ToolTip2.SetToolTip(lblXMLSyrilinExport, "Selecteer de map waar de XML exportbestanden geplaatst moeten worden zodat Syrilin deze kan verwerken")
        ToolTip2.SetToolTip(txtXMLSyrilinExport, "Selecteer de map waar de XML exportbestanden geplaatst moeten worden zodat Syrilin deze kan verwerken")
        lblXMLSyrilin2.Text = "Bij fouten tijdens im/export e-mail verzenden aan"
        lblXMLSyrilinVerzendenAan.Text = "Verzenden aan:"
        ToolTip2.SetToolTip(txtXMLSyrilinEmailVerzendenAan, "Voer de e-mail adressen in gescheiden door ; waaraan een e-mail verzonden moet worden bij fouten tijdens de im/export van XML bestanden van Syrilin")

        txtXMLSyrilinImport.Text = gsDirXMLSyrilinImport
        txtXMLSyrilinExport.Text = gsDirXMLSyrilinExport
        ' The import-backup folder is filled from the globals as well, though no caption or
        ' tooltip is set for it in this handler.
        txtXMLSyrilinImportBackup.Text = gsDirXMLSyrilinImportBackup
        txtXMLSyrilinEmailVerzendenAan.Text = gsXMLSyrilinEmailAan

        ' As with Credo, the Syrilin tab stays only when its mode flag is "1"; otherwise it is
        ' removed with errors ignored.
        If gsModusSyrilin = "1" Then
            ' NOP
        Else
            On Error Resume Next
            TabControl1.TabPages.Remove(tabXMLSyrilin)
            On Error GoTo 0
        End If


        '--- OK, Quit ---
        btnOK.Text = TEKST(8)
        btnCancel.Text = TEKST(7)

        '---- DATA: waarden uit inifile halen ------------
        txtDataSend.Text = gsDirDataSend
        txtDataReceive.Text = gsDirDataReceived
        txtDataPocketLRS.Text = gsDirDataPocketLRS
        txtDataBST.Text = gsDirDataBST
        txtDataAsbest.Text = gsDirDataAsbest
        txtResultsPocketLRS.Text = gsDirResultsPocketLRS
        txtResultsBST.Text = gsDirResultsBST
        txtResultsAsbest.Text = gsDirResultsAsbest
        txtResultsAPEXExports.Text = gsDirAPEXDataReceived
        txtResultsAsbestEindcontrole.Text = gsDirResultsAsbestEindcontrole
        '--- OPMAAK: waarden uit Inifile halen --------------
        txtDBSource.Text = gsDBSourceWerk
        txtDbTable.Text = gsDbTabel
        '--- OVERIG: waarden uit inifile halen --------------------
        txtLogbestanden.Text = gsDirLogFiles
        txtConfigLRS.Text = gsDirConfigPocketLRS
        txtDirWijzigingen.Text = gsDirWijzigingen

        ' Export van de Database van LRS manager naar de Interface
        txtExportDatabaseLRSMan.Text = gsDirExportDBLRSManager
        ' Export type "1" selects SQL Server and anything else selects Access. The login-type rule
        ' is the same as for the email database: "1" means SQL Server login, otherwise Windows.
        If gsExportDBLRSManagerType = "1" Then
            optExpLRSSQL.Checked = True
        Else
            optExpLRSAccess.Checked = True ' compatibility
        End If
        txtExpLRSSQLServer.Text = gsExportDBLRSManagerSQLServer
        txtExpLRSSQLDatabase.Text = gsExportDBLRSManagerDatabase
        If gsExportDBLRSManagerSQLServerLoginType = "1" Then
            optExpLRSSQLTypeLoginSQLServer.Checked = True
        Else
            optExpLRSSQLTypeLoginWindows.Checked = True
        End If
        txtExpLRSSQLLogin.Text = gsExportDBLRSManagerSQLServerLogin
        txtExpLRSSQLPassword.Text = gsExportDBLRSManagerSQLServerPassword


        ' Tussenbestanden
        txtTussenStatus.Text = gsDirStatusTussenbestand
        txtTussenVoortgang.Text = gsDirVoortgangTussenbestand
        txtTussenOpdrachtbon.Text = gsDirOpdrachtbonnenTussenbestand
        txtTussenWijzigingen.Text = gsDirWijzigingenTussenbestand


        ' Updates software
        tmp = ProperPath(IniFileUpdField.GetString("UpdateFieldsoftware", "LocalSource", ""))
        txtUpdatesLocaleBron.Text = tmp
        ' DoNotCheckUpdateService defaults to "0" when missing; only "1" checks the box.
        tmp = IniFileUpdField.GetString("UpdateFieldsoftware", "DoNotCheckUpdateService", "0")

        If tmp = "1" Then
            optUpdateGeenControleService.Checked = True
        Else
            optUpdateGeenControleService.Checked = False
        End If

        '----- OPMAAK database----
        txtDbOpmaak.Text = gsDbOpmaak
        txtDbInfo.Text = gsDbInfo

        '----- OPMAAK bestandsnaam: bestandsnaam overbrengen  --------------------
        txtBestandsnaam.Text = gsBestandsnaamOpmaak


        '----- VERBINDING ---------------
        ' Vullen van objecten op form

        ' Vullen met Poorten
        ' Textboxes en comboboxes worden gevuld
        ' Listbox FTP Flex met enkel FTP poorten
        lbAutoSet = True
        TextBoxFTPPort.Text = gsFTPPort
        TextBoxPPCport.Text = gsPPCPort
        lbAutoSet = False
        FillComboBoxIp()

        '-----FTP/VAST: vullen flexbus poorten -------
        ' Flexbus ports 
        lstFTPFlex.Items.Clear()
        If giNrPoorten > 0 Then
            i = giNrPoorten
            For teller = 1 To i
                lstFTPFlex.Items.Add(gsPoorten(teller - 1).Number)
            Next
        End If

        ' Change and delete start disabled and are enabled only when at least one port is listed,
        ' in which case the first entry is selected so the buttons have something to act on.
        btnFTPFlexDel.Enabled = False
        btnFTPFlexChange.Enabled = False

        If lstFTPFlex.Items.Count > 0 Then
            lstFTPFlex.SelectedIndex = 0
            btnFTPFlexDel.Enabled = True
            btnFTPFlexChange.Enabled = True
        End If


        ' ----- Inspecteurs: vullen ----
        lstInspecteurs.Items.Clear()
        ' gsInspectorInfo is read one-based, entries 1 to giNrInspectorInfo. Each line is the
        ' nickname, plus the description in brackets when it is not empty. For example, nickname
        ' "Nick" with description "Desc" shows as "Nick (Desc)", and with a blank description just
        ' "Nick".
        If giNrInspectorInfo > 0 Then
            i = giNrInspectorInfo
            For teller = 1 To i
                tmp = gsInspectorInfo(teller).Nickname
                If gsInspectorInfo(teller).Description <> "" Then
                    tmp = tmp & " (" & gsInspectorInfo(teller).Description & ")"
                End If
                lstInspecteurs.Items.Add(tmp)
            Next
        End If
        ' The inspector edit panel is centred on the form and hidden. With the form 650 wide and a
        ' panel 400 wide, Left becomes (650 - 400) / 2 = 125. The same centring is repeated for
        ' the linked-round panels and the history panel below.
        With frmInspecteurs
            .Left = (Me.Width - .Width) / 2
            .Top = (Me.Height - .Height) / 2
            .Visible = False
        End With
        ' Both change flags are cleared after the list is filled, so filling the list itself does
        ' not count as an edit.
        lbInspecChange = False
        lbInspecNicknameChange = False

        With pnlKoppelInspectieronde
            .Left = (Me.Width - .Width) / 2
            .Top = (Me.Height - .Height) / 2
            .Visible = False
        End With

        With pnlKoppelInspectierondeSub
            .Left = (Me.Width - .Width) / 2
            .Top = (Me.Height - .Height) / 2
            .Visible = False
        End With

        '-------------Historie------------------------
        With pnlHist
            .Left = (Me.Width - .Width) / 2
            .Top = (Me.Height - .Height) / 2
            .Visible = False
        End With

        '------Controle NORRATEC Planning-------
        If gsModusPlanningDef = "1" Then
            ' NORRATEC planning actief
            chkNORRATECPlanningActief.Checked = True
            If gsModusPlanningViaConfig = "0" Then chkNORRATECPlanningActief.Checked = False

            With dtpVerwerkPlanning
                .Format = DateTimePickerFormat.Custom
                .CustomFormat = "HH:mm"
                .ShowUpDown = True
                ' The picker shows hours and minutes only. It starts at 12:00 today and is then
                ' set from the stored time; if that conversion fails, the error is skipped and
                ' 12:00 remains.
                .Value = CDate(Date.Now.Date & " 12:00")
                On Error Resume Next
                .Value = CDate(Date.Now.Date & "  " & gsNorratecPlanningTijd)
                On Error GoTo 0
            End With
            With updAantalDagenVerwerken
                ' The days-ahead control is limited to 1 to 10 with default 7. A stored value
                ' outside that range, or one that is not a number, raises an error that is
                ' skipped, so for example "15" or "x" leaves 7 while "3" gives 3.
                .Minimum = 1
                .Maximum = 10
                .Value = 7
                On Error Resume Next
                .Value = CInt(gsNorratecPlanningDagenVooruit)
                On Error GoTo 0
            End With
            txtNorratecPlanningQuery.Text = gsNorratecPlanningQuery
            With lstKoppelInspectieronde
                .Items.Clear()
                ' Linked inspection rounds are read one-based, entries 1 to liNrKoppelLiftInsp,
                ' showing only the Inspectie field. Change and delete stay disabled until the user
                ' selects an entry.
                If liNrKoppelLiftInsp > 0 Then
                    For teller = 1 To liNrKoppelLiftInsp
                        .Items.Add(lsKoppelLiftInsp(teller).Inspectie)
                    Next
                End If
            End With
            btnKoppelInspectierondeChange.Enabled = False
            btnKoppelInspectierondeDel.Enabled = False
            With updNORRATECPlanningControleerFlag
                ' The check interval is limited to 1 to 100 with default 10; an invalid or
                ' out-of-range stored value leaves 10.
                .Minimum = 1
                .Maximum = 100
                .Value = 10
                On Error Resume Next
                .Value = CInt(gsNorratecPlanningControleFlag)
                On Error GoTo 0
            End With

            txtNorratecPlanningEmailFouten.Text = gsNorratecPlanningEmailFouten
        Else
            ' NOP
            On Error Resume Next
            ' Outside planning mode the planning tab is removed, and none of its controls are
            ' filled.
            TabControl1.TabPages.Remove(tabNorratecPlanning)
            On Error GoTo 0
        End If

        '------ Historisch -----
        ' Controle of database gebruikt wordt...
        If gsModusDatabase = "1" Or gsModusCredo = "1" Then
            If gsModusCredo = "1" Then
                ' Credo
                On Error Resume Next
                TabControl1.TabPages.Remove(TabOpmaak)
                On Error GoTo 0
                Label1.Enabled = False
                Label13.Enabled = False
                Label10.Enabled = False
                txtDBSource.Enabled = False
                Label5.Enabled = False
                txtDbTable.Enabled = False
                btnHelp1.Enabled = False
                btnBrowseDatabase.Enabled = False
                lblDatabaseMachine.Enabled = False
                txtDatabaseMachine.Enabled = False
                btnBrowseDatabaseMachine.Enabled = False
            Else
                ' database
                Label1.Visible = True
                Label13.Visible = True
                Label10.Visible = True
                txtDBSource.Visible = True
                Label5.Visible = True
                txtDbTable.Visible = True
                btnHelp1.Visible = True
                btnBrowseDatabase.Visible = True
            End If
            ' Vullen van overzicht
            FillListBox()
            Dim j As Integer
            With updVerversenObjectenOverzicht
                ' The refresh interval runs from 0 to 2000 in steps of 5, with default 10; a bad
                ' stored value keeps 10.
                .Minimum = 0
                .Maximum = 2000
                .Increment = 5
                .Value = 10
                On Error Resume Next
                .Value = CInt(gsVerversenObjectenOverzicht)
                On Error GoTo 0

            End With

            ' Vullen van geselecteerde inspecteurs en afdelingen in de listboxen
            ' 1. Inspecteurs niet mee
            lstHistMeeBij.Items.Clear()
            If giNrHistNietMeeBij > 0 Then
                j = giNrHistNietMeeBij
                For i = 1 To j
                    lstHistMeeBij.Items.Add(gsHistNietMeeBij(i).Naam)
                Next
            End If
            ' 2. Inspecteurs waarvan data niet overgezet mag worden
            lstHistDataVan.Items.Clear()
            If giNrHistDataNietVan > 0 Then
                j = giNrHistDataNietVan
                For i = 1 To j
                    lstHistDataVan.Items.Add(gsHistDataNietVan(i).Naam)
                Next
            End If

            ' 4, 5. Acties en opmerking toevoegen
            lblHistTechniek.Text = TEKST(373)
            ToolTip1.SetToolTip(lblHistTechniek, TEKST(374))
            ToolTip1.SetToolTip(cmbHistTechniek, TEKST(374))
            With cmbHistTechniek
                .Items.Clear()
                .Items.Add(TEKST(375))
                .Items.Add(TEKST(376))
                .Items.Add(TEKST(377))
                ' The stored technique is matched without regard to case. "CODE" maps to the third
                ' item, "IDPARA" to the second, and any other value, blank included, to the first.
                ' The loop selects the item whose text equals that choice, so "idpara" selects
                ' index 1.
                Select Case gsHistorischTechniek.ToUpper
                    Case "CODE"
                        tmp = TEKST(377)
                    Case "IDPARA"
                        tmp = TEKST(376)
                    Case Else
                        ' Meetpunt
                        tmp = TEKST(375)
                End Select
                For i = 0 To .Items.Count
                    If .Items.Item(i).ToString.ToUpper = tmp.ToUpper Then
                        .SelectedIndex = i
                        Exit For
                    End If
                Next
            End With

            ' The extra-actions and extra-remarks boxes are checked only when their flags are "1".
            If gsHistorischActieToevoegen = "1" Then
                chkExtraOpnActies.Checked = True
            Else
                chkExtraOpnActies.Checked = False
            End If
            If gsHistorischOpmerkingToevoegen = "1" Then
                chkExtraOpnOpm.Checked = True
            Else
                chkExtraOpnOpm.Checked = False
            End If
            ' When deviations are not kept, the four dependent flags are forced to "0" in the
            ' globals. The boxes below then come out unchecked and the "last only" option is
            ' chosen, whatever was stored before.
            If gsHistorischAfwOpnemen = "1" Then
                chkAfwResAlleEerder.Checked = True
            Else
                chkAfwResAlleEerder.Checked = False
                gsHistorischAfwResultaten = "0"
                gsHistorischAfwOpm = "0"
                gsHistorischAfwActie = "0"
                gsHistorischAfwMeesturen = "0"
            End If
            ' The handler is called directly, as with email above, so the dependent controls get
            ' the right enabled state even when Checked did not change. It runs before those
            ' dependent boxes are set.
            chkAfwResAlleEerder_CheckedChanged(sender, e)
            If gsHistorischAfwResultaten = "1" Then
                chkAfwResultaten.Checked = True
            Else
                chkAfwResultaten.Checked = False
            End If
            If gsHistorischAfwOpm = "1" Then
                chkAfwOpmerking.Checked = True
            Else
                chkAfwOpmerking.Checked = False
            End If
            If gsHistorischAfwActie = "1" Then
                chkAfwActie.Checked = True
            Else
                chkAfwActie.Checked = False
            End If
            ' Send-all is chosen only for "1"; every other value selects "last only".
            If gsHistorischAfwMeesturen = "1" Then
                optAfwMeeAlle.Checked = True
            Else
                optAfwMeeLaatste.Checked = True
            End If

        Else
            ' With neither mode active, the advanced tab of the connection tabs is removed and the
            ' database-source controls are hidden. The layout and history tabs are then removed,
            ' with errors ignored.
            TabControl2.TabPages.Remove(TabPage3)
            Label1.Visible = False
            Label13.Visible = False
            Label10.Visible = False
            txtDBSource.Visible = False
            Label5.Visible = False
            txtDbTable.Visible = False
            btnHelp1.Visible = False
            btnBrowseDatabase.Visible = False

            ' Remove tabs
            On Error Resume Next
            TabControl1.TabPages.Remove(TabOpmaak)
            TabControl1.TabPages.Remove(TabHistorischeWaarden)
            On Error GoTo 0
        End If
        ' Finally the General tab and the first connection sub-tab are selected and the log-file
        ' box gets focus. Errors are ignored because one of these tabs may have been removed
        ' above.
        On Error Resume Next
        TabControl1.SelectedTab = TabAlgemeen
        TabControl2.SelectedTab = TabPage1
        txtLogbestanden.Focus()
        On Error GoTo 0
    End Sub
#End Region

End Class
