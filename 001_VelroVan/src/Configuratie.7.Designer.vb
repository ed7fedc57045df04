Partial Class Configuratie
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.FocusTimer = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabAlgemeen = New System.Windows.Forms.TabPage()
        Me.optSelectieInspecteursMulti = New System.Windows.Forms.RadioButton()
        Me.optSelectieInspecteursSingle = New System.Windows.Forms.RadioButton()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.chkObjectenDatabaseDoNotCopy = New System.Windows.Forms.CheckBox()
        Me.chkStartOnlyOnce = New System.Windows.Forms.CheckBox()
        Me.chkVragenOrdernummer = New System.Windows.Forms.CheckBox()
        Me.chkTonenVoortgang2 = New System.Windows.Forms.CheckBox()
        Me.chkTonenVoortgang4 = New System.Windows.Forms.CheckBox()
        Me.chkTonenVoortgang3 = New System.Windows.Forms.CheckBox()
        Me.chkTonenVoortgang1 = New System.Windows.Forms.CheckBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.lblKleur7 = New System.Windows.Forms.Label()
        Me.lblKleur6 = New System.Windows.Forms.Label()
        Me.chkObjectenOverrule = New System.Windows.Forms.CheckBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.chkHistOpschonen = New System.Windows.Forms.CheckBox()
        Me.txtHistOpschOntv = New System.Windows.Forms.NumericUpDown()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtHistOpschVerz = New System.Windows.Forms.NumericUpDown()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.lblKleur5 = New System.Windows.Forms.Label()
        Me.lblKleur4 = New System.Windows.Forms.Label()
        Me.lblKleur3 = New System.Windows.Forms.Label()
        Me.lblKleur2 = New System.Windows.Forms.Label()
        Me.lblKleur1 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TabVerbinding = New System.Windows.Forms.TabPage()
        Me.chkCheckCommModusRunning = New System.Windows.Forms.CheckBox()
        Me.lblVerbindingOverig = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.chkCheckIsConnenctionAvailable = New System.Windows.Forms.CheckBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.btnFTPFlexDel = New System.Windows.Forms.Button()
        Me.btnFTPFlexChange = New System.Windows.Forms.Button()
        Me.btnFTPFlexAdd = New System.Windows.Forms.Button()
        Me.lstFTPFlex = New System.Windows.Forms.ListBox()
        Me.btnInspecteurDel = New System.Windows.Forms.Button()
        Me.btnInspecteurChange = New System.Windows.Forms.Button()
        Me.btnInspecteurAdd = New System.Windows.Forms.Button()
        Me.lstInspecteurs = New System.Windows.Forms.ListBox()
        Me.lblInspecteurs = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Line2 = New System.Windows.Forms.Label()
        Me.TextBoxPPCport = New System.Windows.Forms.TextBox()
        Me.TextBoxFTPPort = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBoxIP = New System.Windows.Forms.ComboBox()
        Me.TabPaden = New System.Windows.Forms.TabPage()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.optUpdateGeenControleService = New System.Windows.Forms.CheckBox()
        Me.txtUpdatesLocaleBron = New System.Windows.Forms.TextBox()
        Me.lblUpdatesLocaleBron = New System.Windows.Forms.Label()
        Me.lblUpdatesHead = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.cmdUpdatesLocaleBron = New System.Windows.Forms.Button()
        Me.txtTussenWijzigingen = New System.Windows.Forms.TextBox()
        Me.lblTussenWijzigingen = New System.Windows.Forms.Label()
        Me.btnTussenWijzigingen = New System.Windows.Forms.Button()
        Me.txtTussenOpdrachtbon = New System.Windows.Forms.TextBox()
        Me.lblTussenOpdrachtbon = New System.Windows.Forms.Label()
        Me.btnTussenOpdrachtbon = New System.Windows.Forms.Button()
        Me.txtTussenStatus = New System.Windows.Forms.TextBox()
        Me.lblTussenStatus = New System.Windows.Forms.Label()
        Me.lblTussenHead = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.btnTussenStatus = New System.Windows.Forms.Button()
        Me.txtTussenVoortgang = New System.Windows.Forms.TextBox()
        Me.lblTussenVoortgang = New System.Windows.Forms.Label()
        Me.btnTussenVoortgang = New System.Windows.Forms.Button()
        Me.txtDataSend = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnBrowseWijzigingbestanden = New System.Windows.Forms.Button()
        Me.Line1 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.txtDirWijzigingen = New System.Windows.Forms.TextBox()
        Me.btnBrowseCfgLRS = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.btnBrowseDataSend = New System.Windows.Forms.Button()
        Me.txtConfigLRS = New System.Windows.Forms.TextBox()
        Me.txtDataReceive = New System.Windows.Forms.TextBox()
        Me.btnBrowseLogbestanden = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnBrowseReceived = New System.Windows.Forms.Button()
        Me.txtLogbestanden = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtResultsAPEXExports = New System.Windows.Forms.TextBox()
        Me.lblApexResults = New System.Windows.Forms.Label()
        Me.btnResultsAPEXExports = New System.Windows.Forms.Button()
        Me.txtResultsPocketLRS = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtDataPocketLRS = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.btnResultsPocketLRS = New System.Windows.Forms.Button()
        Me.txtResultsBST = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.btnResultsBST = New System.Windows.Forms.Button()
        Me.txtResultsAsbest = New System.Windows.Forms.TextBox()
        Me.btnDataAsbest = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.btnResultsAsbest = New System.Windows.Forms.Button()
        Me.txtDataAsbest = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.btnDataBST = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtDataBST = New System.Windows.Forms.TextBox()
        Me.btnDataPocketLRS = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.pnlExpLRSSQLTypeLogin = New System.Windows.Forms.Panel()
        Me.optExpLRSSQLTypeLoginSQLServer = New System.Windows.Forms.RadioButton()
        Me.optExpLRSSQLTypeLoginWindows = New System.Windows.Forms.RadioButton()
        Me.lblExpLRS7 = New System.Windows.Forms.Label()
        Me.txtExpLRSSQLPassword = New System.Windows.Forms.TextBox()
        Me.lblExpLRS6 = New System.Windows.Forms.Label()
        Me.txtExpLRSSQLLogin = New System.Windows.Forms.TextBox()
        Me.lblExpLRS5 = New System.Windows.Forms.Label()
        Me.lblExpLRS4 = New System.Windows.Forms.Label()
        Me.txtExpLRSSQLDatabase = New System.Windows.Forms.TextBox()
        Me.lblExpLRS3 = New System.Windows.Forms.Label()
        Me.txtExpLRSSQLServer = New System.Windows.Forms.TextBox()
        Me.optExpLRSSQL = New System.Windows.Forms.RadioButton()
        Me.optExpLRSAccess = New System.Windows.Forms.RadioButton()
        Me.lblExpLRS1 = New System.Windows.Forms.Label()
        Me.lblExpLRS2 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.btnBrowseDatabaseMachine = New System.Windows.Forms.Button()
        Me.lblDatabaseMachine = New System.Windows.Forms.Label()
        Me.txtDatabaseMachine = New System.Windows.Forms.TextBox()
        Me.txtDBSource = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnBrowseExportDatabaseLRSMan = New System.Windows.Forms.Button()
        Me.lblExportDatabaseLRSMan = New System.Windows.Forms.Label()
        Me.btnBrowseDatabase = New System.Windows.Forms.Button()
        Me.txtExportDatabaseLRSMan = New System.Windows.Forms.TextBox()
        Me.txtDbTable = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnHelp1 = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabOpmaak = New System.Windows.Forms.TabPage()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.updVerversenObjectenOverzicht = New System.Windows.Forms.NumericUpDown()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnHelp4 = New System.Windows.Forms.Button()
        Me.txtBestandsnaam = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Line4 = New System.Windows.Forms.Label()
        Me.btnVerwijderen = New System.Windows.Forms.Button()
        Me.btnWijzigen = New System.Windows.Forms.Button()
        Me.btnToevoegen = New System.Windows.Forms.Button()
        Me.btnHelp3 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDbInfo = New System.Windows.Forms.TextBox()
        Me.btnHelp2 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDbOpmaak = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Line3 = New System.Windows.Forms.Label()
        Me.TabHistorischeWaarden = New System.Windows.Forms.TabPage()
        Me.optAfwMeeLaatste = New System.Windows.Forms.RadioButton()
        Me.optAfwMeeAlle = New System.Windows.Forms.RadioButton()
        Me.lblAfw3 = New System.Windows.Forms.Label()
        Me.chkAfwResAlleEerder = New System.Windows.Forms.CheckBox()
        Me.lblAfw1 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.chkAfwOpmerking = New System.Windows.Forms.CheckBox()
        Me.chkAfwActie = New System.Windows.Forms.CheckBox()
        Me.chkAfwResultaten = New System.Windows.Forms.CheckBox()
        Me.lblAfw2 = New System.Windows.Forms.Label()
        Me.chkExtraOpnOpm = New System.Windows.Forms.CheckBox()
        Me.chkExtraOpnActies = New System.Windows.Forms.CheckBox()
        Me.lblHistExtraOpnemen = New System.Windows.Forms.Label()
        Me.lblHistTechniek = New System.Windows.Forms.Label()
        Me.cmbHistTechniek = New System.Windows.Forms.ComboBox()
        Me.lblHisKop = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.lblHistDataVan = New System.Windows.Forms.Label()
        Me.lstHistDataVan = New System.Windows.Forms.ListBox()
        Me.btnHistDataVanDel = New System.Windows.Forms.Button()
        Me.btnHistDataVanAdd = New System.Windows.Forms.Button()
        Me.lblHistMeeBij = New System.Windows.Forms.Label()
        Me.lstHistMeeBij = New System.Windows.Forms.ListBox()
        Me.btnHistMeeBijDel = New System.Windows.Forms.Button()
        Me.btnHistMeeBijAdd = New System.Windows.Forms.Button()
        Me.tabNorratecPlanning = New System.Windows.Forms.TabPage()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.txtNorratecPlanningEmailFouten = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.chkNORRATECPlanningActief = New System.Windows.Forms.CheckBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.updNORRATECPlanningControleerFlag = New System.Windows.Forms.NumericUpDown()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.btnKoppelInspectierondeDel = New System.Windows.Forms.Button()
        Me.btnKoppelInspectierondeChange = New System.Windows.Forms.Button()
        Me.btnKoppelInspectierondeAdd = New System.Windows.Forms.Button()
        Me.lstKoppelInspectieronde = New System.Windows.Forms.ListBox()
        Me.txtNorratecPlanningQuery = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.updAantalDagenVerwerken = New System.Windows.Forms.NumericUpDown()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.dtpVerwerkPlanning = New System.Windows.Forms.DateTimePicker()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.tabEmail = New System.Windows.Forms.TabPage()
        Me.pnlEmailSQLTypeLogin = New System.Windows.Forms.Panel()
        Me.optEmailSQLTypeLoginSQLServer = New System.Windows.Forms.RadioButton()
        Me.optEmailSQLTypeLoginWindows = New System.Windows.Forms.RadioButton()
        Me.lblEmailDatabase7 = New System.Windows.Forms.Label()
        Me.txtEmailSQLPassword = New System.Windows.Forms.TextBox()
        Me.lblEmailDatabase6 = New System.Windows.Forms.Label()
        Me.txtEmailSQLLogin = New System.Windows.Forms.TextBox()
        Me.lblEmailDatabase5 = New System.Windows.Forms.Label()
        Me.lblEmailDatabase4 = New System.Windows.Forms.Label()
        Me.txtEmailSQLDatabase = New System.Windows.Forms.TextBox()
        Me.lblEmailDatabase3 = New System.Windows.Forms.Label()
        Me.txtEmailSQLServer = New System.Windows.Forms.TextBox()
        Me.lblEmailDatabase2 = New System.Windows.Forms.Label()
        Me.optTypeDatabaseSQL = New System.Windows.Forms.RadioButton()
        Me.optTypeDatabaseAccess = New System.Windows.Forms.RadioButton()
        Me.lblEmailDatabase = New System.Windows.Forms.Label()
        Me.btnEmailAlgSelectMap = New System.Windows.Forms.Button()
        Me.lblEmailDatabase1 = New System.Windows.Forms.Label()
        Me.txtEmailAlgMap = New System.Windows.Forms.TextBox()
        Me.chkEmailActief = New System.Windows.Forms.CheckBox()
        Me.txtEmailAlgAfzNaam = New System.Windows.Forms.TextBox()
        Me.lblEmailAlg5 = New System.Windows.Forms.Label()
        Me.txtEmailAlgAfzEmail = New System.Windows.Forms.TextBox()
        Me.lblEmailAlg4 = New System.Windows.Forms.Label()
        Me.txtEmailAlgSMTPPort = New System.Windows.Forms.TextBox()
        Me.txtEmailAlgSMTP = New System.Windows.Forms.TextBox()
        Me.lblEmailAlg3 = New System.Windows.Forms.Label()
        Me.lblEmailAlg1 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.lblEmailAlg2 = New System.Windows.Forms.Label()
        Me.txtEmailWijzigNamen = New System.Windows.Forms.TextBox()
        Me.lblEmailWijzig4 = New System.Windows.Forms.Label()
        Me.txtEmailWijzig = New System.Windows.Forms.TextBox()
        Me.lblEmailWijzig3 = New System.Windows.Forms.Label()
        Me.chkEmailWijzig2 = New System.Windows.Forms.CheckBox()
        Me.chkEmailWijzig1 = New System.Windows.Forms.CheckBox()
        Me.lblEmailWijzig1 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.lblEmailWijzig2 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.tabCredo = New System.Windows.Forms.TabPage()
        Me.txtPathHotspotEditorConfig = New System.Windows.Forms.TextBox()
        Me.lblCredo8 = New System.Windows.Forms.Label()
        Me.btnBrowseHotspotEditorConfig = New System.Windows.Forms.Button()
        Me.txtPathHotspotEditor = New System.Windows.Forms.TextBox()
        Me.lblCredo7 = New System.Windows.Forms.Label()
        Me.btnBrowseHotspotEditor = New System.Windows.Forms.Button()
        Me.lblCredo6 = New System.Windows.Forms.Label()
        Me.lblCredo4 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.txtMaxMb = New System.Windows.Forms.TextBox()
        Me.lblCredo5 = New System.Windows.Forms.Label()
        Me.chkCredo1 = New System.Windows.Forms.CheckBox()
        Me.UpDownCredo1 = New System.Windows.Forms.NumericUpDown()
        Me.lblCredo3 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.txtPathCredo = New System.Windows.Forms.TextBox()
        Me.lblCredo2 = New System.Windows.Forms.Label()
        Me.lblCredo1 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.btnBrowseCredoData = New System.Windows.Forms.Button()
        Me.tabXMLSyrilin = New System.Windows.Forms.TabPage()
        Me.txtXMLSyrilinEmailVerzendenAan = New System.Windows.Forms.TextBox()
        Me.lblXMLSyrilinVerzendenAan = New System.Windows.Forms.Label()
        Me.lblXMLSyrilin2 = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.txtXMLSyrilinImportBackup = New System.Windows.Forms.TextBox()
        Me.lblXMLSyrilinImportBackup = New System.Windows.Forms.Label()
        Me.btnBrowseXMLSyrilinImportBackup = New System.Windows.Forms.Button()
        Me.txtXMLSyrilinExport = New System.Windows.Forms.TextBox()
        Me.lblXMLSyrilinExport = New System.Windows.Forms.Label()
        Me.btnBrowseXMLSyrilinExport = New System.Windows.Forms.Button()
        Me.txtXMLSyrilinImport = New System.Windows.Forms.TextBox()
        Me.lblXMLSyrilinImport = New System.Windows.Forms.Label()
        Me.lblXMLSyrilin = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.btnBrowseXMLSyrilinImport = New System.Windows.Forms.Button()
        Me.frmInspecteurs = New System.Windows.Forms.Panel()
        Me.lblInspecteur12 = New System.Windows.Forms.Label()
        Me.txtInsp10 = New System.Windows.Forms.TextBox()
        Me.lblInspecteursDefModus = New System.Windows.Forms.Label()
        Me.chkInspecteur3 = New System.Windows.Forms.CheckBox()
        Me.chkInspecteur2 = New System.Windows.Forms.CheckBox()
        Me.chkInspecteur1 = New System.Windows.Forms.CheckBox()
        Me.lblInspecteur11 = New System.Windows.Forms.Label()
        Me.txtInsp9 = New System.Windows.Forms.TextBox()
        Me.txtInsp6 = New System.Windows.Forms.TextBox()
        Me.lblInspecteur9 = New System.Windows.Forms.Label()
        Me.txtInsp8 = New System.Windows.Forms.TextBox()
        Me.lblInspecteur8 = New System.Windows.Forms.Label()
        Me.txtInsp7 = New System.Windows.Forms.TextBox()
        Me.lblInspecteur6 = New System.Windows.Forms.Label()
        Me.txtInsp5 = New System.Windows.Forms.TextBox()
        Me.lblInspecteur5 = New System.Windows.Forms.Label()
        Me.txtInsp4 = New System.Windows.Forms.TextBox()
        Me.lblInspecteur4 = New System.Windows.Forms.Label()
        Me.txtInsp3 = New System.Windows.Forms.TextBox()
        Me.lblInspecteur3 = New System.Windows.Forms.Label()
        Me.txtInsp2 = New System.Windows.Forms.TextBox()
        Me.btnInspecteurSubQuit = New System.Windows.Forms.Button()
        Me.btnInspecteurSubOK = New System.Windows.Forms.Button()
        Me.lblInspecteur1 = New System.Windows.Forms.Label()
        Me.lblInspecteur2 = New System.Windows.Forms.Label()
        Me.txtInsp1 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.lblInspecteur7 = New System.Windows.Forms.Label()
        Me.lblInspecteur10 = New System.Windows.Forms.Label()
        Me.pnlKoppelInspectieronde = New System.Windows.Forms.Panel()
        Me.btnKoppelCodeDel = New System.Windows.Forms.Button()
        Me.btnKoppelCodeChange = New System.Windows.Forms.Button()
        Me.btnKoppelCodeAdd = New System.Windows.Forms.Button()
        Me.lblKoppelInspectiesDefNaam = New System.Windows.Forms.Label()
        Me.cmbKoppelInspInspecties = New System.Windows.Forms.ComboBox()
        Me.lstKoppelInspCoderingen = New System.Windows.Forms.ListBox()
        Me.lblKoppelInspectiesDefModus = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.cmdKoppelInspQuit = New System.Windows.Forms.Button()
        Me.cmdKoppelInspOK = New System.Windows.Forms.Button()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.chkKoppelInspCodeIDAanv = New System.Windows.Forms.CheckBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtKoppelInspCodeIDAanv = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txtKoppelInspCodeSoort = New System.Windows.Forms.TextBox()
        Me.chkKoppelInspCodeNorm = New System.Windows.Forms.CheckBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtKoppelInspCodeNorm = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.btnKoppelInspectierondeSubQuit = New System.Windows.Forms.Button()
        Me.btnKoppelInspectierondeSubOK = New System.Windows.Forms.Button()
        Me.pnlKoppelInspectierondeSub = New System.Windows.Forms.Panel()
        Me.lblKoppelInspectiesDefModusSub = New System.Windows.Forms.Label()
        Me.pnlHist = New System.Windows.Forms.Panel()
        Me.lblHistDefModus = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.btnPnlHistQuit = New System.Windows.Forms.Button()
        Me.btnPanelHistOK = New System.Windows.Forms.Button()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.lstPnlHist = New System.Windows.Forms.ListBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTipDataUitwisseling = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtResultsAsbestEindcontrole = New System.Windows.Forms.TextBox()
        Me.lblResultsAsbestEindcontrole = New System.Windows.Forms.Label()
        Me.btnResultsAsbestEindcontrole = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabAlgemeen.SuspendLayout()
        CType(Me.txtHistOpschOntv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHistOpschVerz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabVerbinding.SuspendLayout()
        Me.TabPaden.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.pnlExpLRSSQLTypeLogin.SuspendLayout()
        Me.TabOpmaak.SuspendLayout()
        CType(Me.updVerversenObjectenOverzicht, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabHistorischeWaarden.SuspendLayout()
        Me.tabNorratecPlanning.SuspendLayout()
        CType(Me.updNORRATECPlanningControleerFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updAantalDagenVerwerken, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEmail.SuspendLayout()
        Me.pnlEmailSQLTypeLogin.SuspendLayout()
        Me.tabCredo.SuspendLayout()
        CType(Me.UpDownCredo1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabXMLSyrilin.SuspendLayout()
        Me.frmInspecteurs.SuspendLayout()
        Me.pnlKoppelInspectieronde.SuspendLayout()
        Me.pnlKoppelInspectierondeSub.SuspendLayout()
        Me.pnlHist.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(547, 439)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(70, 25)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Annuleren"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(475, 439)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(70, 25)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'FocusTimer
        '
        Me.FocusTimer.Interval = 250
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabAlgemeen)
        Me.TabControl1.Controls.Add(Me.TabVerbinding)
        Me.TabControl1.Controls.Add(Me.TabPaden)
        Me.TabControl1.Controls.Add(Me.TabOpmaak)
        Me.TabControl1.Controls.Add(Me.TabHistorischeWaarden)
        Me.TabControl1.Controls.Add(Me.tabNorratecPlanning)
        Me.TabControl1.Controls.Add(Me.tabEmail)
        Me.TabControl1.Controls.Add(Me.tabCredo)
        Me.TabControl1.Controls.Add(Me.tabXMLSyrilin)
        Me.TabControl1.ItemSize = New System.Drawing.Size(60, 23)
        Me.TabControl1.Location = New System.Drawing.Point(4, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(637, 433)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TabStop = False
        '
        'TabAlgemeen
        '
        Me.TabAlgemeen.Controls.Add(Me.optSelectieInspecteursMulti)
        Me.TabAlgemeen.Controls.Add(Me.optSelectieInspecteursSingle)
        Me.TabAlgemeen.Controls.Add(Me.Label100)
        Me.TabAlgemeen.Controls.Add(Me.chkObjectenDatabaseDoNotCopy)
        Me.TabAlgemeen.Controls.Add(Me.chkStartOnlyOnce)
        Me.TabAlgemeen.Controls.Add(Me.chkVragenOrdernummer)
        Me.TabAlgemeen.Controls.Add(Me.chkTonenVoortgang2)
        Me.TabAlgemeen.Controls.Add(Me.chkTonenVoortgang4)
        Me.TabAlgemeen.Controls.Add(Me.chkTonenVoortgang3)
        Me.TabAlgemeen.Controls.Add(Me.chkTonenVoortgang1)
        Me.TabAlgemeen.Controls.Add(Me.Label60)
        Me.TabAlgemeen.Controls.Add(Me.Label61)
        Me.TabAlgemeen.Controls.Add(Me.Label62)
        Me.TabAlgemeen.Controls.Add(Me.lblKleur7)
        Me.TabAlgemeen.Controls.Add(Me.lblKleur6)
        Me.TabAlgemeen.Controls.Add(Me.chkObjectenOverrule)
        Me.TabAlgemeen.Controls.Add(Me.Label43)
        Me.TabAlgemeen.Controls.Add(Me.Label44)
        Me.TabAlgemeen.Controls.Add(Me.Label41)
        Me.TabAlgemeen.Controls.Add(Me.Label42)
        Me.TabAlgemeen.Controls.Add(Me.Label40)
        Me.TabAlgemeen.Controls.Add(Me.chkHistOpschonen)
        Me.TabAlgemeen.Controls.Add(Me.txtHistOpschOntv)
        Me.TabAlgemeen.Controls.Add(Me.Label38)
        Me.TabAlgemeen.Controls.Add(Me.Label39)
        Me.TabAlgemeen.Controls.Add(Me.txtHistOpschVerz)
        Me.TabAlgemeen.Controls.Add(Me.Label37)
        Me.TabAlgemeen.Controls.Add(Me.Label36)
        Me.TabAlgemeen.Controls.Add(Me.Label35)
        Me.TabAlgemeen.Controls.Add(Me.lblKleur5)
        Me.TabAlgemeen.Controls.Add(Me.lblKleur4)
        Me.TabAlgemeen.Controls.Add(Me.lblKleur3)
        Me.TabAlgemeen.Controls.Add(Me.lblKleur2)
        Me.TabAlgemeen.Controls.Add(Me.lblKleur1)
        Me.TabAlgemeen.Controls.Add(Me.Label34)
        Me.TabAlgemeen.Controls.Add(Me.Label32)
        Me.TabAlgemeen.Controls.Add(Me.Label33)
        Me.TabAlgemeen.Location = New System.Drawing.Point(4, 27)
        Me.TabAlgemeen.Name = "TabAlgemeen"
        Me.TabAlgemeen.Size = New System.Drawing.Size(629, 402)
        Me.TabAlgemeen.TabIndex = 4
        Me.TabAlgemeen.Text = "Algemeen"
        Me.TabAlgemeen.UseVisualStyleBackColor = True
        '
        'optSelectieInspecteursMulti
        '
        Me.optSelectieInspecteursMulti.AutoSize = True
        Me.optSelectieInspecteursMulti.Location = New System.Drawing.Point(279, 321)
        Me.optSelectieInspecteursMulti.Name = "optSelectieInspecteursMulti"
        Me.optSelectieInspecteursMulti.Size = New System.Drawing.Size(78, 17)
        Me.optSelectieInspecteursMulti.TabIndex = 89
        Me.optSelectieInspecteursMulti.Text = "Multi select"
        Me.optSelectieInspecteursMulti.UseVisualStyleBackColor = True
        '
        'optSelectieInspecteursSingle
        '
        Me.optSelectieInspecteursSingle.AutoSize = True
        Me.optSelectieInspecteursSingle.Location = New System.Drawing.Point(173, 321)
        Me.optSelectieInspecteursSingle.Name = "optSelectieInspecteursSingle"
        Me.optSelectieInspecteursSingle.Size = New System.Drawing.Size(85, 17)
        Me.optSelectieInspecteursSingle.TabIndex = 88
        Me.optSelectieInspecteursSingle.Text = "Single select"
        Me.optSelectieInspecteursSingle.UseVisualStyleBackColor = True
        '
        'Label100
        '
        Me.Label100.BackColor = System.Drawing.Color.Transparent
        Me.Label100.Location = New System.Drawing.Point(7, 322)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(157, 18)
        Me.Label100.TabIndex = 87
        Me.Label100.Text = "Selectie inspecteurs:"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkObjectenDatabaseDoNotCopy
        '
        Me.chkObjectenDatabaseDoNotCopy.AutoSize = True
        Me.chkObjectenDatabaseDoNotCopy.Location = New System.Drawing.Point(173, 301)
        Me.chkObjectenDatabaseDoNotCopy.Name = "chkObjectenDatabaseDoNotCopy"
        Me.chkObjectenDatabaseDoNotCopy.Size = New System.Drawing.Size(175, 17)
        Me.chkObjectenDatabaseDoNotCopy.TabIndex = 86
        Me.chkObjectenDatabaseDoNotCopy.Text = "Geen databasecopy aanmaken"
        Me.chkObjectenDatabaseDoNotCopy.UseVisualStyleBackColor = True
        '
        'chkStartOnlyOnce
        '
        Me.chkStartOnlyOnce.AutoSize = True
        Me.chkStartOnlyOnce.Location = New System.Drawing.Point(173, 283)
        Me.chkStartOnlyOnce.Name = "chkStartOnlyOnce"
        Me.chkStartOnlyOnce.Size = New System.Drawing.Size(244, 17)
        Me.chkStartOnlyOnce.TabIndex = 85
        Me.chkStartOnlyOnce.Text = "Programma mag slechts 1 keer gestart worden"
        Me.chkStartOnlyOnce.UseVisualStyleBackColor = True
        '
        'chkVragenOrdernummer
        '
        Me.chkVragenOrdernummer.AutoSize = True
        Me.chkVragenOrdernummer.Location = New System.Drawing.Point(173, 265)
        Me.chkVragenOrdernummer.Name = "chkVragenOrdernummer"
        Me.chkVragenOrdernummer.Size = New System.Drawing.Size(305, 17)
        Me.chkVragenOrdernummer.TabIndex = 84
        Me.chkVragenOrdernummer.Text = "Vragen om Ordernummer bij handmatig toewijzen inspecties"
        Me.chkVragenOrdernummer.UseVisualStyleBackColor = True
        '
        'chkTonenVoortgang2
        '
        Me.chkTonenVoortgang2.AutoSize = True
        Me.chkTonenVoortgang2.Location = New System.Drawing.Point(402, 358)
        Me.chkTonenVoortgang2.Name = "chkTonenVoortgang2"
        Me.chkTonenVoortgang2.Size = New System.Drawing.Size(131, 17)
        Me.chkTonenVoortgang2.TabIndex = 83
        Me.chkTonenVoortgang2.Text = "Verwijderde inspecties"
        Me.chkTonenVoortgang2.UseVisualStyleBackColor = True
        '
        'chkTonenVoortgang4
        '
        Me.chkTonenVoortgang4.AutoSize = True
        Me.chkTonenVoortgang4.Location = New System.Drawing.Point(402, 377)
        Me.chkTonenVoortgang4.Name = "chkTonenVoortgang4"
        Me.chkTonenVoortgang4.Size = New System.Drawing.Size(224, 17)
        Me.chkTonenVoortgang4.TabIndex = 82
        Me.chkTonenVoortgang4.Text = "Door planning liften verwijderde inspecties"
        Me.chkTonenVoortgang4.UseVisualStyleBackColor = True
        '
        'chkTonenVoortgang3
        '
        Me.chkTonenVoortgang3.AutoSize = True
        Me.chkTonenVoortgang3.Location = New System.Drawing.Point(173, 377)
        Me.chkTonenVoortgang3.Name = "chkTonenVoortgang3"
        Me.chkTonenVoortgang3.Size = New System.Drawing.Size(228, 17)
        Me.chkTonenVoortgang3.TabIndex = 81
        Me.chkTonenVoortgang3.Text = "Door planning liften toegewezen inspecties"
        Me.chkTonenVoortgang3.UseVisualStyleBackColor = True
        '
        'chkTonenVoortgang1
        '
        Me.chkTonenVoortgang1.AutoSize = True
        Me.chkTonenVoortgang1.Location = New System.Drawing.Point(173, 358)
        Me.chkTonenVoortgang1.Name = "chkTonenVoortgang1"
        Me.chkTonenVoortgang1.Size = New System.Drawing.Size(138, 17)
        Me.chkTonenVoortgang1.TabIndex = 79
        Me.chkTonenVoortgang1.Text = "Toegewezen inspecties"
        Me.chkTonenVoortgang1.UseVisualStyleBackColor = True
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(7, 341)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(65, 13)
        Me.Label60.TabIndex = 77
        Me.Label60.Text = "Voortgang"
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.Black
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(20, 351)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(600, 1)
        Me.Label61.TabIndex = 80
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Location = New System.Drawing.Point(8, 359)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(157, 18)
        Me.Label62.TabIndex = 78
        Me.Label62.Text = "Tonen in voorgangslijst:"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblKleur7
        '
        Me.lblKleur7.BackColor = System.Drawing.Color.Transparent
        Me.lblKleur7.Location = New System.Drawing.Point(170, 136)
        Me.lblKleur7.Name = "lblKleur7"
        Me.lblKleur7.Size = New System.Drawing.Size(444, 18)
        Me.lblKleur7.TabIndex = 63
        Me.lblKleur7.Text = "Historie Verzenden: verzonden maar nog geen resultaten ontvangen"
        '
        'lblKleur6
        '
        Me.lblKleur6.BackColor = System.Drawing.Color.Transparent
        Me.lblKleur6.Location = New System.Drawing.Point(170, 118)
        Me.lblKleur6.Name = "lblKleur6"
        Me.lblKleur6.Size = New System.Drawing.Size(444, 18)
        Me.lblKleur6.TabIndex = 62
        Me.lblKleur6.Text = "Historie Verzenden: verzonden maar nog geen resultaten ontvangen"
        '
        'chkObjectenOverrule
        '
        Me.chkObjectenOverrule.AutoSize = True
        Me.chkObjectenOverrule.Location = New System.Drawing.Point(173, 247)
        Me.chkObjectenOverrule.Name = "chkObjectenOverrule"
        Me.chkObjectenOverrule.Size = New System.Drawing.Size(169, 17)
        Me.chkObjectenOverrule.TabIndex = 73
        Me.chkObjectenOverrule.Text = "Objectendatabase nooit tonen"
        Me.chkObjectenOverrule.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(7, 229)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(50, 13)
        Me.Label43.TabIndex = 71
        Me.Label43.Text = "Diverse"
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.Black
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(19, 238)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(600, 1)
        Me.Label44.TabIndex = 76
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(6, 155)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(153, 13)
        Me.Label41.TabIndex = 62
        Me.Label41.Text = "Opschonen historie lijsten"
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Black
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(18, 162)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(600, 1)
        Me.Label42.TabIndex = 74
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Location = New System.Drawing.Point(7, 248)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(157, 18)
        Me.Label40.TabIndex = 72
        Me.Label40.Text = "Modus objectendatabase:"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkHistOpschonen
        '
        Me.chkHistOpschonen.AutoSize = True
        Me.chkHistOpschonen.Location = New System.Drawing.Point(174, 211)
        Me.chkHistOpschonen.Name = "chkHistOpschonen"
        Me.chkHistOpschonen.Size = New System.Drawing.Size(237, 17)
        Me.chkHistOpschonen.TabIndex = 70
        Me.chkHistOpschonen.Text = "Voer opschonen uit bij opstarten RALVORIA Server"
        Me.chkHistOpschonen.UseVisualStyleBackColor = True
        '
        'txtHistOpschOntv
        '
        Me.txtHistOpschOntv.Location = New System.Drawing.Point(303, 188)
        Me.txtHistOpschOntv.Name = "txtHistOpschOntv"
        Me.txtHistOpschOntv.Size = New System.Drawing.Size(45, 20)
        Me.txtHistOpschOntv.TabIndex = 68
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Location = New System.Drawing.Point(353, 190)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(157, 18)
        Me.Label38.TabIndex = 69
        Me.Label38.Text = "dagen"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Location = New System.Drawing.Point(170, 190)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(136, 18)
        Me.Label39.TabIndex = 67
        Me.Label39.Text = "Overzicht Verzonden na"
        '
        'txtHistOpschVerz
        '
        Me.txtHistOpschVerz.Location = New System.Drawing.Point(303, 166)
        Me.txtHistOpschVerz.Name = "txtHistOpschVerz"
        Me.txtHistOpschVerz.Size = New System.Drawing.Size(45, 20)
        Me.txtHistOpschVerz.TabIndex = 65
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Location = New System.Drawing.Point(353, 168)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(157, 18)
        Me.Label37.TabIndex = 66
        Me.Label37.Text = "dagen"
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Location = New System.Drawing.Point(170, 168)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(136, 18)
        Me.Label36.TabIndex = 64
        Me.Label36.Text = "Overzicht Verzonden na"
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Location = New System.Drawing.Point(7, 168)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(157, 18)
        Me.Label35.TabIndex = 63
        Me.Label35.Text = "Automatisch opschonen:"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblKleur5
        '
        Me.lblKleur5.BackColor = System.Drawing.Color.Transparent
        Me.lblKleur5.Location = New System.Drawing.Point(170, 100)
        Me.lblKleur5.Name = "lblKleur5"
        Me.lblKleur5.Size = New System.Drawing.Size(444, 18)
        Me.lblKleur5.TabIndex = 61
        Me.lblKleur5.Text = "Historie Verzenden: verzonden maar nog geen resultaten ontvangen"
        '
        'lblKleur4
        '
        Me.lblKleur4.BackColor = System.Drawing.Color.Transparent
        Me.lblKleur4.Location = New System.Drawing.Point(170, 82)
        Me.lblKleur4.Name = "lblKleur4"
        Me.lblKleur4.Size = New System.Drawing.Size(444, 18)
        Me.lblKleur4.TabIndex = 60
        Me.lblKleur4.Text = "Historie Verzenden: verzonden maar nog geen resultaten ontvangen"
        '
        'lblKleur3
        '
        Me.lblKleur3.BackColor = System.Drawing.Color.Transparent
        Me.lblKleur3.Location = New System.Drawing.Point(170, 64)
        Me.lblKleur3.Name = "lblKleur3"
        Me.lblKleur3.Size = New System.Drawing.Size(444, 18)
        Me.lblKleur3.TabIndex = 59
        Me.lblKleur3.Text = "Historie Verzenden: verzonden maar nog geen resultaten ontvangen"
        '
        'lblKleur2
        '
        Me.lblKleur2.BackColor = System.Drawing.Color.Transparent
        Me.lblKleur2.Location = New System.Drawing.Point(170, 46)
        Me.lblKleur2.Name = "lblKleur2"
        Me.lblKleur2.Size = New System.Drawing.Size(444, 18)
        Me.lblKleur2.TabIndex = 58
        Me.lblKleur2.Text = "Historie Verzenden: verzonden maar nog geen resultaten ontvangen"
        '
        'lblKleur1
        '
        Me.lblKleur1.BackColor = System.Drawing.Color.Transparent
        Me.lblKleur1.Location = New System.Drawing.Point(170, 28)
        Me.lblKleur1.Name = "lblKleur1"
        Me.lblKleur1.Size = New System.Drawing.Size(444, 18)
        Me.lblKleur1.TabIndex = 57
        Me.lblKleur1.Text = "Te gebruiken kleuren:"
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Location = New System.Drawing.Point(7, 28)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(157, 18)
        Me.Label34.TabIndex = 55
        Me.Label34.Text = "Te gebruiken kleuren:"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(6, 8)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(224, 13)
        Me.Label32.TabIndex = 40
        Me.Label32.Text = "Kleuren historie verzenden/ontvangen"
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Black
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(18, 15)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(600, 1)
        Me.Label33.TabIndex = 41
        '
        'TabVerbinding
        '
        Me.TabVerbinding.BackColor = System.Drawing.Color.Transparent
        Me.TabVerbinding.Controls.Add(Me.chkCheckCommModusRunning)
        Me.TabVerbinding.Controls.Add(Me.lblVerbindingOverig)
        Me.TabVerbinding.Controls.Add(Me.Label103)
        Me.TabVerbinding.Controls.Add(Me.chkCheckIsConnenctionAvailable)
        Me.TabVerbinding.Controls.Add(Me.Label99)
        Me.TabVerbinding.Controls.Add(Me.btnFTPFlexDel)
        Me.TabVerbinding.Controls.Add(Me.btnFTPFlexChange)
        Me.TabVerbinding.Controls.Add(Me.btnFTPFlexAdd)
        Me.TabVerbinding.Controls.Add(Me.lstFTPFlex)
        Me.TabVerbinding.Controls.Add(Me.btnInspecteurDel)
        Me.TabVerbinding.Controls.Add(Me.btnInspecteurChange)
        Me.TabVerbinding.Controls.Add(Me.btnInspecteurAdd)
        Me.TabVerbinding.Controls.Add(Me.lstInspecteurs)
        Me.TabVerbinding.Controls.Add(Me.lblInspecteurs)
        Me.TabVerbinding.Controls.Add(Me.Label30)
        Me.TabVerbinding.Controls.Add(Me.Label8)
        Me.TabVerbinding.Controls.Add(Me.Line2)
        Me.TabVerbinding.Controls.Add(Me.TextBoxPPCport)
        Me.TabVerbinding.Controls.Add(Me.TextBoxFTPPort)
        Me.TabVerbinding.Controls.Add(Me.Label4)
        Me.TabVerbinding.Controls.Add(Me.Label3)
        Me.TabVerbinding.Controls.Add(Me.Label2)
        Me.TabVerbinding.Controls.Add(Me.ComboBoxIP)
        Me.TabVerbinding.Location = New System.Drawing.Point(4, 27)
        Me.TabVerbinding.Name = "TabVerbinding"
        Me.TabVerbinding.Padding = New System.Windows.Forms.Padding(3)
        Me.TabVerbinding.Size = New System.Drawing.Size(629, 402)
        Me.TabVerbinding.TabIndex = 1
        Me.TabVerbinding.Text = "Verbinding"
        Me.TabVerbinding.UseVisualStyleBackColor = True
        '
        'chkCheckCommModusRunning
        '
        Me.chkCheckCommModusRunning.AutoSize = True
        Me.chkCheckCommModusRunning.Location = New System.Drawing.Point(171, 367)
        Me.chkCheckCommModusRunning.Name = "chkCheckCommModusRunning"
        Me.chkCheckCommModusRunning.Size = New System.Drawing.Size(355, 17)
        Me.chkCheckCommModusRunning.TabIndex = 54
        Me.chkCheckCommModusRunning.Text = "Periodiek controleren of RALVORIA Server communication modus nog werkt"
        Me.chkCheckCommModusRunning.UseVisualStyleBackColor = True
        '
        'lblVerbindingOverig
        '
        Me.lblVerbindingOverig.AutoSize = True
        Me.lblVerbindingOverig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVerbindingOverig.Location = New System.Drawing.Point(6, 323)
        Me.lblVerbindingOverig.Name = "lblVerbindingOverig"
        Me.lblVerbindingOverig.Size = New System.Drawing.Size(44, 13)
        Me.lblVerbindingOverig.TabIndex = 52
        Me.lblVerbindingOverig.Text = "Overig"
        '
        'Label103
        '
        Me.Label103.BackColor = System.Drawing.Color.Black
        Me.Label103.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label103.Location = New System.Drawing.Point(20, 331)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(600, 1)
        Me.Label103.TabIndex = 53
        '
        'chkCheckIsConnenctionAvailable
        '
        Me.chkCheckIsConnenctionAvailable.AutoSize = True
        Me.chkCheckIsConnenctionAvailable.Location = New System.Drawing.Point(171, 344)
        Me.chkCheckIsConnenctionAvailable.Name = "chkCheckIsConnenctionAvailable"
        Me.chkCheckIsConnenctionAvailable.Size = New System.Drawing.Size(245, 17)
        Me.chkCheckIsConnenctionAvailable.TabIndex = 51
        Me.chkCheckIsConnenctionAvailable.Text = "Periodiek beschikbaarheid internet controleren"
        Me.chkCheckIsConnenctionAvailable.UseVisualStyleBackColor = True
        '
        'Label99
        '
        Me.Label99.BackColor = System.Drawing.Color.Transparent
        Me.Label99.Location = New System.Drawing.Point(4, 119)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(157, 18)
        Me.Label99.TabIndex = 50
        Me.Label99.Text = "FTP poort"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnFTPFlexDel
        '
        Me.btnFTPFlexDel.Location = New System.Drawing.Point(510, 174)
        Me.btnFTPFlexDel.Name = "btnFTPFlexDel"
        Me.btnFTPFlexDel.Size = New System.Drawing.Size(85, 25)
        Me.btnFTPFlexDel.TabIndex = 49
        Me.btnFTPFlexDel.Text = "Verwijderen"
        Me.btnFTPFlexDel.UseVisualStyleBackColor = True
        '
        'btnFTPFlexChange
        '
        Me.btnFTPFlexChange.Location = New System.Drawing.Point(510, 146)
        Me.btnFTPFlexChange.Name = "btnFTPFlexChange"
        Me.btnFTPFlexChange.Size = New System.Drawing.Size(85, 25)
        Me.btnFTPFlexChange.TabIndex = 48
        Me.btnFTPFlexChange.Text = "Wijzigen"
        Me.btnFTPFlexChange.UseVisualStyleBackColor = True
        '
        'btnFTPFlexAdd
        '
        Me.btnFTPFlexAdd.Location = New System.Drawing.Point(510, 119)
        Me.btnFTPFlexAdd.Name = "btnFTPFlexAdd"
        Me.btnFTPFlexAdd.Size = New System.Drawing.Size(85, 25)
        Me.btnFTPFlexAdd.TabIndex = 47
        Me.btnFTPFlexAdd.Text = "Toevoegen"
        Me.btnFTPFlexAdd.UseVisualStyleBackColor = True
        '
        'lstFTPFlex
        '
        Me.lstFTPFlex.FormattingEnabled = True
        Me.lstFTPFlex.Location = New System.Drawing.Point(171, 118)
        Me.lstFTPFlex.Name = "lstFTPFlex"
        Me.lstFTPFlex.Size = New System.Drawing.Size(324, 82)
        Me.lstFTPFlex.TabIndex = 46
        '
        'btnInspecteurDel
        '
        Me.btnInspecteurDel.Location = New System.Drawing.Point(510, 290)
        Me.btnInspecteurDel.Name = "btnInspecteurDel"
        Me.btnInspecteurDel.Size = New System.Drawing.Size(85, 25)
        Me.btnInspecteurDel.TabIndex = 43
        Me.btnInspecteurDel.Text = "Verwijderen"
        Me.btnInspecteurDel.UseVisualStyleBackColor = True
        '
        'btnInspecteurChange
        '
        Me.btnInspecteurChange.Location = New System.Drawing.Point(510, 262)
        Me.btnInspecteurChange.Name = "btnInspecteurChange"
        Me.btnInspecteurChange.Size = New System.Drawing.Size(85, 25)
        Me.btnInspecteurChange.TabIndex = 42
        Me.btnInspecteurChange.Text = "Wijzigen"
        Me.btnInspecteurChange.UseVisualStyleBackColor = True
        '
        'btnInspecteurAdd
        '
        Me.btnInspecteurAdd.Location = New System.Drawing.Point(510, 235)
        Me.btnInspecteurAdd.Name = "btnInspecteurAdd"
        Me.btnInspecteurAdd.Size = New System.Drawing.Size(85, 25)
        Me.btnInspecteurAdd.TabIndex = 41
        Me.btnInspecteurAdd.Text = "Toevoegen"
        Me.btnInspecteurAdd.UseVisualStyleBackColor = True
        '
        'lstInspecteurs
        '
        Me.lstInspecteurs.FormattingEnabled = True
        Me.lstInspecteurs.Location = New System.Drawing.Point(171, 234)
        Me.lstInspecteurs.Name = "lstInspecteurs"
        Me.lstInspecteurs.Size = New System.Drawing.Size(324, 82)
        Me.lstInspecteurs.TabIndex = 40
        '
        'lblInspecteurs
        '
        Me.lblInspecteurs.AutoSize = True
        Me.lblInspecteurs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInspecteurs.Location = New System.Drawing.Point(6, 209)
        Me.lblInspecteurs.Name = "lblInspecteurs"
        Me.lblInspecteurs.Size = New System.Drawing.Size(303, 13)
        Me.lblInspecteurs.TabIndex = 38
        Me.lblInspecteurs.Text = "Definitie Inspecteurs/Veldwerkers/Inventariseerders"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Black
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(20, 217)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(600, 1)
        Me.Label30.TabIndex = 39
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(155, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Verbinding met Pocket PC"
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.Color.Black
        Me.Line2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Line2.Location = New System.Drawing.Point(20, 16)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(600, 1)
        Me.Line2.TabIndex = 37
        '
        'TextBoxPPCport
        '
        Me.TextBoxPPCport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxPPCport.Location = New System.Drawing.Point(171, 62)
        Me.TextBoxPPCport.Name = "TextBoxPPCport"
        Me.TextBoxPPCport.Size = New System.Drawing.Size(39, 20)
        Me.TextBoxPPCport.TabIndex = 21
        Me.TextBoxPPCport.Text = "1130"
        '
        'TextBoxFTPPort
        '
        Me.TextBoxFTPPort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxFTPPort.Location = New System.Drawing.Point(171, 92)
        Me.TextBoxFTPPort.Name = "TextBoxFTPPort"
        Me.TextBoxFTPPort.Size = New System.Drawing.Size(39, 20)
        Me.TextBoxFTPPort.TabIndex = 23
        Me.TextBoxFTPPort.Text = "1121"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(8, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(157, 18)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Notificatie poort"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(8, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(157, 18)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "FTP poort"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(8, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(157, 18)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Gebruik IP adres"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ComboBoxIP
        '
        Me.ComboBoxIP.FormattingEnabled = True
        Me.ComboBoxIP.Location = New System.Drawing.Point(171, 32)
        Me.ComboBoxIP.Name = "ComboBoxIP"
        Me.ComboBoxIP.Size = New System.Drawing.Size(136, 21)
        Me.ComboBoxIP.TabIndex = 19
        '
        'TabPaden
        '
        Me.TabPaden.BackColor = System.Drawing.Color.Transparent
        Me.TabPaden.Controls.Add(Me.TabControl2)
        Me.TabPaden.Location = New System.Drawing.Point(4, 27)
        Me.TabPaden.Name = "TabPaden"
        Me.TabPaden.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPaden.Size = New System.Drawing.Size(629, 402)
        Me.TabPaden.TabIndex = 0
        Me.TabPaden.Text = "Paden"
        Me.TabPaden.UseVisualStyleBackColor = True
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage1)
        Me.TabControl2.Controls.Add(Me.TabPage2)
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Location = New System.Drawing.Point(0, 6)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(629, 393)
        Me.TabControl2.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.optUpdateGeenControleService)
        Me.TabPage1.Controls.Add(Me.txtUpdatesLocaleBron)
        Me.TabPage1.Controls.Add(Me.lblUpdatesLocaleBron)
        Me.TabPage1.Controls.Add(Me.lblUpdatesHead)
        Me.TabPage1.Controls.Add(Me.Label110)
        Me.TabPage1.Controls.Add(Me.cmdUpdatesLocaleBron)
        Me.TabPage1.Controls.Add(Me.txtTussenWijzigingen)
        Me.TabPage1.Controls.Add(Me.lblTussenWijzigingen)
        Me.TabPage1.Controls.Add(Me.btnTussenWijzigingen)
        Me.TabPage1.Controls.Add(Me.txtTussenOpdrachtbon)
        Me.TabPage1.Controls.Add(Me.lblTussenOpdrachtbon)
        Me.TabPage1.Controls.Add(Me.btnTussenOpdrachtbon)
        Me.TabPage1.Controls.Add(Me.txtTussenStatus)
        Me.TabPage1.Controls.Add(Me.lblTussenStatus)
        Me.TabPage1.Controls.Add(Me.lblTussenHead)
        Me.TabPage1.Controls.Add(Me.Label102)
        Me.TabPage1.Controls.Add(Me.btnTussenStatus)
        Me.TabPage1.Controls.Add(Me.txtTussenVoortgang)
        Me.TabPage1.Controls.Add(Me.lblTussenVoortgang)
        Me.TabPage1.Controls.Add(Me.btnTussenVoortgang)
        Call Me.InitializeComponentPart2()
        Call Me.InitializeComponentPart3()
        Call Me.InitializeComponentPart4()
    End Sub


End Class
