' Sets up and runs the main window: the Load handler captions every menu, button and group box
' from TEKST, drops the tab pages whose modules are switched off, fills the file lists, and then
' starts the folder listeners and timers for the current run mode. In the interactive mode it
' drains the .VG, .ST and .LWI2 files already in their exchange folders. In comm or service mode,
' StatusText writes each message to a new .VG file in the progress folder, which is the folder an
' interactive instance drains and listens on. Closing goes through FormClosing and CloseProgram,
' which share the gbNietReageren and gbShow flags.
Imports System.IO

Partial Public Class Hoofdmenu
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    Private Sub Hoofdmenu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs once, on the UI thread, before the form is first shown; the splash screen, if
        ' visible, gets status updates at each long step.
        ToLog("Start Hoofdmenu_Load")

        ' ========================================================================
        ' Controleer of het voortgangsinformatie dient te tonen en toon deze.
        ' ========================================================================
        If frmSplash.Visible Then frmSplash.StatusText(TEKST(190))
        ' Pumps pending messages so the splash text update actually paints before the long work
        ' below blocks the thread.
        Application.DoEvents()
        ' ========================================================================

        Me.CenterToScreen()
        Application.DoEvents()

        ' ========================================================
        ' Instellen tekst/tooltips op elementen applicatie.
        ' ========================================================

        '   Programma
        Me.Text = gsSoftwareNaam & " " & gsVersie

        '   Menu - Bestand
        mnFile.Text = TEKST(10)  ' "Bestand"
        mnExit1.Text = TEKST(11)  ' "Afsluiten                CTRL+Q"

        '   Menu - Configuratie
        mnConfig.Text = TEKST(12)  ' "Configuratie"
        mnConfigWijzig.Text = TEKST(13)  ' "Wijzig configuratie"

        '   Menu - Informatie / Help
        mnInfo.Text = TEKST(14)  ' "Informatie / Help"

        '   Label Koptekst
        lblKop.Text = TEKST(15)  ' "RALVORIA Server - Communicatie met de buitenwereld"

        '   Menu - Licentie-informatie 
        mnLicentie.Text = TEKST(31)  ' "Licentienummer"

        '   Menu - Update-informatie
        mnConfigUpdates.Text = TEKST(2003)  ' "Overzicht van updates"
        ' The separator and the updates item start hidden and are only revealed when
        ' gsModusUpdatesFieldSoftware is exactly "1"; any other value, including empty, keeps them
        ' hidden.
        ToolStripMenuItem3.Visible = False
        mnConfigUpdates.Visible = False
        If gsModusUpdatesFieldSoftware = "1" Then
            ToolStripMenuItem3.Visible = True
            mnConfigUpdates.Visible = True
        End If

        ' GroupBoxTarget gets this default heading here; when gsModusCredo is "1" it is replaced
        ' further down by TEKST(1905).
        GroupBoxInspectie.Text = TEKST(19)  'Inspectieronden
        GroupBoxTarget.Text = TEKST(28) ' Definities (SharePoint/Database)

        GroupBoxInspectors.Text = TEKST(17)
        GroupBoxHistory.Text = TEKST(18)
        mnInspVerwijderen.Text = TEKST(163)
        mnInspVerwijderen.ToolTipText = TEKST(166)
        mnObjectToonGegevens.Text = TEKST(167)
        mnObjectToonGegevens.ToolTipText = TEKST(168)
        mnObjectOverzichtVerversen.Text = TEKST(349)
        mnObjectOverzichtVerversen.ToolTipText = TEKST(350)
        mnObjectCredoVoorbewerken.Text = TEKST(1917)
        mnObjectCredoVoorbewerken.ToolTipText = TEKST(1918)
        ' The button reuses the menu item's caption and tooltip, so both stay identical whatever
        ' TEKST returns.
        btnCredoVoorbewerken.Text = mnObjectCredoVoorbewerken.Text
        ToolTip1.SetToolTip(btnCredoVoorbewerken, mnObjectCredoVoorbewerken.ToolTipText)
        btnCredoCREAanmaken.Text = TEKST(1983)
        ToolTip1.SetToolTip(btnCredoCREAanmaken, TEKST(1984))
        ' The Credo menu item and both Credo buttons are visible only when gsModusCredo is exactly
        ' "1".
        If Not gsModusCredo = "1" Then
            mnObjectCredoVoorbewerken.Visible = False
            btnCredoVoorbewerken.Visible = False
            btnCredoCREAanmaken.Visible = False
        End If
        ' The same TEKST(167) caption is shared by several "show data" items across the context
        ' menus.
        mnInspecteursToonGegevens.Text = TEKST(167)
        mnTabbladInspecteursToonGegevens.Text = TEKST(167)
        mnInspecteursToonGegevens.ToolTipText = TEKST(169)
        mnInspRefresh.Text = TEKST(177)
        mnInspRefresh.ToolTipText = TEKST(178)

        InformatieToolStripMenuItem.Text = TEKST(167)
        InformatieToolStripMenuItem.ToolTipText = TEKST(1979)

        'Page Headings
        TabControl1.TabPages(0).Text = TEKST(200)
        ' The tabs are addressed by position, so this relies on the designer order: 0 PocketLRS, 1
        ' BST, 2 Asbest; the removals below depend on the same order.
        TabControl1.TabPages(1).Text = TEKST(201)
        TabControl1.TabPages(2).Text = TEKST(202)

        'Buttons
        btnSend.Text = TEKST(203)
        ' The three send buttons on the three tabs share one caption.
        btnSendBST.Text = TEKST(203)
        btnSendAsbest.Text = TEKST(203)

        'GroupBoxes
        GroupBoxBSTInspectors.Text = TEKST(204)
        GroupBoxBST.Text = TEKST(205)
        GroupBoxAsbestInspecteurs.Text = TEKST(206)
        GroupBoxAsbest.Text = TEKST(207)

        'Contextmenu History 
        mnHistoryResultatenVerwijder.Text = TEKST(163)
        mnHistoryVerzendenVerwijder.Text = TEKST(163)
        mnLogbestanden.Text = TEKST(315)
        mnOpschonenHistorie.Text = TEKST(322)
        OverzichtVersiesEnCommunicatieToolStripMenuItem.Text = TEKST(1848)

        '- Bestand check in RALVORIA Server - Status
        mnVerzendenStatusWijzigen.Text = TEKST(1771)
        ' Both status-change submenus share a caption; mnVerzendenStatus6 and mnVerzendenStatus7
        ' also share TEKST(1775).
        mnResultatenStatusWijzigen.Text = TEKST(1771)
        mnVerzendenStatus1.Text = TEKST(1772)
        mnVerzendenStatus2.Text = TEKST(1773)
        mnVerzendenStatus3.Text = TEKST(1774)
        mnVerzendenStatus6.Text = TEKST(1775)
        mnVerzendenStatus4.Text = TEKST(1776)
        mnVerzendenStatus5.Text = TEKST(1777)
        mnVerzendenStatus7.Text = TEKST(1775)

        mnWijzigingOpmerkingbestanden.Text = TEKST(359)
        mnVerzondenEmail.Text = TEKST(413)

        '-
        chkAlleenDefinities.Text = TEKST(1902)

        ' All three tab pages get the same fixed RGB background (236, 233, 216).
        TabPocketLRS.BackColor = Color.FromArgb(255, 236, 233, 216)
        TabAsbest.BackColor = Color.FromArgb(255, 236, 233, 216)
        TabBST.BackColor = Color.FromArgb(255, 236, 233, 216)


        ' Pages are removed from the highest index down, so each index still points at its
        ' original page: with ASBEST and BST both "0", index 2 (Asbest) goes first and index 1 is
        ' then still BST. Removing index 0 first would shift the others.
        If gsModusASBEST = "0" Then TabControl1.TabPages.Remove((TabControl1.TabPages.Item(2)))
        If gsModusBSTCEPLUS = "0" Then TabControl1.TabPages.Remove((TabControl1.TabPages.Item(1)))
        If gsModusPOCKETLRS = "0" Then TabControl1.TabPages.Remove((TabControl1.TabPages.Item(0)))

        ' ========================================================================
        ' Controleer of het voortgangsinformatie dient te tonen en toon deze.
        ' ========================================================================
        If frmSplash.Visible Then frmSplash.StatusText(TEKST(1724))
        ' Inspectors load before inspection files; LoadInspecties only fills lists whose module
        ' mode is not "0".
        frmHoofdmenu.LoadInspecteurs()
        If frmSplash.Visible Then frmSplash.StatusText(TEKST(190))
        LoadInspecties()
        ' ========================================================================
        ' ========================================================================

        'Controleer of directory uitluisterde is zo ja stel event in
        ToLog("Vervolg na LoadInspecties")

        ' Only the interactive instance, neither comm mode nor started from a service, drains and
        ' listens on the exchange folders; comm/service instances write into them instead.
        If Not gbCommModus And Not gbStartFromService Then ' moeten ondernomen bij start van Server

            ToLog("Stel uitluisteren mappen in")

            ' ========================================================================
            ' Verwerk bestanden heen en terug = Voortgangsbestanden
            ' ========================================================================
            If Not Directory.Exists(gsDirVoortgangTussenbestand) Then
                ' A missing folder only shows a message; startup continues, and that listener is
                ' simply not started.
                MessageBox.Show(TEKST(1860) & " " & TEKST(1862), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ToLog("  A")
                ' The listener is prepared before the existing files are processed, so files
                ' arriving during the drain loop below are handled by the listener rather than
                ' missed.
                objVoortgangVerwerken.StartVerwerkenVoortgang() ' Voorbereiding event tijdens uitluisteren.
                Application.DoEvents()
                ToLog("    Vervolg")
                ' Verwerk bestanden die zich in map bevinden. (Deze code kan ook via een button aangeroepen worden)
                Dim dirInfo As DirectoryInfo = New DirectoryInfo(gsDirVoortgangTussenbestand)
                ' Only *.VG files are picked up. An empty folder yields an empty array, and the
                ' loop does nothing.
                Dim FileInfoList() As FileInfo = dirInfo.GetFiles("*.VG") ' Filter voortgangsbestanden
                ' Als bestanden in map dan uitvoeren
                If FileInfoList.Length > 0 Then
                    For Each TempFileInfo As FileInfo In FileInfoList 'Get File Property Of Dictionary
                        ' Files are handed over one at a time by full path, in the order GetFiles
                        ' returns them.
                        objVoortgangVerwerken.VerwerkVoortgangbestand(TempFileInfo.FullName) ' Verwerk bestaande bestanden.
                    Next
                End If
                ToLog("    Vervolg 2")
            End If

            ' ========================================================================
            ' Verwerk (niet) verwerkte opdrachten = Opdrachtbonnen Credo
            ' (Up-/Download bijhouden)
            ' ========================================================================
            If (gsModusDatabase = "1") Then
                ' This folder is checked only when gsModusDatabase is "1". Unlike the other three,
                ' it gets a listener but no drain of files already present.
                If Not Directory.Exists(gsDirOpdrachtbonnenTussenbestand) Then
                    MessageBox.Show(TEKST(1860) & " " & TEKST(1861), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ToLog("  B")
                    objOpdrachtbonnenVerwerken.StartVerwerkenOpdrachtbonnen() ' Voorbereiding event tijdens uitluisteren.
                    Application.DoEvents()
                    ToLog("    Vervolg")
                End If
            End If

            ' ========================================================================
            ' Verwerk bestanden heen en terug = Status bestanden
            ' ========================================================================
            If Not Directory.Exists(gsDirStatusTussenbestand) Then
                MessageBox.Show(TEKST(1860) & " " & TEKST(1863), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ToLog("  C")
                ' Same pattern as the progress folder: the listener is prepared first, then
                ' existing *.ST files are processed.
                objStatusVerwerken.StartVerwerkenStatus() ' Voorbereiding event tijdens uitluisteren.
                Application.DoEvents()
                ToLog("    Vervolg")
                ' Verwerk bestanden die zich in map bevinden. (Deze code kan ook via een button aangeroepen worden)
                Dim dirInfo As DirectoryInfo = New DirectoryInfo(gsDirStatusTussenbestand)
                Dim FileInfoList() As FileInfo = dirInfo.GetFiles("*.ST") ' Filter statusbestanden
                ' Als bestanden in map dan uitvoeren
                If FileInfoList.Length > 0 Then
                    For Each TempFileInfo As FileInfo In FileInfoList 'Get File Property Of Dictionary
                        objStatusVerwerken.VerwerkStatusbestand(TempFileInfo.FullName) ' Verwerk bestaande bestanden.
                    Next
                End If
                ToLog("    Vervolg 2")
            End If

            ' ========================================================================
            ' Verwerk bestanden heen en terug = Wijzigingen bestanden
            ' ========================================================================
            If Not Directory.Exists(gsDirWijzigingenTussenbestand) Then
                MessageBox.Show(TEKST(1860) & " " & TEKST(1872), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ToLog("  D")
                ' Same pattern again for *.LWI2 change files, processed through
                ' VerwerkGewijzigdeWijzigingen.
                objWijzigingenVerwerken.StartVerwerkenWijzigingen() ' Voorbereiding event tijdens uitluisteren.
                Application.DoEvents()
                ToLog("    Vervolg")
                ' Verwerk bestanden die zich in map bevinden. (Deze code kan ook via een button aangeroepen worden)
                Dim dirInfo As DirectoryInfo = New DirectoryInfo(gsDirWijzigingenTussenbestand)
                Dim FileInfoList() As FileInfo = dirInfo.GetFiles("*.LWI2") ' Filter wijzigingenbestanden
                ' Als bestanden in map dan uitvoeren
                If FileInfoList.Length > 0 Then
                    For Each TempFileInfo As FileInfo In FileInfoList 'Get File Property Of Dictionary
                        objWijzigingenVerwerken.VerwerkGewijzigdeWijzigingen(TempFileInfo.FullName) ' Verwerk bestaande bestanden.
                    Next
                End If
                ToLog("    Vervolg 2")
            End If

        End If

        ToLog("Vervolg A")

        ' Starten met uitluisteren Syrilin
        If (gsModusSyrilin = "1") Then StartSyrilinUitluisteren()

        ToLog("Vervolg A2")

        ' Starten monitoren van Internet verbinding. 
        tmrInternetVerbinding.Interval = (3 * 60 * 1000)
        ' Interval is 3 × 60 × 1000 = 180,000 ms. The tick handler is also called directly, so the
        ' connection is checked once at startup instead of after the first three minutes.
        tmrInternetVerbinding.Enabled = True
        ' gbNietReageren is held True only around the direct tick call and reset afterwards;
        ' FormClosing also skips its prompt while this flag is True.
        gbNietReageren = True
        tmrInternetVerbinding_Tick(sender, e)
        gbNietReageren = False

        ToLog("Vervolg B")

        ' Monitoring van log bestand
        gbCheckLogFileSize = False
        ' 60 × 60 × 1000 = 3,600,000 ms; gbCheckLogFileSize is reset to False first so the hourly
        ' check starts from a cleared flag.
        tmrCheckLogFileSize.Interval = (60 * 60 * 1000) ' Elke 60 minuten
        tmrCheckLogFileSize.Enabled = True

        ' Bijhouden status check of varia bestanden nog verwerkt worden binnen bepaalde elapsetijd
        tmrSetCheckStillRunning.Enabled = False

        ' In comm or service mode with a status folder configured, a 5-minute (300,000 ms) timer
        ' runs and ticks once immediately; with an empty gsDirStatusTussenbestand it stays
        ' disabled.
        If (gbCommModus Or gbStartFromService) And Not gsDirStatusTussenbestand = "" Then
            tmrSetCheckStillRunning.Interval = (5 * 60 * 1000)
            tmrSetCheckStillRunning.Enabled = True
            tmrSetCheckStillRunning_Tick(sender, e)
        End If

        ' The interactive counterpart checks every 15 minutes (900,000 ms), only when
        ' gsCommModusCheckRunning is "1", and also ticks once at once; the two still-running
        ' timers never run in the same mode.
        If Not gbCommModus And Not gbStartFromService And gsCommModusCheckRunning = "1" Then
            tmrCheckStillRunning.Interval = (15 * 60 * 1000)
            tmrCheckStillRunning.Enabled = True
            tmrCheckStillRunning_Tick(sender, e)
        End If

        ' The APEX timer is enabled at 180,000 ms but, unlike the others, is not ticked
        ' immediately.
        If Not gbCommModus And Not gbStartFromService And gsModusAPEX = "1" Then
            tmrCheckAPEXMailToSentService.Interval = (3 * 60 * 1000)
            tmrCheckAPEXMailToSentService.Enabled = True
        End If

        ' NewClientTimer on frmHoofdmenu runs in every mode except planning mode.
        If Not gbPlanningModus Then
            frmHoofdmenu.NewClientTimer.Enabled = True
        Else
            frmHoofdmenu.NewClientTimer.Enabled = False
        End If

        ' The target box stays hidden unless the database or Credo mode shows it; if both modes
        ' are "1", database items load first, and then the Credo heading and items follow.
        GroupBoxTarget.Visible = False
        If gsModusDatabase = "1" Then
            ' ========================================================================
            ' Controleer of het voortgangsinformatie dient te tonen en toon deze.
            ' ========================================================================
            If frmSplash.Visible Then frmSplash.StatusText(TEKST(189))
            ' LoadDbItems runs synchronously, so the splash keeps TEKST(189) until it returns.
            LoadDbItems()
            GroupBoxTarget.Visible = True
            If frmSplash.Visible Then frmSplash.StatusText(TEKST(190))
            ' ========================================================================
            ' ========================================================================
        End If

        If gsModusCredo = "1" Then
            ' ========================================================================
            ' Controleer of het voortgangsinformatie dient te tonen en toon deze.
            ' ========================================================================
            If frmSplash.Visible Then frmSplash.StatusText(TEKST(1904))
            GroupBoxTarget.Text = TEKST(1905)
            LoadCredoItems()
            GroupBoxTarget.Visible = True
            If frmSplash.Visible Then frmSplash.StatusText(TEKST(190))
            ' ========================================================================
            ' ========================================================================

            ' ========================================================================
            ' Credo operaties starten
            ' ========================================================================
            objCREToegevoegd.StartCREToegevoegd()
            ' ========================================================================
            ' ========================================================================
        End If

        ToLog("Vervolg C")

        ' Called directly so the layout is computed once for the tabs and group boxes left visible
        ' above.
        Hoofdmenu_Resize(sender, e)

        ' gdHistorieOpschonenStartup is compared with the string "0"; any other value, including
        ' empty, runs the history cleanup at startup through the menu handler.
        If Not gdHistorieOpschonenStartup = "0" Then
            If frmSplash.Visible Then frmSplash.StatusText(TEKST(328))
            mnOpschonenHistorie_Click(sender, e)
        End If

        ' The LRS manager check runs every 5 minutes (300,000 ms) and once at once, whenever the
        ' PocketLRS mode is not "0".
        If Not gsModusPOCKETLRS = "0" Then
            With tmrCheckVerwerkenLRSManager
                .Interval = (5 * 60 * 1000) ' 5 minuten 
                .Enabled = True
                tmrCheckVerwerkenLRSManager_Tick(sender, e)
            End With

        End If

        ToLog("Vervolg D")

        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        ' ========================================================================
        ' Controleer of het voortgangsinformatie dient te tonen en toon deze.
        ' ========================================================================
        If frmSplash.Visible Then frmSplash.StatusText(TEKST(191) & " " & gsVersie)
        ' ========================================================================
        ' ========================================================================
    End Sub

    ''' <summary>
    ''' The user is prompted only when gbNietReageren is False, gbShow is True and the instance is
    ''' interactive; in every other case the close goes ahead without a question.
    ''' </summary>
    Private Sub Hoofdmenu_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim lIERR As Integer

        If Not gbNietReageren Then
            If gbShow Then
                If Not gbCommModus And Not gbStartFromService Then
                    ' CloseProgram leaves lIERR at 1 when the user answers No; that value cancels
                    ' the close and keeps the form open.
                    CloseProgram(lIERR)
                    If lIERR = 1 Then
                        e.Cancel = True
                    Else
                        ' Netjes afsluiten
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Hides the form in hidden, comm or service mode, and on first activation closes the splash
    ''' after a short wait.
    ''' </summary>
    Private Sub Hoofdmenu_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ToLog("Start Hoofdmenu_Activate")

        If (Not gbShow Or gbCommModus Or gbStartFromService) Then
            Me.Visible = False
            ' Both Visible = False and Hide are used, so the form stays hidden every time it is
            ' activated in these modes.
            Me.Hide()
        End If

        ' gbFinishTimer makes the splash wait and close happen only on the first activation.
        If Not gbFinishTimer Then

            ' Enkele seconden wachten na de start voordat het splash scherm wordt afgesloten
            Application.DoEvents()
            ' Times are turned into seconds since midnight, so 10:15:30 becomes 10×3600 + 15×60 +
            ' 30 = 36,930.
            Dim secStart As Long = Hour(gdDateStart) * 3600 + Minute(gdDateStart) * 60 + Second(gdDateStart)

            While True
                Dim secNow As Long = Hour(System.DateTime.Now) * 3600 + Minute(System.DateTime.Now) * 60 + Second(System.DateTime.Now)
                ' The loop exits after 2 seconds, or when the clock passes midnight: started at
                ' 23:59:59 (86,399), a reading of 00:00:00 gives 0 < 86,399 and ends the wait.
                If secNow - secStart >= 2 Or secNow < secStart Then Exit While
            End While
            gbFinishTimer = True
            ' The splash timer's tick handler is called directly once the wait ends, after
            ' gbFinishTimer is set so this block cannot run again.
            frmSplash.SplashTimer_Tick(sender, e)
            Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' IERR reports the outcome to the caller: it stays 1 if the user declines, and becomes 0 once
    ''' shutdown starts.
    ''' </summary>
    Public Sub CloseProgram(ByRef IERR As Integer)

        Dim X As Integer

        IERR = 1

        If MessageBox.Show(TEKST(16), gsSoftwareNaam, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
            ' From here on, errors in the shutdown steps are skipped, so a failure in one step
            ' does not stop the later ones or EndApp.
            On Error Resume Next
            IERR = 0
            ' Setting gbNietReageren before EndApp also makes any later FormClosing skip the
            ' prompt, so the user is not asked twice.
            gbNietReageren = True  'stop any cyclical things
            ' Shown without writing a .VG file and with a timestamp; both optional arguments are
            ' True by default in StatusText.
            frmHoofdmenu.StatusText(TEKST(329), True, True)

            ' Voortgangsbestanden verzenden naar server = Voortgangsbestanden
            VerstuurVoorgang()

            ' Historie van berichten opslaan
            For X = 1 To giNrInspectorInfo
                ' History is saved per inspector index from 1 to giNrInspectorInfo; with a count
                ' of 0 the loop body never runs.
                SaveHistory(X)
            Next X

            ' EndApp is reached only on a Yes answer.
            EndApp()
        End If

    End Sub

    ''' <summary>
    ''' Refills the three file lists, but only for modules whose mode is not "0", matching the tabs
    ''' kept in the Load handler.
    ''' </summary>
    Public Sub LoadInspecties()
        If Not gsModusPOCKETLRS = "0" Then
            ' For PocketLRS the list's selection mode is set before the list is filled.
            SetListboxInspectierondenMultiExtended()
            LoadFilesInList(gsDirDataPocketLRS, "*.ISP", ListBoxInspectieronden)
        End If

        If Not gsModusBSTCEPLUS = "0" Then LoadFilesInList(gsDirDataBST, "*.BST", ListBoxBSTBestanden)
        If Not gsModusASBEST = "0" Then LoadFilesInList(gsDirDataAsbest, "*.ASB", ListBoxAsbestBestanden)
    End Sub
    ' Zoeken van bestanden in de gespecifieerde folder
    Public Sub LoadFilesInList(ByVal lsDir As String, ByVal lsExtensie As String, ByVal ListBoxTemp As ListBox)

        Dim dirInfo As DirectoryInfo
        dirInfo = New DirectoryInfo(lsDir)
        Dim FileInfoList() As FileInfo

        ' Only the "*.ASB" pattern searches subfolders; the other types look in the top folder
        ' alone.
        If lsExtensie = "*.ASB" Then
            FileInfoList = dirInfo.GetFiles(lsExtensie, System.IO.SearchOption.AllDirectories)
            ' The shadow list is cleared together with the visible list, so entries at the same
            ' index refer to the same file.
            ListBoxAsbextBestandenShadow.Items.Clear()
        Else
            FileInfoList = dirInfo.GetFiles(lsExtensie)
        End If

        ListBoxTemp.Items.Clear()
        Dim TempFileInfo As FileInfo
        For Each TempFileInfo In FileInfoList 'Get File Property Of Dictionary

            ' Each visible entry is the file name passed through Replace with the pattern text;
            ' the full path is kept only in the shadow list.
            ListBoxTemp.Items.Add(Replace(TempFileInfo.Name, lsExtensie, ""))

            If lsExtensie = "*.ASB" Then
                ' Full paths are added in the same order as the visible entries, so a selected
                ' index in ListBoxAsbestBestanden can be mapped to its file in the shadow list.
                ListBoxAsbextBestandenShadow.Items.Add(TempFileInfo.FullName)
            End If

        Next
    End Sub

#Region " Functies en sub's "

    ''' <summary>
    ''' Can be called from any thread: the newest message goes to the top of ListBoxProgress and to
    ''' the console, and, depending on mode, to a .VG file and the dump file.
    ''' </summary>
    Public Sub StatusText(ByVal text As String, Optional ByVal lbAddTussenbestand As Boolean = True, Optional ByVal lbAddDateTime As Boolean = True)

        ' Calls from a non-UI thread are passed to the UI thread with Invoke, which blocks until
        ' the call returns; the re-entered call then takes the Else branch.
        If Me.ListBoxProgress.InvokeRequired Then

            Dim d As New delStatusText(AddressOf StatusText)
            Me.Invoke(d, New Object() {text, lbAddTussenbestand, lbAddDateTime})
        Else

            Dim lsHulp As String

            ' Opmaak met datum en 24-uur formaat
            If (lbAddDateTime = False) Then
                lsHulp = text
            Else
                ' Timestamped form is "dd/MM/yyyy HH:mm:ss > text" with a 24-hour clock; with
                ' lbAddDateTime False the text is stored unchanged.
                lsHulp = Format(DateTime.Now.Date, "dd/MM/yyyy") & " " & Format(DateTime.Now, "HH:mm:ss") & " > " & text
            End If

            ' Voortgang bovenaan de lijst toevoegen
            ListBoxProgress.Items.Insert(0, lsHulp)

            ' Gekozen/aangeklikte lijn onmiddelijk terug vrijstellen
            ListBoxProgress.SelectedIndex = -1

            ' Voortgang tonen op Console
            ToConsole(text)

            ' Voortgang wegschrijven naar tussenbestand
            If (gbCommModus = True Or gbStartFromService = True) And lbAddTussenbestand Then

                ' The counter runs from 1 to 101: at 101 it resets to 0 and the next increment
                ' gives 1. Together with the one-second timestamp, this keeps names distinct for
                ' up to 101 messages per second.
                If giTelVoortgangTussenbestand > 100 Then giTelVoortgangTussenbestand = 0

                giTelVoortgangTussenbestand = giTelVoortgangTussenbestand + 1

                ' The folder string is joined directly to the name, so gsDirVoortgangTussenbestand
                ' needs its trailing separator. CreateNew throws if the name already exists, and
                ' this write is not inside a Try.
                Dim x As System.IO.FileStream = New FileStream(gsDirVoortgangTussenbestand & Format(DateTime.Now, "yyyyMMddHHmmss") & "_" & giTelVoortgangTussenbestand.ToString & ".VG", FileMode.CreateNew, FileAccess.Write)
                Dim sw As StreamWriter = New StreamWriter(x) With {.NewLine = vbCrLf}

                ' Each .VG file holds exactly one line, the formatted message, which is the kind
                ' of file the interactive instance's progress processing picks up.
                sw.WriteLine(lsHulp)
                sw.Close()
                x.Close()

            End If

            ' Voortgang toevoegen aan dumpbestand
            If gsDumpfile <> "" Then
                ' Any failure writing to the dump file, such as another process holding it, is
                ' caught and ignored, so the message is simply missing from the dump.
                Try
                    ' The dump file is opened in Append mode, so it is created if missing and each
                    ' message adds one line at the end.
                    Dim x As New System.IO.FileStream(gsDumpfile, FileMode.Append, FileAccess.Write)
                    Dim s As New StreamWriter(x) With {.NewLine = vbCrLf}
                    s.WriteLine(lsHulp)
                    s.Close()
                    x.Close()

                Catch ex As Exception
                    ' in geval van lock-conflict
                End Try
            End If

        End If

    End Sub

#End Region


End Class
