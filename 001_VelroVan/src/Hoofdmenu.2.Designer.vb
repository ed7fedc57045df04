Partial Class Hoofdmenu
    Inherits System.Windows.Forms.Form

    'NOTA: De volgende procedure is vereist door de Windows Form-ontwerper
    'Kan worden gewijzigd met de Windows Form-ontwerper.  
    'Pas het niet aan in de code-editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Hoofdmenu))
        Me.ctxMenuInspecteurs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnInspecteursToonGegevens = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnLogbestanden = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnWijzigingOpmerkingbestanden = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnVerzondenEmail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnOpschonenHistorie = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverzichtVersiesEnCommunicatieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnExit1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnConfigWijzig = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnLicentie = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnConfigUpdates = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblKop = New System.Windows.Forms.Label()
        Me.ListBoxProgress = New System.Windows.Forms.ListBox()
        Me.GroupBoxHistory = New System.Windows.Forms.GroupBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.NewClientTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ctxMenuInspectieronden = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnInspRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnInspVerwijderen = New System.Windows.Forms.ToolStripMenuItem()
        Me.InformatieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenuObjecten = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnObjectToonGegevens = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnObjectOverzichtVerversen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnObjectCredoVoorbewerken = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.ctxTabblad = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnTabbladInspecteursToonGegevens = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPocketLRS = New System.Windows.Forms.TabPage()
        Me.btnCredoCREAanmaken = New System.Windows.Forms.Button()
        Me.btnCredoVoorbewerken = New System.Windows.Forms.Button()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.GroupBoxTarget = New System.Windows.Forms.GroupBox()
        Me.chkAlleenDefinities = New System.Windows.Forms.CheckBox()
        Me.ListBoxLiften = New System.Windows.Forms.ListBox()
        Me.GroupBoxInspectie = New System.Windows.Forms.GroupBox()
        Me.ListBoxInspectieronden = New System.Windows.Forms.ListBox()
        Me.GroupBoxInspectors = New System.Windows.Forms.GroupBox()
        Me.ListViewInspecteurs = New System.Windows.Forms.TreeView()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TabBST = New System.Windows.Forms.TabPage()
        Me.btnSendBST = New System.Windows.Forms.Button()
        Me.GroupBoxBST = New System.Windows.Forms.GroupBox()
        Me.ListBoxBSTBestanden = New System.Windows.Forms.ListBox()
        Me.GroupBoxBSTInspectors = New System.Windows.Forms.GroupBox()
        Me.ListViewBSTVeldwerkers = New System.Windows.Forms.TreeView()
        Me.TabAsbest = New System.Windows.Forms.TabPage()
        Me.btnSendAsbest = New System.Windows.Forms.Button()
        Me.GroupBoxAsbest = New System.Windows.Forms.GroupBox()
        Me.ListBoxAsbextBestandenShadow = New System.Windows.Forms.ListBox()
        Me.ListBoxAsbestBestanden = New System.Windows.Forms.ListBox()
        Me.GroupBoxAsbestInspecteurs = New System.Windows.Forms.GroupBox()
        Me.ListViewAsbestInspecteurs = New System.Windows.Forms.TreeView()
        Me.tmrOpslaanHistory = New System.Windows.Forms.Timer(Me.components)
        Me.ctxMenuHistoryVerzenden = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnHistoryVerzendenVerwijder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnVerzendenStatusWijzigen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnVerzendenStatus1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnVerzendenStatus2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnVerzendenStatus3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnVerzendenStatus6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenuHistoryResultaten = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnHistoryResultatenVerwijder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnResultatenStatusWijzigen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnVerzendenStatus4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnVerzendenStatus5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnVerzendenStatus7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrInternetVerbinding = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCheckVerwerkenLRSManager = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPlanningNORRATEC = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPlanningNORRATECControleerFlag = New System.Windows.Forms.Timer(Me.components)
        Me.tmrVerversenObjectenOverzicht = New System.Windows.Forms.Timer(Me.components)
        Me.tmrSendVoortgangToFile = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCheckLogFileSize = New System.Windows.Forms.Timer(Me.components)
        Me.tmrSetCheckStillRunning = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCheckStillRunning = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrVerwerkSyrilinAchtergebleven = New System.Windows.Forms.Timer(Me.components)
        Me.tmrSyrilinImportVerwerken = New System.Windows.Forms.Timer(Me.components)
        Me.tmrInspecteurLijstMultiExtended = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCheckAPEXMailToSentService = New System.Windows.Forms.Timer(Me.components)
        Me.ctxMenuInspecteurs.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBoxHistory.SuspendLayout()
        Me.ctxMenuInspectieronden.SuspendLayout()
        Me.ctxMenuObjecten.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.ctxTabblad.SuspendLayout()
        Me.TabPocketLRS.SuspendLayout()
        Me.GroupBoxTarget.SuspendLayout()
        Me.GroupBoxInspectie.SuspendLayout()
        Me.GroupBoxInspectors.SuspendLayout()
        Me.TabBST.SuspendLayout()
        Me.GroupBoxBST.SuspendLayout()
        Me.GroupBoxBSTInspectors.SuspendLayout()
        Me.TabAsbest.SuspendLayout()
        Me.GroupBoxAsbest.SuspendLayout()
        Me.GroupBoxAsbestInspecteurs.SuspendLayout()
        Me.ctxMenuHistoryVerzenden.SuspendLayout()
        Me.ctxMenuHistoryResultaten.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctxMenuInspecteurs
        '
        Me.ctxMenuInspecteurs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnInspecteursToonGegevens})
        Me.ctxMenuInspecteurs.Name = "ctxMenuInspecteurs"
        Me.ctxMenuInspecteurs.ShowImageMargin = False
        Me.ctxMenuInspecteurs.Size = New System.Drawing.Size(124, 26)
        '
        'mnInspecteursToonGegevens
        '
        Me.mnInspecteursToonGegevens.Name = "mnInspecteursToonGegevens"
        Me.mnInspecteursToonGegevens.Size = New System.Drawing.Size(123, 22)
        Me.mnInspecteursToonGegevens.Text = "Toon gegevens"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnFile, Me.mnConfig})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(809, 24)
        Me.MenuStrip1.TabIndex = 11
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnFile
        '
        Me.mnFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnLogbestanden, Me.mnWijzigingOpmerkingbestanden, Me.mnVerzondenEmail, Me.mnOpschonenHistorie, Me.OverzichtVersiesEnCommunicatieToolStripMenuItem, Me.ToolStripMenuItem2, Me.mnExit1})
        Me.mnFile.Name = "mnFile"
        Me.mnFile.Size = New System.Drawing.Size(35, 20)
        Me.mnFile.Text = "File"
        '
        'mnLogbestanden
        '
        Me.mnLogbestanden.Name = "mnLogbestanden"
        Me.mnLogbestanden.Size = New System.Drawing.Size(239, 22)
        Me.mnLogbestanden.Text = "Log-bestanden"
        '
        'mnWijzigingOpmerkingbestanden
        '
        Me.mnWijzigingOpmerkingbestanden.Name = "mnWijzigingOpmerkingbestanden"
        Me.mnWijzigingOpmerkingbestanden.Size = New System.Drawing.Size(239, 22)
        Me.mnWijzigingOpmerkingbestanden.Text = "Wijziging/Opmerking-bestanden"
        '
        'mnVerzondenEmail
        '
        Me.mnVerzondenEmail.Name = "mnVerzondenEmail"
        Me.mnVerzondenEmail.Size = New System.Drawing.Size(239, 22)
        Me.mnVerzondenEmail.Text = "Verzonden e-mail"
        '
        'mnOpschonenHistorie
        '
        Me.mnOpschonenHistorie.Name = "mnOpschonenHistorie"
        Me.mnOpschonenHistorie.Size = New System.Drawing.Size(239, 22)
        Me.mnOpschonenHistorie.Text = "Historie opschonen"
        '
        'OverzichtVersiesEnCommunicatieToolStripMenuItem
        '
        Me.OverzichtVersiesEnCommunicatieToolStripMenuItem.Name = "OverzichtVersiesEnCommunicatieToolStripMenuItem"
        Me.OverzichtVersiesEnCommunicatieToolStripMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.OverzichtVersiesEnCommunicatieToolStripMenuItem.Text = "Overzicht versies en communicatie"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(236, 6)
        '
        'mnExit1
        '
        Me.mnExit1.Name = "mnExit1"
        Me.mnExit1.Size = New System.Drawing.Size(239, 22)
        Me.mnExit1.Text = "Exit"
        '
        'mnConfig
        '
        Me.mnConfig.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnConfigWijzig, Me.ToolStripSeparator1, Me.mnLicentie, Me.mnInfo, Me.ToolStripMenuItem3, Me.mnConfigUpdates})
        Me.mnConfig.Name = "mnConfig"
        Me.mnConfig.Size = New System.Drawing.Size(50, 20)
        Me.mnConfig.Text = "Config"
        '
        'mnConfigWijzig
        '
        Me.mnConfigWijzig.Name = "mnConfigWijzig"
        Me.mnConfigWijzig.Size = New System.Drawing.Size(180, 22)
        Me.mnConfigWijzig.Text = "Settings"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(177, 6)
        '
        'mnLicentie
        '
        Me.mnLicentie.Name = "mnLicentie"
        Me.mnLicentie.Size = New System.Drawing.Size(180, 22)
        Me.mnLicentie.Text = "Licentie"
        '
        'mnInfo
        '
        Me.mnInfo.Name = "mnInfo"
        Me.mnInfo.Size = New System.Drawing.Size(180, 22)
        Me.mnInfo.Text = "About"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(177, 6)
        Me.ToolStripMenuItem3.Visible = False
        '
        'mnConfigUpdates
        '
        Me.mnConfigUpdates.Name = "mnConfigUpdates"
        Me.mnConfigUpdates.Size = New System.Drawing.Size(180, 22)
        Me.mnConfigUpdates.Text = "Updates veldsoftware"
        '
        'lblKop
        '
        Me.lblKop.BackColor = System.Drawing.Color.LightSeaGreen
        Me.lblKop.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblKop.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblKop.ForeColor = System.Drawing.Color.White
        Me.lblKop.Location = New System.Drawing.Point(0, 24)
        Me.lblKop.Name = "lblKop"
        Me.lblKop.Size = New System.Drawing.Size(809, 20)
        Me.lblKop.TabIndex = 12
        Me.lblKop.Text = "Server"
        '
        'ListBoxProgress
        '
        Me.ListBoxProgress.BackColor = System.Drawing.SystemColors.Control
        Me.ListBoxProgress.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBoxProgress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxProgress.FormattingEnabled = True
        Me.ListBoxProgress.HorizontalScrollbar = True
        Me.ListBoxProgress.Location = New System.Drawing.Point(3, 16)
        Me.ListBoxProgress.Name = "ListBoxProgress"
        Me.ListBoxProgress.Size = New System.Drawing.Size(776, 91)
        Me.ListBoxProgress.TabIndex = 10
        '
        'GroupBoxHistory
        '
        Me.GroupBoxHistory.Controls.Add(Me.ListBox1)
        Me.GroupBoxHistory.Controls.Add(Me.ListBoxProgress)
        Me.GroupBoxHistory.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBoxHistory.Location = New System.Drawing.Point(12, 47)
        Me.GroupBoxHistory.Name = "GroupBoxHistory"
        Me.GroupBoxHistory.Size = New System.Drawing.Size(782, 122)
        Me.GroupBoxHistory.TabIndex = 7
        Me.GroupBoxHistory.TabStop = False
        Me.GroupBoxHistory.Text = "Voortgang"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(447, 40)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(87, 82)
        Me.ListBox1.Sorted = True
        Me.ListBox1.TabIndex = 19
        Me.ListBox1.Visible = False
        '
        'NewClientTimer
        '
        '
        'ctxMenuInspectieronden
        '
        Me.ctxMenuInspectieronden.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnInspRefresh, Me.mnInspVerwijderen, Me.InformatieToolStripMenuItem})
        Me.ctxMenuInspectieronden.Name = "ctxMenuInspectieronden"
        Me.ctxMenuInspectieronden.ShowImageMargin = False
        Me.ctxMenuInspectieronden.Size = New System.Drawing.Size(107, 70)
        Me.ctxMenuInspectieronden.Text = "lksadkljaslkdj"
        '
        'mnInspRefresh
        '
        Me.mnInspRefresh.Name = "mnInspRefresh"
        Me.mnInspRefresh.Size = New System.Drawing.Size(106, 22)
        Me.mnInspRefresh.Text = "Verversen"
        '
        'mnInspVerwijderen
        '
        Me.mnInspVerwijderen.Name = "mnInspVerwijderen"
        Me.mnInspVerwijderen.Size = New System.Drawing.Size(106, 22)
        Me.mnInspVerwijderen.Text = "Verwijderen"
        '
        'InformatieToolStripMenuItem
        '
        Me.InformatieToolStripMenuItem.Name = "InformatieToolStripMenuItem"
        Me.InformatieToolStripMenuItem.Size = New System.Drawing.Size(106, 22)
        Me.InformatieToolStripMenuItem.Text = "Informatie"
        '
        'ctxMenuObjecten
        '
        Me.ctxMenuObjecten.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnObjectToonGegevens, Me.mnObjectOverzichtVerversen, Me.mnObjectCredoVoorbewerken})
        Me.ctxMenuObjecten.Name = "ctxMenuObjecten"
        Me.ctxMenuObjecten.ShowImageMargin = False
        Me.ctxMenuObjecten.Size = New System.Drawing.Size(148, 70)
        '
        'mnObjectToonGegevens
        '
        Me.mnObjectToonGegevens.Name = "mnObjectToonGegevens"
        Me.mnObjectToonGegevens.Size = New System.Drawing.Size(147, 22)
        Me.mnObjectToonGegevens.Text = "Toon gegevens"
        '
        'mnObjectOverzichtVerversen
        '
        Me.mnObjectOverzichtVerversen.Name = "mnObjectOverzichtVerversen"
        Me.mnObjectOverzichtVerversen.Size = New System.Drawing.Size(147, 22)
        Me.mnObjectOverzichtVerversen.Text = "Overzicht verversen"
        '
        'mnObjectCredoVoorbewerken
        '
        Me.mnObjectCredoVoorbewerken.Enabled = False
        Me.mnObjectCredoVoorbewerken.Name = "mnObjectCredoVoorbewerken"
        Me.mnObjectCredoVoorbewerken.Size = New System.Drawing.Size(147, 22)
        Me.mnObjectCredoVoorbewerken.Text = "Voorbewerken"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(0, 143)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(74, 55)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.ContextMenuStrip = Me.ctxTabblad
        Me.TabControl1.Controls.Add(Me.TabPocketLRS)
        Me.TabControl1.Controls.Add(Me.TabBST)
        Me.TabControl1.Controls.Add(Me.TabAsbest)
        Me.TabControl1.HotTrack = True
        Me.TabControl1.ItemSize = New System.Drawing.Size(150, 25)
        Me.TabControl1.Location = New System.Drawing.Point(12, 175)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowToolTips = True
        Me.TabControl1.Size = New System.Drawing.Size(797, 362)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 18
        '
        'ctxTabblad
        '
        Me.ctxTabblad.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnTabbladInspecteursToonGegevens})
        Me.ctxTabblad.Name = "ctxMenuInspecteurs"
        Me.ctxTabblad.ShowImageMargin = False
        Me.ctxTabblad.Size = New System.Drawing.Size(124, 26)
        '
        'mnTabbladInspecteursToonGegevens
        '
        Me.mnTabbladInspecteursToonGegevens.Name = "mnTabbladInspecteursToonGegevens"
        Me.mnTabbladInspecteursToonGegevens.Size = New System.Drawing.Size(123, 22)
        Me.mnTabbladInspecteursToonGegevens.Text = "Toon gegevens"
        '
        'TabPocketLRS
        '
        Me.TabPocketLRS.BackColor = System.Drawing.Color.Transparent
        Me.TabPocketLRS.Controls.Add(Me.btnCredoCREAanmaken)
        Me.TabPocketLRS.Controls.Add(Me.btnCredoVoorbewerken)
        Me.TabPocketLRS.Controls.Add(Me.btnSend)
        Me.TabPocketLRS.Controls.Add(Me.GroupBoxTarget)
        Me.TabPocketLRS.Controls.Add(Me.GroupBoxInspectie)
        Me.TabPocketLRS.Controls.Add(Me.GroupBoxInspectors)
        Me.TabPocketLRS.ForeColor = System.Drawing.Color.Black
        Me.TabPocketLRS.Location = New System.Drawing.Point(4, 29)
        Me.TabPocketLRS.Name = "TabPocketLRS"
        Me.TabPocketLRS.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPocketLRS.Size = New System.Drawing.Size(789, 329)
        Me.TabPocketLRS.TabIndex = 0
        Me.TabPocketLRS.Text = "Liften"
        Me.TabPocketLRS.UseVisualStyleBackColor = True
        '
        'btnCredoCREAanmaken
        '
        Me.btnCredoCREAanmaken.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCredoCREAanmaken.Location = New System.Drawing.Point(385, 291)
        Me.btnCredoCREAanmaken.Name = "btnCredoCREAanmaken"
        Me.btnCredoCREAanmaken.Size = New System.Drawing.Size(120, 32)
        Me.btnCredoCREAanmaken.TabIndex = 19
        Me.btnCredoCREAanmaken.Text = "CRE aanmaken"
        Me.btnCredoCREAanmaken.UseVisualStyleBackColor = True
        '
        'btnCredoVoorbewerken
        '
        Me.btnCredoVoorbewerken.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCredoVoorbewerken.Enabled = False
        Me.btnCredoVoorbewerken.Location = New System.Drawing.Point(522, 291)
        Me.btnCredoVoorbewerken.Name = "btnCredoVoorbewerken"
        Me.btnCredoVoorbewerken.Size = New System.Drawing.Size(120, 32)
        Me.btnCredoVoorbewerken.TabIndex = 18
        Me.btnCredoVoorbewerken.Text = "Voorbewerken"
        Me.btnCredoVoorbewerken.UseVisualStyleBackColor = True
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.Location = New System.Drawing.Point(659, 291)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(120, 32)
        Me.btnSend.TabIndex = 15
        Me.btnSend.Text = "Send"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'GroupBoxTarget
        '
        Me.GroupBoxTarget.Controls.Add(Me.chkAlleenDefinities)
        Me.GroupBoxTarget.Controls.Add(Me.ListBoxLiften)
        Me.GroupBoxTarget.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBoxTarget.Location = New System.Drawing.Point(338, 6)
        Me.GroupBoxTarget.Name = "GroupBoxTarget"
        Me.GroupBoxTarget.Size = New System.Drawing.Size(448, 277)
        Me.GroupBoxTarget.TabIndex = 17
        Me.GroupBoxTarget.TabStop = False
        Me.GroupBoxTarget.Text = "Liften"
        '
        'chkAlleenDefinities
        '
        Me.chkAlleenDefinities.AutoSize = True
        Me.chkAlleenDefinities.Location = New System.Drawing.Point(13, 244)
        Me.chkAlleenDefinities.Name = "chkAlleenDefinities"
        Me.chkAlleenDefinities.Size = New System.Drawing.Size(188, 17)
        Me.chkAlleenDefinities.TabIndex = 11
        Me.chkAlleenDefinities.Text = "Alleen inspectiedefinities versturen"
        Me.chkAlleenDefinities.UseVisualStyleBackColor = True
        '
        'ListBoxLiften
        '
        Me.ListBoxLiften.BackColor = System.Drawing.SystemColors.Control
        Me.ListBoxLiften.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBoxLiften.ContextMenuStrip = Me.ctxMenuObjecten
        Me.ListBoxLiften.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListBoxLiften.FormattingEnabled = True
        Me.ListBoxLiften.HorizontalScrollbar = True
        Me.ListBoxLiften.Location = New System.Drawing.Point(3, 16)
        Me.ListBoxLiften.Name = "ListBoxLiften"
        Me.ListBoxLiften.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBoxLiften.Size = New System.Drawing.Size(442, 221)
        Me.ListBoxLiften.TabIndex = 10
        '
        'GroupBoxInspectie
        '
        Me.GroupBoxInspectie.Controls.Add(Me.ListBoxInspectieronden)
        Me.GroupBoxInspectie.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBoxInspectie.Location = New System.Drawing.Point(140, 6)
        Me.GroupBoxInspectie.Name = "GroupBoxInspectie"
        Me.GroupBoxInspectie.Size = New System.Drawing.Size(186, 277)
        Me.GroupBoxInspectie.TabIndex = 16
        Me.GroupBoxInspectie.TabStop = False
        Me.GroupBoxInspectie.Text = "Inspectieronden"
        '
        'ListBoxInspectieronden
        '
        Me.ListBoxInspectieronden.BackColor = System.Drawing.SystemColors.Control
        Me.ListBoxInspectieronden.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBoxInspectieronden.ContextMenuStrip = Me.ctxMenuInspectieronden
        Me.ListBoxInspectieronden.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxInspectieronden.FormattingEnabled = True
        Me.ListBoxInspectieronden.HorizontalScrollbar = True
        Me.ListBoxInspectieronden.Location = New System.Drawing.Point(3, 16)
        Me.ListBoxInspectieronden.Name = "ListBoxInspectieronden"
        Me.ListBoxInspectieronden.Size = New System.Drawing.Size(180, 247)
        Me.ListBoxInspectieronden.TabIndex = 10
        '
        'GroupBoxInspectors
        '
        Me.GroupBoxInspectors.Controls.Add(Me.ListViewInspecteurs)
        Me.GroupBoxInspectors.Controls.Add(Me.TextBox1)
        Me.GroupBoxInspectors.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBoxInspectors.Location = New System.Drawing.Point(6, 6)
        Me.GroupBoxInspectors.Name = "GroupBoxInspectors"
        Me.GroupBoxInspectors.Size = New System.Drawing.Size(124, 277)
        Me.GroupBoxInspectors.TabIndex = 15
        Me.GroupBoxInspectors.TabStop = False
        Me.GroupBoxInspectors.Text = "Inspecteurs"
        '
        'ListViewInspecteurs
        '
        Me.ListViewInspecteurs.BackColor = System.Drawing.SystemColors.Control
        Me.ListViewInspecteurs.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewInspecteurs.ContextMenuStrip = Me.ctxMenuInspecteurs
        Me.ListViewInspecteurs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewInspecteurs.FullRowSelect = True
        Me.ListViewInspecteurs.Location = New System.Drawing.Point(3, 16)
        Me.ListViewInspecteurs.Name = "ListViewInspecteurs"
        Me.ListViewInspecteurs.ShowLines = False
        Me.ListViewInspecteurs.ShowPlusMinus = False
        Me.ListViewInspecteurs.ShowRootLines = False
        Me.ListViewInspecteurs.Size = New System.Drawing.Size(118, 258)
        Me.ListViewInspecteurs.TabIndex = 10
        Me.ListViewInspecteurs.TabStop = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(27, 129)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(46, 20)
        Me.TextBox1.TabIndex = 11
        '
        'TabBST
        '
        Me.TabBST.Controls.Add(Me.btnSendBST)
        Me.TabBST.Controls.Add(Me.GroupBoxBST)
        Me.TabBST.Controls.Add(Me.GroupBoxBSTInspectors)
        Me.TabBST.Location = New System.Drawing.Point(4, 29)
        Me.TabBST.Name = "TabBST"
        Me.TabBST.Size = New System.Drawing.Size(798, 329)
        Me.TabBST.TabIndex = 3
        Me.TabBST.Text = "BST Veldwerk"
        Me.TabBST.UseVisualStyleBackColor = True
        '
        'btnSendBST
        '
        Me.btnSendBST.Location = New System.Drawing.Point(661, 289)
        Me.btnSendBST.Name = "btnSendBST"
        Me.btnSendBST.Size = New System.Drawing.Size(120, 32)
        Me.btnSendBST.TabIndex = 18
        Me.btnSendBST.Text = "Toewijzen"
        Me.btnSendBST.UseVisualStyleBackColor = True
        '
        'GroupBoxBST
        '
        Me.GroupBoxBST.Controls.Add(Me.ListBoxBSTBestanden)
        Me.GroupBoxBST.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBoxBST.Location = New System.Drawing.Point(191, 6)
        Me.GroupBoxBST.Name = "GroupBoxBST"
        Me.GroupBoxBST.Size = New System.Drawing.Size(593, 275)
        Me.GroupBoxBST.TabIndex = 19
        Me.GroupBoxBST.TabStop = False
        Me.GroupBoxBST.Text = "BST Bestanden"
        '
        'ListBoxBSTBestanden
        '
        Me.ListBoxBSTBestanden.BackColor = System.Drawing.SystemColors.Control
        Me.ListBoxBSTBestanden.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBoxBSTBestanden.ContextMenuStrip = Me.ctxMenuInspectieronden
        Me.ListBoxBSTBestanden.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxBSTBestanden.FormattingEnabled = True
        Me.ListBoxBSTBestanden.HorizontalScrollbar = True
        Me.ListBoxBSTBestanden.Location = New System.Drawing.Point(3, 16)
        Me.ListBoxBSTBestanden.Name = "ListBoxBSTBestanden"
        Me.ListBoxBSTBestanden.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBoxBSTBestanden.Size = New System.Drawing.Size(587, 247)
        Me.ListBoxBSTBestanden.TabIndex = 10
        '
        'GroupBoxBSTInspectors
        '
        Me.GroupBoxBSTInspectors.Controls.Add(Me.ListViewBSTVeldwerkers)
        Me.GroupBoxBSTInspectors.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBoxBSTInspectors.Location = New System.Drawing.Point(6, 6)
        Me.GroupBoxBSTInspectors.Name = "GroupBoxBSTInspectors"
        Me.GroupBoxBSTInspectors.Size = New System.Drawing.Size(167, 275)
        Me.GroupBoxBSTInspectors.TabIndex = 17
        Me.GroupBoxBSTInspectors.TabStop = False
        Me.GroupBoxBSTInspectors.Text = "Veldwerkers"
        '
        'ListViewBSTVeldwerkers
        '
        Me.ListViewBSTVeldwerkers.BackColor = System.Drawing.SystemColors.Control
        Me.ListViewBSTVeldwerkers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewBSTVeldwerkers.ContextMenuStrip = Me.ctxMenuInspecteurs
        Me.ListViewBSTVeldwerkers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewBSTVeldwerkers.FullRowSelect = True
        Me.ListViewBSTVeldwerkers.Location = New System.Drawing.Point(3, 16)
        Me.ListViewBSTVeldwerkers.Name = "ListViewBSTVeldwerkers"
        Me.ListViewBSTVeldwerkers.ShowLines = False
        Me.ListViewBSTVeldwerkers.ShowPlusMinus = False
        Me.ListViewBSTVeldwerkers.ShowRootLines = False
        Me.ListViewBSTVeldwerkers.Size = New System.Drawing.Size(161, 256)
        Me.ListViewBSTVeldwerkers.TabIndex = 0
        Me.ListViewBSTVeldwerkers.TabStop = False
        '
        'TabAsbest
        '
        Me.TabAsbest.BackColor = System.Drawing.Color.Transparent
        Me.TabAsbest.Controls.Add(Me.btnSendAsbest)
        Me.TabAsbest.Controls.Add(Me.GroupBoxAsbest)
        Me.TabAsbest.Controls.Add(Me.GroupBoxAsbestInspecteurs)
        Me.TabAsbest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabAsbest.Location = New System.Drawing.Point(4, 29)
        Me.TabAsbest.Name = "TabAsbest"
        Me.TabAsbest.Size = New System.Drawing.Size(798, 329)
        Me.TabAsbest.TabIndex = 4
        Me.TabAsbest.Text = "Asbest"
        Me.TabAsbest.UseVisualStyleBackColor = True
        '
        'btnSendAsbest
        '
        Me.btnSendAsbest.Location = New System.Drawing.Point(665, 290)
        Me.btnSendAsbest.Name = "btnSendAsbest"
        Me.btnSendAsbest.Size = New System.Drawing.Size(120, 32)
        Me.btnSendAsbest.TabIndex = 21
        Me.btnSendAsbest.Text = "Toewijzen"
        Me.btnSendAsbest.UseVisualStyleBackColor = True
        '
        'GroupBoxAsbest
        '
        Me.GroupBoxAsbest.Controls.Add(Me.ListBoxAsbextBestandenShadow)
        Me.GroupBoxAsbest.Controls.Add(Me.ListBoxAsbestBestanden)
        Me.GroupBoxAsbest.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBoxAsbest.Location = New System.Drawing.Point(195, 7)
        Me.GroupBoxAsbest.Name = "GroupBoxAsbest"
        Me.GroupBoxAsbest.Size = New System.Drawing.Size(593, 275)
        Me.GroupBoxAsbest.TabIndex = 22
        Me.GroupBoxAsbest.TabStop = False
        Me.GroupBoxAsbest.Text = "Asbest Bestanden"
        '
        'ListBoxAsbextBestandenShadow
        '
        Me.ListBoxAsbextBestandenShadow.BackColor = System.Drawing.SystemColors.Control
        Me.ListBoxAsbextBestandenShadow.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBoxAsbextBestandenShadow.ContextMenuStrip = Me.ctxMenuInspectieronden
        Me.ListBoxAsbextBestandenShadow.FormattingEnabled = True
        Me.ListBoxAsbextBestandenShadow.HorizontalScrollbar = True
        Me.ListBoxAsbextBestandenShadow.Location = New System.Drawing.Point(117, 102)
        Me.ListBoxAsbextBestandenShadow.Name = "ListBoxAsbextBestandenShadow"
        Me.ListBoxAsbextBestandenShadow.Size = New System.Drawing.Size(244, 143)
        Me.ListBoxAsbextBestandenShadow.TabIndex = 12
        Me.ListBoxAsbextBestandenShadow.Visible = False
        '
        'ListBoxAsbestBestanden
        '
        Me.ListBoxAsbestBestanden.BackColor = System.Drawing.SystemColors.Control
        Me.ListBoxAsbestBestanden.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBoxAsbestBestanden.ContextMenuStrip = Me.ctxMenuInspectieronden
        Me.ListBoxAsbestBestanden.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxAsbestBestanden.FormattingEnabled = True
        Me.ListBoxAsbestBestanden.HorizontalScrollbar = True
        Me.ListBoxAsbestBestanden.Location = New System.Drawing.Point(3, 16)
        Me.ListBoxAsbestBestanden.Name = "ListBoxAsbestBestanden"
        Me.ListBoxAsbestBestanden.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBoxAsbestBestanden.Size = New System.Drawing.Size(587, 247)
        Me.ListBoxAsbestBestanden.TabIndex = 10
        '
        'GroupBoxAsbestInspecteurs
        '
        Me.GroupBoxAsbestInspecteurs.Controls.Add(Me.ListViewAsbestInspecteurs)
        Me.GroupBoxAsbestInspecteurs.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBoxAsbestInspecteurs.Location = New System.Drawing.Point(10, 7)
        Me.GroupBoxAsbestInspecteurs.Name = "GroupBoxAsbestInspecteurs"
        Me.GroupBoxAsbestInspecteurs.Size = New System.Drawing.Size(167, 275)
        Me.GroupBoxAsbestInspecteurs.TabIndex = 20
        Me.GroupBoxAsbestInspecteurs.TabStop = False
        Me.GroupBoxAsbestInspecteurs.Text = "Asbest inspecteurs"
        '
        'ListViewAsbestInspecteurs
        '
        Me.ListViewAsbestInspecteurs.BackColor = System.Drawing.SystemColors.Control
        Me.ListViewAsbestInspecteurs.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewAsbestInspecteurs.ContextMenuStrip = Me.ctxMenuInspecteurs
        Me.ListViewAsbestInspecteurs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewAsbestInspecteurs.FullRowSelect = True
        Me.ListViewAsbestInspecteurs.Location = New System.Drawing.Point(3, 16)
        Me.ListViewAsbestInspecteurs.Name = "ListViewAsbestInspecteurs"
        Me.ListViewAsbestInspecteurs.ShowLines = False
        Me.ListViewAsbestInspecteurs.ShowPlusMinus = False
        Me.ListViewAsbestInspecteurs.ShowRootLines = False
        Me.ListViewAsbestInspecteurs.Size = New System.Drawing.Size(161, 256)
        Me.ListViewAsbestInspecteurs.TabIndex = 0
        Me.ListViewAsbestInspecteurs.TabStop = False
        '
        'tmrOpslaanHistory
        '
        '
        'ctxMenuHistoryVerzenden
        '
        Me.ctxMenuHistoryVerzenden.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnHistoryVerzendenVerwijder, Me.ToolStripMenuItem1, Me.mnVerzendenStatusWijzigen})
        Me.ctxMenuHistoryVerzenden.Name = "ctxMenuInspecteurs"
        Me.ctxMenuHistoryVerzenden.ShowImageMargin = False
        Me.ctxMenuHistoryVerzenden.Size = New System.Drawing.Size(122, 54)
        '
        'mnHistoryVerzendenVerwijder
        '
        Me.mnHistoryVerzendenVerwijder.Name = "mnHistoryVerzendenVerwijder"
        Me.mnHistoryVerzendenVerwijder.Size = New System.Drawing.Size(121, 22)
        Me.mnHistoryVerzendenVerwijder.Text = "Verwijderen"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(118, 6)
        '
        'mnVerzendenStatusWijzigen
        '
        Me.mnVerzendenStatusWijzigen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnVerzendenStatus1, Me.mnVerzendenStatus2, Me.mnVerzendenStatus3, Me.mnVerzendenStatus6})
        Me.mnVerzendenStatusWijzigen.Name = "mnVerzendenStatusWijzigen"
        Me.mnVerzendenStatusWijzigen.Size = New System.Drawing.Size(121, 22)
        Me.mnVerzendenStatusWijzigen.Text = "Status wijzigen"
        '
        'mnVerzendenStatus1
        '
        Me.mnVerzendenStatus1.Name = "mnVerzendenStatus1"
        Me.mnVerzendenStatus1.Size = New System.Drawing.Size(223, 22)
        Me.mnVerzendenStatus1.Text = "Gereed voor verzending"
        '
        'mnVerzendenStatus2
        '
        Me.mnVerzendenStatus2.Name = "mnVerzendenStatus2"
        Me.mnVerzendenStatus2.Size = New System.Drawing.Size(223, 22)
        Me.mnVerzendenStatus2.Text = "Verzonden"
        '
        'mnVerzendenStatus3
        '
        Me.mnVerzendenStatus3.Name = "mnVerzendenStatus3"
        Me.mnVerzendenStatus3.Size = New System.Drawing.Size(223, 22)
        Me.mnVerzendenStatus3.Text = "Resultaten retour ontvangen"
        '
        'mnVerzendenStatus6
        '
        Me.mnVerzendenStatus6.Name = "mnVerzendenStatus6"
        Me.mnVerzendenStatus6.Size = New System.Drawing.Size(223, 22)
        Me.mnVerzendenStatus6.Text = "Verwijderd door planning Liften"
        '
        'ctxMenuHistoryResultaten
        '
        Me.ctxMenuHistoryResultaten.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnHistoryResultatenVerwijder, Me.mnResultatenStatusWijzigen})
        Me.ctxMenuHistoryResultaten.Name = "ctxMenuInspecteurs"
        Me.ctxMenuHistoryResultaten.ShowImageMargin = False
        Me.ctxMenuHistoryResultaten.Size = New System.Drawing.Size(122, 48)
        Me.ctxMenuHistoryResultaten.Text = "Historie resultaten"
        '
        'mnHistoryResultatenVerwijder
        '
        Me.mnHistoryResultatenVerwijder.Name = "mnHistoryResultatenVerwijder"
        Me.mnHistoryResultatenVerwijder.Size = New System.Drawing.Size(121, 22)
        Me.mnHistoryResultatenVerwijder.Text = "Verwijderen"
        '
        'mnResultatenStatusWijzigen
        '
        Me.mnResultatenStatusWijzigen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnVerzendenStatus4, Me.mnVerzendenStatus5, Me.mnVerzendenStatus7})
        Me.mnResultatenStatusWijzigen.Name = "mnResultatenStatusWijzigen"
        Me.mnResultatenStatusWijzigen.Size = New System.Drawing.Size(121, 22)
        Me.mnResultatenStatusWijzigen.Text = "Status wijzigen"
        '
        'mnVerzendenStatus4
        '
        Me.mnVerzendenStatus4.Name = "mnVerzendenStatus4"
        Me.mnVerzendenStatus4.Size = New System.Drawing.Size(365, 22)
        Me.mnVerzendenStatus4.Text = "Ontvangen nog niet verwerkt door ontvangende programma"
        '
        'mnVerzendenStatus5
        '
        Me.mnVerzendenStatus5.Name = "mnVerzendenStatus5"
        Me.mnVerzendenStatus5.Size = New System.Drawing.Size(365, 22)
        Me.mnVerzendenStatus5.Text = "Ontvangen en verwerkt"
        '
        'mnVerzendenStatus7
        '
        Me.mnVerzendenStatus7.Name = "mnVerzendenStatus7"
        Me.mnVerzendenStatus7.Size = New System.Drawing.Size(365, 22)
        Me.mnVerzendenStatus7.Text = "Verwijderd door planning Liften"
        '
        'tmrInternetVerbinding
        '
        Me.tmrInternetVerbinding.Interval = 300000
        '
        'tmrCheckVerwerkenLRSManager
        '
        '
        'tmrPlanningNORRATEC
        '
        Me.tmrPlanningNORRATEC.Interval = 60000
        '
        'tmrPlanningNORRATECControleerFlag
        '
        Me.tmrPlanningNORRATECControleerFlag.Interval = 5000
        '
        'tmrVerversenObjectenOverzicht
        '
        '
        'tmrSendVoortgangToFile
        '
        '
        'tmrCheckLogFileSize
        '
        '
        'tmrSetCheckStillRunning
        '
        Me.tmrSetCheckStillRunning.Interval = 300000
        '
        'tmrCheckStillRunning
        '
        Me.tmrCheckStillRunning.Interval = 300000
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'tmrVerwerkSyrilinAchtergebleven
        '
        Me.tmrVerwerkSyrilinAchtergebleven.Interval = 60000
        '
        'tmrSyrilinImportVerwerken
        '
        '
        'tmrInspecteurLijstMultiExtended
        '
        Me.tmrInspecteurLijstMultiExtended.Interval = 1000
        '
        'tmrCheckAPEXMailToSentService
        '
        Me.tmrCheckAPEXMailToSentService.Interval = 300000
        '
        'Hoofdmenu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(809, 537)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblKop)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.GroupBoxHistory)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Hoofdmenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pocket LRS server 1.0"
        Me.ctxMenuInspecteurs.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBoxHistory.ResumeLayout(False)
        Me.ctxMenuInspectieronden.ResumeLayout(False)
        Me.ctxMenuObjecten.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.ctxTabblad.ResumeLayout(False)
        Me.TabPocketLRS.ResumeLayout(False)
        Me.GroupBoxTarget.ResumeLayout(False)
        Me.GroupBoxTarget.PerformLayout()
        Me.GroupBoxInspectie.ResumeLayout(False)
        Me.GroupBoxInspectors.ResumeLayout(False)
        Me.GroupBoxInspectors.PerformLayout()
        Me.TabBST.ResumeLayout(False)
        Me.GroupBoxBST.ResumeLayout(False)
        Me.GroupBoxBSTInspectors.ResumeLayout(False)
        Me.TabAsbest.ResumeLayout(False)
        Me.GroupBoxAsbest.ResumeLayout(False)
        Me.GroupBoxAsbestInspecteurs.ResumeLayout(False)
        Me.ctxMenuHistoryVerzenden.ResumeLayout(False)
        Me.ctxMenuHistoryResultaten.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
