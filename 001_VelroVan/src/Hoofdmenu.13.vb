Imports System.IO

Partial Public Class Hoofdmenu
    Inherits System.Windows.Forms.Form

    Delegate Sub delStatusText(ByVal text As String, ByVal lbAddTussenbestand As Boolean, ByVal lbAddDateTime As Boolean)

#Region "Verzonden en ontvangen"
    ''' <summary>
    ''' A handheld confirmed a delivered project ([Received]): the project's files leave the send
    ''' folder of that inspector and type, with the package they went out in, and the history
    ''' line is marked as sent.
    ''' </summary>
    Public Sub VerwerkVerzonden(ByVal lsInspecteur As String, ByVal lsFile As String, ByVal lsSoftwaretype As String, ByVal lsID As String, ByVal lsError As String, ByVal lsPackageName As String)
        Dim lsMap As String = gsDirDataSend & lsInspecteur & "\" & lsSoftwaretype & "\"
        If lsFile <> "" And PPC_Client.LigtBinnenMap(gsDirDataSend, lsMap) And Directory.Exists(lsMap) Then
            Dim lsProject As String = Path.GetFileNameWithoutExtension(lsFile)
            For Each lsBestand As String In Directory.GetFiles(lsMap)
                Dim lsNaam As String = Path.GetFileName(lsBestand)
                If lsNaam.StartsWith(lsProject & ".", StringComparison.OrdinalIgnoreCase) Or lsNaam.StartsWith(lsProject & "_", StringComparison.OrdinalIgnoreCase) Then
                    File.Delete(lsBestand)
                End If
            Next
            If Directory.Exists(lsMap & lsProject) Then Directory.Delete(lsMap & lsProject, True)
            If lsPackageName <> "" Then File.Delete(lsMap & lsPackageName)
        End If
        VerwerkVerzondenStatusInspecteur(lsInspecteur, lsFile, lsSoftwaretype, lsID)
    End Sub

    ''' <summary>
    ''' A result file of a handheld has been routed to lsFileTotaal. The history knows the project
    ''' by its name with the extension of its type (RONDE17.ISP for the result RONDE17.LDR).
    ''' </summary>
    Public Sub VerwerkOntvangen(ByVal lsInspecteur As String, ByVal lsFileTotaal As String, ByVal lsSoftwaretype As String)
        Dim lsFile As String = Path.GetFileName(lsFileTotaal)
        If GetFileType(lsSoftwaretype) <> "" Then lsFile = Path.ChangeExtension(lsFile, GetFileType(lsSoftwaretype))
        VerwerkOntvangenStatusInspecteur(lsInspecteur, lsFile, lsSoftwaretype, lsFileTotaal)
    End Sub
#End Region

#Region "Historie"
    ''' <summary>
    ''' Gives the selected lines of the send list (liMode 0) or received list (liMode 1) of the
    ''' chosen inspector tab the colour of status liStatus, and saves the history.
    ''' </summary>
    Public Sub VeranderStatus(ByVal liMode As Integer, ByVal liStatus As Integer)
        Dim lsInspectorName As String = TabControl1.TabPages(TabControl1.SelectedIndex).Text
        For liVolg As Integer = 1 To giNrInspectorInfo
            If lsInspectorName = gsInspectorInfo(liVolg).Nickname Then
                Dim lListview As ListView = DirectCast(TabControl1.TabPages(TabControl1.SelectedIndex).Controls(0).Controls("SplitContainer1").Controls(liMode).Controls(0).Controls(0), ListView)
                If lListview.SelectedItems.Count < 1 Then Exit Sub
                For Each lItem As ListViewItem In lListview.SelectedItems
                    lItem.ForeColor = gcKleurenHistory(liStatus)
                Next
                lListview.SelectedItems.Clear()
                SaveHistory(liVolg)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes from every inspector's history the sent lines older than [History]
    ''' OpschonenVerzonden days and the received lines older than OpschonenOntvangen days.
    ''' </summary>
    Private Sub mnOpschonenHistorie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnOpschonenHistorie.Click
        Cursor.Current = Cursors.WaitCursor
        For liVolg As Integer = 1 To giNrInspectorInfo
            If gsInspectorInfo(liVolg).Nickname <> "" Then
                Dim lSplit As Control = TabControl1.TabPages(gsInspectorInfo(liVolg).Tab).Controls(0).Controls("SplitContainer1")
                Dim lbChanged As Boolean = HistorieOpschonen(DirectCast(lSplit.Controls(0).Controls(0).Controls(0), ListView), gdHistorieOpschonenVerzonden)
                lbChanged = HistorieOpschonen(DirectCast(lSplit.Controls(1).Controls(0).Controls(0), ListView), gdHistorieOpschonenOntvangen) Or lbChanged
                If lbChanged Then SaveHistory(liVolg)
            End If
        Next
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>Drops the lines whose "dd-MM-yyyy HH:mm:ss" stamp lies more than liDagen days back.</summary>
    Private Function HistorieOpschonen(ByVal lListview As ListView, ByVal liDagen As Integer) As Boolean
        Dim ldGrens As Date = Date.Today.AddDays(-liDagen)
        Dim lbChanged As Boolean = False
        For liX As Integer = lListview.Items.Count - 1 To 0 Step -1
            Dim ldDatum As Date
            If Date.TryParseExact(Mid(lListview.Items(liX).Text, 1, 19), "dd-MM-yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, ldDatum) AndAlso ldDatum < ldGrens Then
                lListview.Items.RemoveAt(liX)
                lbChanged = True
            End If
        Next
        Return lbChanged
    End Function

    ''' <summary>
    ''' A Pocket LRS result that is "received, not yet processed" (colour 4) becomes "received and
    ''' processed" (colour 5) once the receiving program has taken its .LDR out of ResultsPocketLRS.
    ''' </summary>
    Private Sub tmrCheckVerwerkenLRSManager_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCheckVerwerkenLRSManager.Tick
        For liVolg As Integer = 1 To giNrInspectorInfo
            ' An inspector added in the open settings dialog has no tab yet.
            If gsInspectorInfo(liVolg).Nickname <> "" AndAlso TabControl1.TabPages(gsInspectorInfo(liVolg).Tab).Name = gsInspectorInfo(liVolg).Nickname Then
                Dim lListview As ListView = DirectCast(TabControl1.TabPages(gsInspectorInfo(liVolg).Tab).Controls(0).Controls("SplitContainer1").Controls(1).Controls(0).Controls(0), ListView)
                Dim lbChanged As Boolean = False
                For Each lItem As ListViewItem In lListview.Items
                    Dim lsTekst As String = lItem.Text
                    If lItem.ForeColor = gcKleurenHistory(4) And InStr(lsTekst, " (Pocket LRS): ") > 0 And InStrRev(lsTekst, "(") > 0 Then
                        Dim lsFile As String = Mid(lsTekst, InStrRev(lsTekst, "(") + 1).TrimEnd(")"c)
                        If Not File.Exists(gsDirResultsPocketLRS & Path.ChangeExtension(lsFile, "LDR")) Then
                            lItem.ForeColor = gcKleurenHistory(5)
                            lbChanged = True
                        End If
                    End If
                Next
                If lbChanged Then SaveHistory(liVolg)
            End If
        Next
    End Sub
#End Region

#Region "Internet"
    ''' <summary>Reports in the progress list when the internet connection goes away or comes back.</summary>
    Private Sub tmrInternetVerbinding_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrInternetVerbinding.Tick
        If gsCheckIsConnenctionAvailable = "0" Then Exit Sub
        Dim lsError As String = ""
        If IsConnectionAvailable(lsError) Then
            If gsMeldingInternetAfwezig <> "0" Then StatusText(TEKST(276), True, True)
            gsMeldingInternetAfwezig = "0"
        Else
            If gsMeldingInternetAfwezig <> "1" Then StatusText(TEKST(275) & " " & lsError, True, True)
            gsMeldingInternetAfwezig = "1"
        End If
    End Sub
#End Region

#Region "Inspecteurs kiezen"
    ''' <summary>
    ''' Rounds are picked one at a time while they are assigned to chosen objects (database or Credo
    ''' mode without "only definitions"); otherwise several rounds can be picked at once.
    ''' </summary>
    Public Sub SetListboxInspectierondenMultiExtended()
        If (gsModusDatabase = "1" Or gsModusCredo = "1") And Not chkAlleenDefinities.Checked Then
            ListBoxInspectieronden.SelectionMode = SelectionMode.One
        Else
            ListBoxInspectieronden.SelectionMode = SelectionMode.MultiExtended
        End If
    End Sub

    ''' <summary>
    ''' A chosen inspector is painted DefBackColor on white. With [General] SelectieInspecteurs=1
    ''' each click in the Pocket LRS list toggles the node, so several can be chosen; otherwise one
    ''' node stays chosen.
    ''' </summary>
    Private Sub KiesInspecteur(ByVal loTree As TreeView, ByVal loNode As TreeNode, ByRef loSelected As TreeNode)
        If loNode Is Nothing Then Exit Sub
        If gsInspecteursLijstMultiSelect = "1" And loTree Is ListViewInspecteurs Then
            If loNode.BackColor = DefBackColor Then
                loNode.BackColor = loTree.BackColor
                loNode.ForeColor = loTree.ForeColor
            Else
                loNode.BackColor = DefBackColor
                loNode.ForeColor = Color.White
            End If
            giListViewInspecteursLastSelected = loNode.Index
            ' Releases the selection, so a second click on the same node toggles it again.
            tmrInspecteurLijstMultiExtended.Enabled = True
        Else
            loNode.BackColor = DefBackColor
            loNode.ForeColor = Color.White
        End If
        loSelected = loNode
    End Sub

    ''' <summary>Takes the paint off the previously chosen node (single choice only).</summary>
    Private Sub OntkiesInspecteur(ByVal loTree As TreeView, ByRef loSelected As TreeNode)
        If (gsInspecteursLijstMultiSelect = "1" And loTree Is ListViewInspecteurs) Or loSelected Is Nothing Then Exit Sub
        loSelected.BackColor = loTree.BackColor
        If loSelected.ForeColor = Color.White Then loSelected.ForeColor = loTree.ForeColor
    End Sub

    Private Sub ListViewInspecteurs_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles ListViewInspecteurs.AfterSelect
        KiesInspecteur(ListViewInspecteurs, e.Node, SelectedNodePocketLRS)
    End Sub

    Private Sub ListViewInspecteurs_BeforeSelect(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles ListViewInspecteurs.BeforeSelect
        OntkiesInspecteur(ListViewInspecteurs, SelectedNodePocketLRS)
    End Sub

    Private Sub ListViewBSTVeldwerkers_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles ListViewBSTVeldwerkers.AfterSelect
        KiesInspecteur(ListViewBSTVeldwerkers, e.Node, SelectedNodeBST)
    End Sub

    Private Sub ListViewBSTVeldwerkers_BeforeSelect(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles ListViewBSTVeldwerkers.BeforeSelect
        OntkiesInspecteur(ListViewBSTVeldwerkers, SelectedNodeBST)
    End Sub

    Private Sub ListViewAsbestInspecteurs_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles ListViewAsbestInspecteurs.AfterSelect
        KiesInspecteur(ListViewAsbestInspecteurs, e.Node, SelectedNodeAsbest)
    End Sub

    Private Sub ListViewAsbestInspecteurs_BeforeSelect(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles ListViewAsbestInspecteurs.BeforeSelect
        OntkiesInspecteur(ListViewAsbestInspecteurs, SelectedNodeAsbest)
    End Sub

    Private Sub tmrInspecteurLijstMultiExtended_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrInspecteurLijstMultiExtended.Tick
        tmrInspecteurLijstMultiExtended.Enabled = False
        ListViewInspecteurs.SelectedNode = Nothing
    End Sub
#End Region
#Region "Menu's"
    Private Sub mnLogbestanden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnLogbestanden.Click
        frmLogbestanden.ShowDialog()
    End Sub

    ''' <summary>The field-software update settings are part of the settings dialog (Paths).</summary>
    Private Sub mnConfigUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnConfigUpdates.Click
        mnConfigWijzig_Click(sender, e)
    End Sub

    Private Sub tmrCheckAPEXMailToSentService_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCheckAPEXMailToSentService.Tick
        VelroVanService.VerstuurAPEXMails()
    End Sub

    ''' <summary>The history menus only act on selected lines.</summary>
    Private Sub ctxMenuHistory_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxMenuHistoryVerzenden.Opening, ctxMenuHistoryResultaten.Opening
        Dim lListview As ListView = TryCast(DirectCast(sender, ContextMenuStrip).SourceControl, ListView)
        e.Cancel = lListview Is Nothing OrElse lListview.SelectedItems.Count = 0
    End Sub

    ''' <summary>The tab menu belongs to the inspector tabs only.</summary>
    Private Sub ctxTabblad_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxTabblad.Opening
        e.Cancel = Not gsInspectorInfo.Skip(1).Take(giNrInspectorInfo).Any(Function(i) i.Nickname = TabControl1.SelectedTab.Text)
    End Sub

    Private Sub mnTabbladInspecteursToonGegevens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnTabbladInspecteursToonGegevens.Click
        ToonInspecteur(TabControl1.SelectedTab.Text)
    End Sub

    ''' <summary>Details of the inspector where the menu was opened in one of the three trees, or of the chosen one.</summary>
    Private Sub mnInspecteursToonGegevens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnInspecteursToonGegevens.Click
        Dim loTree As TreeView = TryCast(ctxMenuInspecteurs.SourceControl, TreeView)
        If loTree Is Nothing Then Exit Sub
        Dim loNode As TreeNode = loTree.GetNodeAt(loTree.PointToClient(ctxMenuInspecteurs.Bounds.Location))
        If loNode Is Nothing Then loNode = loTree.SelectedNode
        If loNode IsNot Nothing Then ToonInspecteur(loNode.Text)
    End Sub

    Private Sub ToonInspecteur(ByVal lsNickname As String)
        For liVolg As Integer = 1 To giNrInspectorInfo
            With gsInspectorInfo(liVolg)
                If .Nickname = lsNickname Then
                    MessageBox.Show(TEKST(282) & " " & .Name & vbCrLf & TEKST(283) & " " & .Nickname & vbCrLf & TEKST(284) & " " & .Description & vbCrLf &
                                    TEKST(285) & " " & .Adress & vbCrLf & TEKST(286) & " " & .Zip & vbCrLf & TEKST(287) & " " & .Place & vbCrLf &
                                    TEKST(288) & " " & .Email & vbCrLf & TEKST(289) & " " & .Tel & vbCrLf & TEKST(290) & " " & .Fax & vbCrLf & vbCrLf &
                                    TabControl1.TabPages(.Tab).Controls(0).Controls("GroupBoxGegevens").Controls("labelInformation").Text,
                                    TEKST(3), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End With
        Next
    End Sub
#End Region
#Region "Planning NORRATEC"
    Private msLaatstePlanning As String = ""

    ''' <summary>
    ''' The lift planning runs once at [NORRATECPlanning] Tijd_Verwerken, or at the next tick when
    ''' the flag in T_VelroVan_Flag asked for it (gbVoerTmrPlanningUit): the planning query over
    ''' today and the next Dagen_Vooruit days lists the planned inspections, each gets the round
    ''' whose coding ([NORRATECPlanningKoppelInsp_n]) fits its row and is assigned to its inspector
    ''' as ToewijzenPocketLRS does in TUVPLAN mode. What could not be assigned is mailed to
    ''' Email_Fouten.
    ''' </summary>
    Private Sub tmrPlanningNORRATEC_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPlanningNORRATEC.Tick
        ' The tick comes every 55 seconds, so one clock minute can see two.
        If Not gbVoerTmrPlanningUit And (Format(Now, "HH:mm") <> gsNorratecPlanningTijd.Trim Or msLaatstePlanning = Format(Now, "yyyyMMddHHmm")) Then Exit Sub
        gbVoerTmrPlanningUit = False
        msLaatstePlanning = Format(Now, "yyyyMMddHHmm")
        tmrPlanningNORRATEC.Enabled = False

        Dim lsBegin As String = Format(Date.Today, "yyyy-MM-dd")
        Dim lsEind As String = Format(Date.Today.AddDays(Val(gsNorratecPlanningDagenVooruit)), "yyyy-MM-dd")
        StatusText(TEKST(1764) & ". " & TEKST(1765) & " " & lsBegin & " " & TEKST(1766) & " " & lsEind, True, True)
        Dim lsQuery As String = SetQueryNorratecPlanning(gsNorratecPlanningQuery).Replace("{datum begin}", lsBegin).Replace("{datum eind}", lsEind)
        Dim oDS As New DataSet
        Dim lsFouten As String = ""
        SyncLock oConnection
            dbOpenConnection()
            Try
                Dim oDA As New System.Data.OleDb.OleDbDataAdapter With {.SelectCommand = New System.Data.OleDb.OleDbCommand(lsQuery) With {.Connection = oConnection}}
                oDA.Fill(oDS)
            Catch ex As Exception
                lsFouten = TEKST(1833) & ": " & ex.Message & vbCrLf
            End Try
            oConnection.Close()
        End SyncLock

        Dim lsToegewezen As String = ""
        Dim loInspecteurs As New List(Of Integer)
        For Each loRij As DataRow In If(oDS.Tables.Count > 0, oDS.Tables(0).Rows.Cast(Of DataRow), {})
            Dim loPlanning As New NORRATECPlanning
            With loPlanning
                .Inspecteur = PlanningVeld(loRij, "inspecteur") : .liftnummer = PlanningVeld(loRij, "liftnummer") : .SoortKeur = PlanningVeld(loRij, "soort_keuring")
                .liftIDAanvulling = PlanningVeld(loRij, "lift-id_aanvulling") : .LiftID = Val(PlanningVeld(loRij, "lift_id")) : .OrderID = PlanningVeld(loRij, "order_id")
                .ISP = ""
                For liKoppel As Integer = 1 To liNrKoppelLiftInsp
                    For liCode As Integer = 1 To lsKoppelLiftInsp(liKoppel).NrCodering
                        ' A coding is one or more "[column]=value" pairs that must all fit; EMPTY stands for an empty value.
                        If .ISP = "" AndAlso System.Text.RegularExpressions.Regex.Matches(lsKoppelLiftInsp(liKoppel).Codering(liCode), "\[([^\]]+)\]=([^\[]*)").Cast(Of System.Text.RegularExpressions.Match).All(
                            Function(m) String.Equals(PlanningVeld(loRij, m.Groups(1).Value), If(m.Groups(2).Value.Trim.ToUpper = "EMPTY", "", m.Groups(2).Value.Trim), StringComparison.OrdinalIgnoreCase)) Then .ISP = lsKoppelLiftInsp(liKoppel).Inspectie
                    Next
                Next
                Dim lsInspecteur As String = .Inspecteur
                Dim liInspecteur As Integer = Array.FindIndex(gsInspectorInfo, Function(i) i.Nickname <> "" AndAlso (String.Equals(i.Nickname, lsInspecteur, StringComparison.OrdinalIgnoreCase) Or String.Equals(i.Name, lsInspecteur, StringComparison.OrdinalIgnoreCase)))
                Dim lsRegel As String = .OrderID & ", " & .liftnummer & ", " & .SoortKeur & ", " & .Inspecteur
                Dim lsResultaat As String = ""
                If liInspecteur < 1 Then
                    lsFouten &= TEKST(1767) & " " & lsRegel & vbCrLf
                ElseIf .ISP = "" Then
                    lsFouten &= TEKST(1768) & " " & .LiftID & ": " & lsRegel & vbCrLf
                ElseIf ToewijzenPocketLRS("TUVPLAN", .ISP, gsInspectorInfo(liInspecteur).Nickname, .OrderID, lsResultaat, .LiftID, sender) Then
                    lsToegewezen &= gsInspectorInfo(liInspecteur).Nickname & ", " & lsResultaat & " (" & .ISP & ")" & vbCrLf
                    If Not loInspecteurs.Contains(liInspecteur) Then loInspecteurs.Add(liInspecteur)
                    If gsNORRATECPlanningShowInVoortgangToegewezen = "1" Then StatusText(TEKST(1797) & " " & gsInspectorInfo(liInspecteur).Nickname & ", " & lsResultaat & ".ISP", True, True)
                Else
                    lsFouten &= TEKST(1826) & " " & .ISP & ": " & lsRegel & vbCrLf
                End If
            End With
        Next
        ' ToewijzenPocketLRS keeps no history in TUVPLAN mode; the run saves it per inspector.
        For Each liInspecteur As Integer In loInspecteurs
            SaveHistory(liInspecteur)
            LoadHistory(liInspecteur)
        Next
        If lsFouten <> "" And gsNorratecPlanningEmailFouten.Trim <> "" Then
            Dim lsBericht As String = TEKST(1830) & " " & Format(Now, "dd-MM-yyyy HH:mm") & " " & TEKST(1831) & vbCrLf & lsToegewezen & vbCrLf & TEKST(1832) & vbCrLf & lsFouten
            If SendMail(TEKST(1835), lsBericht, gsNorratecPlanningEmailFouten, gsNorratecPlanningEmailFouten, "", gsEmailSMTP, Val(gsEmailSMTPPort), gsEmailVan, gsEmailVanNaam, gsEmailVanAntwoordAdres, "") <> "0" Then StatusText(TEKST(1829), True, True)
        End If
        StatusText(TEKST(1770), True, True)
        tmrPlanningNORRATEC.Enabled = True
    End Sub

    ''' <summary>The text of a column of a planning row, "" when the query has no such column or it is empty.</summary>
    Private Function PlanningVeld(ByVal loRij As DataRow, ByVal lsKolom As String) As String
        If Not loRij.Table.Columns.Contains(lsKolom) Then Return ""
        Return loRij(lsKolom).ToString.Trim
    End Function
#End Region
#Region "Syrilin"
    ''' <summary>Imports the XML files Syrilin put in the import folder, as the service's timer does.</summary>
    Private Sub tmrSyrilinImportVerwerken_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSyrilinImportVerwerken.Tick
        VelroVanService.NewTmrSyrilinImportVerwerken(sender)
    End Sub

    ''' <summary>Once, just after the start: the files left in the import folder while the program was not running.</summary>
    Private Sub tmrVerwerkSyrilinAchtergebleven_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrVerwerkSyrilinAchtergebleven.Tick
        tmrVerwerkSyrilinAchtergebleven.Enabled = False
        VelroVanService.NewTmrSyrilinImportVerwerken(sender)
    End Sub
#End Region
End Class
