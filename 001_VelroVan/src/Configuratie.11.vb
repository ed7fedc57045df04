Imports System.IO

Partial Public Class Configuratie
    Inherits System.Windows.Forms.Form

    ''' <summary>The SMTP and change-form mail settings apply only while e-mail is switched on.</summary>
    Private Sub chkEmailActief_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEmailActief.CheckedChanged
        ' These controls are the general SMTP rows and the change-form rows, and they are all
        ' enabled or disabled together with chkEmailActief.
        For Each loControl As Control In New Control() {lblEmailAlg1, lblEmailAlg2, lblEmailAlg3, lblEmailAlg4, lblEmailAlg5, txtEmailAlgSMTP, txtEmailAlgSMTPPort, txtEmailAlgAfzEmail, txtEmailAlgAfzNaam,
                                                        lblEmailWijzig1, lblEmailWijzig2, lblEmailWijzig3, lblEmailWijzig4, chkEmailWijzig1, chkEmailWijzig2, txtEmailWijzig, txtEmailWijzigNamen}
            loControl.Enabled = chkEmailActief.Checked
        Next
        ' The loop above also enables the change-form controls that depend on chkEmailWijzig1.
        ' Running its handler afterwards disables them again when that box is unchecked.
        chkEmailWijzig1_CheckedChanged(sender, e)
    End Sub

    ''' <summary>What to take along of earlier deviations applies only while they are taken along at all.</summary>
    Private Sub chkAfwResAlleEerder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAfwResAlleEerder.CheckedChanged
        For Each loControl As Control In New Control() {chkAfwResultaten, chkAfwOpmerking, chkAfwActie, optAfwMeeAlle, optAfwMeeLaatste}
            loControl.Enabled = chkAfwResAlleEerder.Checked
        Next
    End Sub

    ''' <summary>The inspection-round ID (field 2 of the "1|" line) of an .ISP file in DataPocketLRS.</summary>
    Private Function GetIDFromISP(ByVal lsFileName As String) As String
        ' The file name is appended directly, so gsDirDataPocketLRS must already end with a path
        ' separator.
        Dim lsFile As String = gsDirDataPocketLRS & lsFileName
        ' Swaps the three-letter extension for TMP, so RONDE17.ISP in the folder becomes
        ' RONDE17.TMP, which is the file that DeEncryptFile is expected to produce.
        Dim lsTMPFile As String = Mid(lsFile, 1, Len(lsFile) - 3) & "TMP"
        GetIDFromISP = ""
        ' A result of "1" from DeEncryptFile counts as a failure, and so does a missing TMP file;
        ' in both cases the ID stays "". Because Or evaluates both operands, the decryption is
        ' always attempted before the existence check.
        If DeEncryptFile(lsFile, "DECRYPT") = "1" Or Not File.Exists(lsTMPFile) Then Exit Function
        For Each lsLine As String In File.ReadAllLines(lsTMPFile, System.Text.Encoding.Default)
            ' The loop does not stop at a match, so when there are several "1|" lines, the last
            ' one supplies the ID.
            If lsLine.Trim.StartsWith("1|") Then GetIDFromISP = GetField(lsLine.Trim, 2)
        Next
        ' The decrypted copy is removed once it has been read, so only the encrypted .ISP stays in
        ' the folder.
        File.Delete(lsTMPFile)
    End Function
#Region "Mappen en bestanden kiezen"
    Private Sub btnTussenStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTussenStatus.Click
        ' Each folder button passes its textbox's current text and a title to SelectADirectory and
        ' writes the returned value back into the same textbox.
        txtTussenStatus.Text = SelectADirectory(txtTussenStatus.Text, TEKST(1865) & " " & TEKST(1863))
    End Sub

    Private Sub btnTussenVoortgang_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTussenVoortgang.Click
        txtTussenVoortgang.Text = SelectADirectory(txtTussenVoortgang.Text, TEKST(1865) & " " & TEKST(1862))
    End Sub

    Private Sub btnTussenOpdrachtbon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTussenOpdrachtbon.Click
        txtTussenOpdrachtbon.Text = SelectADirectory(txtTussenOpdrachtbon.Text, TEKST(1865) & " " & TEKST(1861))
    End Sub

    Private Sub btnTussenWijzigingen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTussenWijzigingen.Click
        txtTussenWijzigingen.Text = SelectADirectory(txtTussenWijzigingen.Text, TEKST(1865) & " " & TEKST(1872))
    End Sub

    Private Sub cmdUpdatesLocaleBron_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdatesLocaleBron.Click
        txtUpdatesLocaleBron.Text = SelectADirectory(txtUpdatesLocaleBron.Text, TEKST(2038))
    End Sub

    Private Sub btnResultsAPEXExports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResultsAPEXExports.Click
        txtResultsAPEXExports.Text = SelectADirectory(txtResultsAPEXExports.Text, TEKST(2064))
    End Sub

    Private Sub btnResultsAsbestEindcontrole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResultsAsbestEindcontrole.Click
        txtResultsAsbestEindcontrole.Text = SelectADirectory(txtResultsAsbestEindcontrole.Text, TEKST(2074))
    End Sub

    Private Sub btnEmailAlgSelectMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmailAlgSelectMap.Click
        txtEmailAlgMap.Text = SelectADirectory(txtEmailAlgMap.Text, TEKST(424))
    End Sub

    Private Sub btnBrowseCredoData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseCredoData.Click
        txtPathCredo.Text = SelectADirectory(txtPathCredo.Text, TEKST(1911))
    End Sub

    Private Sub btnBrowseHotspotEditorConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseHotspotEditorConfig.Click
        txtPathHotspotEditorConfig.Text = SelectADirectory(txtPathHotspotEditorConfig.Text, TEKST(1921))
    End Sub

    Private Sub btnBrowseXMLSyrilinImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseXMLSyrilinImport.Click
        ' The Syrilin buttons take their dialog title from the label next to the field instead of
        ' from TEKST.
        txtXMLSyrilinImport.Text = SelectADirectory(txtXMLSyrilinImport.Text, lblXMLSyrilinImport.Text)
    End Sub

    Private Sub btnBrowseXMLSyrilinExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseXMLSyrilinExport.Click
        txtXMLSyrilinExport.Text = SelectADirectory(txtXMLSyrilinExport.Text, lblXMLSyrilinExport.Text)
    End Sub

    Private Sub btnBrowseXMLSyrilinImportBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseXMLSyrilinImportBackup.Click
        txtXMLSyrilinImportBackup.Text = SelectADirectory(txtXMLSyrilinImportBackup.Text, lblXMLSyrilin.Text)
    End Sub

    Private Sub btnBrowseDatabaseMachine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseDatabaseMachine.Click
        ' The filter follows the OpenFileDialog format "description|pattern", so only .mdb files
        ' are listed.
        txtDatabaseMachine.Text = SelectAFile(txtDatabaseMachine.Text, TEKST(38), TEKST(39) & "|*.mdb")
    End Sub

    Private Sub btnBrowseExportDatabaseLRSMan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseExportDatabaseLRSMan.Click
        txtExportDatabaseLRSMan.Text = SelectAFile(txtExportDatabaseLRSMan.Text, TEKST(1806), TEKST(39) & "|*.mdb")
    End Sub

    Private Sub btnBrowseHotspotEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseHotspotEditor.Click
        txtPathHotspotEditor.Text = SelectAFile(txtPathHotspotEditor.Text, TEKST(1920), "*.exe|*.exe")
    End Sub

    ''' <summary>As btnBrowseDatabase: the chosen file, or the current one when cancelled.</summary>
    Private Function SelectAFile(ByVal lsDefault As String, ByVal lsTitel As String, ByVal lsFilter As String) As String
        ' All file buttons share the same OpenFileDialog1, so each property is set again on every
        ' call.
        With OpenFileDialog1
            .Title = lsTitel
            ' Only an existing file can be confirmed.
            .CheckFileExists = True
            .Multiselect = False
            ' The working directory is put back after the dialog closes, so relative paths used
            ' elsewhere keep their meaning.
            .RestoreDirectory = True
            .Filter = lsFilter
            ' vbOK has the same value, 1, as DialogResult.OK, so this comparison detects a
            ' confirmed choice.
            If .ShowDialog() = vbOK Then Return .FileName
        End With
        ' When the dialog is cancelled, the textbox keeps its old value.
        Return lsDefault
    End Function
#End Region

#Region "In- en uitschakelen"
    Private Sub chkEmailWijzig1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEmailWijzig1.CheckedChanged
        For Each loControl As Control In New Control() {chkEmailWijzig2, lblEmailWijzig3, lblEmailWijzig4, txtEmailWijzig, txtEmailWijzigNamen}
            ' Both boxes must be checked. With e-mail off, the change-form rows stay disabled even
            ' if chkEmailWijzig1 is checked.
            loControl.Enabled = chkEmailWijzig1.Checked And chkEmailActief.Checked
        Next
    End Sub

    ''' <summary>As Load shows it: a number of ISD lines only while making ISD files is on, at least 1.</summary>
    Private Sub chkCredo1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCredo1.CheckedChanged
        UpDownCredo1.Enabled = chkCredo1.Checked
        If Not chkCredo1.Checked Then
            ' Unchecking stores 0 lines. Checking again turns a 0 into 1, so an active setting
            ' never asks for zero lines.
            UpDownCredo1.Value = 0
        ElseIf UpDownCredo1.Value = 0 Then
            UpDownCredo1.Value = 1
        End If
    End Sub

    ''' <summary>The folder of email.mdb for Access, the server fields for SQL Server; both rows share one place.</summary>
    Private Sub optTypeDatabase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTypeDatabaseAccess.CheckedChanged, optTypeDatabaseSQL.CheckedChanged
        ' The handler fires for both option buttons, once for the one being unchecked and once for
        ' the one being checked. The final visibility is the same either way.
        For Each loControl As Control In New Control() {lblEmailDatabase2, txtEmailAlgMap, btnEmailAlgSelectMap}
            loControl.Visible = optTypeDatabaseAccess.Checked
        Next
        For Each loControl As Control In New Control() {lblEmailDatabase3, lblEmailDatabase4, lblEmailDatabase5, lblEmailDatabase6, lblEmailDatabase7, txtEmailSQLServer, txtEmailSQLDatabase, pnlEmailSQLTypeLogin, txtEmailSQLLogin, txtEmailSQLPassword}
            loControl.Visible = optTypeDatabaseSQL.Checked
        Next
    End Sub

    Private Sub optEmailSQLTypeLogin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optEmailSQLTypeLoginWindows.CheckedChanged, optEmailSQLTypeLoginSQLServer.CheckedChanged
        For Each loControl As Control In New Control() {lblEmailDatabase6, lblEmailDatabase7, txtEmailSQLLogin, txtEmailSQLPassword}
            ' With a Windows login, no user name or password is needed, so those fields are
            ' disabled.
            loControl.Enabled = optEmailSQLTypeLoginSQLServer.Checked
        Next
    End Sub

    Private Sub optExpLRS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExpLRSAccess.CheckedChanged, optExpLRSSQL.CheckedChanged
        For Each loControl As Control In New Control() {lblExportDatabaseLRSMan, txtExportDatabaseLRSMan, btnBrowseExportDatabaseLRSMan}
            ' These three controls show the Access export file and appear only for Access; the SQL
            ' Server fields below take their place.
            loControl.Visible = optExpLRSAccess.Checked
        Next
        For Each loControl As Control In New Control() {lblExpLRS3, lblExpLRS4, lblExpLRS5, lblExpLRS6, lblExpLRS7, txtExpLRSSQLServer, txtExpLRSSQLDatabase, pnlExpLRSSQLTypeLogin, txtExpLRSSQLLogin, txtExpLRSSQLPassword}
            loControl.Visible = optExpLRSSQL.Checked
        Next
    End Sub

    Private Sub optExpLRSSQLTypeLogin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExpLRSSQLTypeLoginWindows.CheckedChanged, optExpLRSSQLTypeLoginSQLServer.CheckedChanged
        For Each loControl As Control In New Control() {lblExpLRS6, lblExpLRS7, txtExpLRSSQLLogin, txtExpLRSSQLPassword}
            ' As with the e-mail database, login and password apply only to a SQL Server login.
            loControl.Enabled = optExpLRSSQLTypeLoginSQLServer.Checked
        Next
    End Sub
#End Region

#Region "Flexibele FTP-poorten"
    Private Sub lstFTPFlex_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstFTPFlex.SelectedValueChanged
        ' SelectedIndex is -1 when no port is selected, and then Change and Delete are disabled.
        btnFTPFlexChange.Enabled = lstFTPFlex.SelectedIndex > -1
        btnFTPFlexDel.Enabled = lstFTPFlex.SelectedIndex > -1
    End Sub

    Private Sub btnFTPFlexAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFTPFlexAdd.Click
        Dim liPoort As Integer = VraagPoort("")
        ' VraagPoort returns 0 for every rejected or cancelled entry, so nothing is added.
        If liPoort = 0 Then Exit Sub
        ' Items.Add returns the index of the new item. Selecting it raises SelectedValueChanged,
        ' which enables Change and Delete.
        lstFTPFlex.SelectedIndex = lstFTPFlex.Items.Add(liPoort)
    End Sub

    Private Sub btnFTPFlexChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFTPFlexChange.Click
        Dim liIndex As Integer = lstFTPFlex.SelectedIndex
        If liIndex = -1 Then Exit Sub
        ' The current port is passed along, so typing the same number again returns 0 and leaves
        ' the entry as it was.
        Dim liPoort As Integer = VraagPoort(lstFTPFlex.Items(liIndex).ToString)
        If liPoort = 0 Then Exit Sub
        ' The item is replaced in place, so the order of the ports is kept.
        lstFTPFlex.Items(liIndex) = liPoort
    End Sub

    Private Sub btnFTPFlexDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFTPFlexDel.Click
        If lstFTPFlex.SelectedIndex = -1 Then Exit Sub
        ' The second button, No, is the default, so pressing Enter does not delete.
        If MessageBox.Show(TEKST(1955) & " '" & lstFTPFlex.SelectedItem.ToString & "' " & TEKST(1803), gsSoftwareNaam, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        lstFTPFlex.Items.RemoveAt(lstFTPFlex.SelectedIndex)
        ' After a deletion the first port is selected, if any are left.
        If lstFTPFlex.Items.Count > 0 Then lstFTPFlex.SelectedIndex = 0
        ' Called directly so the buttons follow the new state, and they are disabled once the list
        ' is empty.
        lstFTPFlex_SelectedValueChanged(sender, e)
    End Sub

    ''' <summary>A port 1-65535 other than the PPC port and not yet in the list, or 0.</summary>
    Private Function VraagPoort(ByVal lsHuidig As String) As Integer
        Dim liPoort As Integer
        Dim lsAntwoord As String = RALVORIAInputbox(TEKST(1874), TEKST(1875), lsHuidig)
        ' Text that is not a number, or an empty answer, gives 0. So do values outside 1–65535 and
        ' an unchanged value: "70000" gives 0, and "8080" when editing 8080 gives 0.
        If Not Integer.TryParse(lsAntwoord, liPoort) OrElse liPoort < 1 OrElse liPoort > 65535 OrElse lsAntwoord = lsHuidig Then Return 0
        ' The comparison is made on the text of the PPC port box. A clash is reported, and no port
        ' is returned.
        If lsAntwoord = TextBoxPPCport.Text Then
            MessageBox.Show(TEKST(95), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return 0
        End If
        ' A port already in the list is refused without a message, by comparing the text forms.
        If lstFTPFlex.Items.Cast(Of Object).Any(Function(p) p.ToString = lsAntwoord) Then Return 0
        Return liPoort
    End Function
#End Region

#Region "Historische waarden"
    Private Sub btnHistMeeBijAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistMeeBijAdd.Click
        OpenHistPanel("MEEADD", lstHistMeeBij)
    End Sub

    Private Sub btnHistDataVanAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistDataVanAdd.Click
        OpenHistPanel("VANADD", lstHistDataVan)
    End Sub

    ''' <summary>Offers the inspection rounds not yet in the list; btnPanelHistOK adds the chosen ones.</summary>
    Private Sub OpenHistPanel(ByVal lsModus As String, ByVal loLijst As ListBox)
        ' The mode, "MEEADD" or "VANADD", is stored in a label, so the rest of the panel handling
        ' knows which list the chosen rounds belong to.
        lblHistDefModus.Text = lsModus
        lstPnlHist.Items.Clear()
        For Each loRonde As Object In frmHoofdmenu.ListBoxInspectieronden.Items
            ' Round names are compared case-insensitively, so "Ronde1" and "RONDE1" count as the
            ' same round.
            If Not loLijst.Items.Cast(Of Object).Any(Function(i) i.ToString.ToLower = loRonde.ToString.ToLower) Then lstPnlHist.Items.Add(loRonde.ToString)
        Next
        ' If every round is already in the list, a message is shown and the panel stays hidden.
        If lstPnlHist.Items.Count = 0 Then
            MessageBox.Show(TEKST(1802), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        SetLabelsInspecteur(False)
        pnlHist.Visible = True
        pnlHist.BringToFront()
    End Sub

    Private Sub btnHistMeeBijDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistMeeBijDel.Click
        VerwijderHist(lstHistMeeBij, gsHistNietMeeBij, giNrHistNietMeeBij)
    End Sub

    Private Sub btnHistDataVanDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistDataVanDel.Click
        VerwijderHist(lstHistDataVan, gsHistDataNietVan, giNrHistDataNietVan)
    End Sub

    ''' <summary>Removes the chosen round from the list and from its 1-based array, shifting the rest down.</summary>
    Private Sub VerwijderHist(ByVal loLijst As ListBox, ByRef lsData() As HistoryData, ByRef liNr As Integer)
        ' The array and count are ByRef, so the global history array and counter passed in by the
        ' Del buttons are changed directly.
        Dim liIndex As Integer = loLijst.SelectedIndex
        If liIndex = -1 Then Exit Sub
        If MessageBox.Show(TEKST(1801) & " '" & loLijst.SelectedItem.ToString & "' " & TEKST(1803), gsSoftwareNaam, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        ' List index 0 corresponds to array element 1. With liNr 4 and list index 1 selected,
        ' element 2 is removed: elements 3 and 4 move to 2 and 3, and liNr becomes 3.
        For i As Integer = liIndex + 1 To liNr - 1
            lsData(i) = lsData(i + 1)
        Next
        liNr -= 1
        ' Shrinks the array to elements 0 to liNr and keeps their contents.
        ReDim Preserve lsData(liNr)
        loLijst.Items.RemoveAt(liIndex)
    End Sub
#End Region
#Region "Opslaan"
    ''' <summary>
    ''' Checks the input, takes the dialog into the settings, writes VelroVan.ini (WriteIni),
    ''' Inspectors.ini and UpdateFieldApp.ini, and closes. Settings that only take effect at start
    ''' (address, ports, hand-over folders) end the program for a restart (TEKST 145).
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not ControleerInvoer() Then Exit Sub

        ' A snapshot of the settings that only take effect at start, taken before
        ' NeemInstellingenOver overwrites the globals. The fields are joined with "|", and only
        ' the first giNrPoorten ports are included, joined with ",".
        Dim lsBijStart As String = String.Join("|", gsMyIp, gsPPCPort, gsFTPPort, String.Join(",", gsPoorten.Take(giNrPoorten).Select(Function(p) p.Number)),
                                               gsDirStatusTussenbestand, gsDirVoortgangTussenbestand, gsDirOpdrachtbonnenTussenbestand, gsDirWijzigingenTussenbestand)
        ' The globals must hold the dialog's values before WriteIni writes them.
        NeemInstellingenOver()
        WriteIni()
        ' The update settings go straight from the dialog into UpdateFieldApp.ini without being
        ' held in globals.
        IniFileUpdField.WriteString("UpdateFieldsoftware", "LocalSource", txtUpdatesLocaleBron.Text)
        IniFileUpdField.WriteString("UpdateFieldsoftware", "DoNotCheckUpdateService", If(optUpdateGeenControleService.Checked, "1", "0"))
        ' WriteIni writes the numbered sections only up to the current count; the next one is
        ' emptied so ReadIni stops there.
        IniFile1.INIDelete("HistorieNietMeeBij_" & (giNrHistNietMeeBij + 1), "Inspectie")
        IniFile1.INIDelete("HistorieDataNietVan_" & (giNrHistDataNietVan + 1), "Inspectie")

        ' The inspector file is rewritten only when the inspector data has changed in this dialog.
        If lbInspecChange Then
            Dim loInspecteurs As New iniFile(getIniFileNameInspectors())
            For liNr As Integer = 1 To giNrInspectorInfo
                With gsInspectorInfo(liNr)
                    ' Each pair is an ini key and its value. Every inspector gets a section
                    ' numbered from 1.
                    For Each loWaarde In {("NickName", .Nickname), ("Description", .Description), ("Name", .Name), ("Adress", .Adress), ("Zip", .Zip), ("Place", .Place), ("Email", .Email), ("Tel", .Tel),
                                          ("Fax", .Fax), ("Group", .Group), ("PocketLRS", .PocketLRS), ("BST", .BST), ("Asbest", .Asbest), ("ID", .ID), ("Password", .Password)}
                        ' A value that is Nothing is written as "".
                        loInspecteurs.WriteString("Inspector" & liNr, loWaarde.Item1, If(loWaarde.Item2, ""))
                    Next
                End With
            Next
            ' Removes the nickname of the section after the last inspector, so a section left over
            ' from a longer earlier list has no nickname at that position.
            loInspecteurs.INIDelete("Inspector" & (giNrInspectorInfo + 1), "NickName")
            If lbInspecNicknameChange Then
                ' The main window builds one tab per inspector; the old ones go before it builds them anew.
                For Each loTab As TabPage In frmHoofdmenu.TabControl1.TabPages.Cast(Of TabPage).Where(Function(t) t.Controls.Count > 0 AndAlso TypeOf t.Controls(0) Is InspectorWindowsControlLibrary.InspectorWindowsControlLibrary).ToList()
                    frmHoofdmenu.TabControl1.TabPages.Remove(loTab)
                Next
                ' The inspectors are reloaded first in Algemeen and then in the main window, which
                ' builds the tabs removed above.
                Algemeen.LoadInspecteurs()
                frmHoofdmenu.LoadInspecteurs()
            End If
        End If

        ' The same fields are joined again after saving; ComboBoxIP.Text equals the new gsMyIp. If
        ' the PPC port changed from 5000 to 5001, for example, the strings differ and the program
        ' ends for a restart. A first configuration at start always ends it.
        If gbConfigFromStart Or lsBijStart <> String.Join("|", ComboBoxIP.Text, gsPPCPort, gsFTPPort, String.Join(",", gsPoorten.Take(giNrPoorten).Select(Function(p) p.Number)),
                                                          gsDirStatusTussenbestand, gsDirVoortgangTussenbestand, gsDirOpdrachtbonnenTussenbestand, gsDirWijzigingenTussenbestand) Then
            MessageBox.Show(TEKST(145), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            EndApp()
        End If
        ' Closing without the "close without saving?" question.
        gbNietReageren = True
        Me.Close()
    End Sub

    ''' <summary>The labels that show history colours 1 to 7.</summary>
    Private ReadOnly Property Kleuren As Label()
        Get
            ' Index 0 is colour 1, so Kleuren(i - 1) corresponds to gcKleurenHistory(i).
            Return {lblKleur1, lblKleur2, lblKleur3, lblKleur4, lblKleur5, lblKleur6, lblKleur7}
        End Get
    End Property

    ''' <summary>The first rule the input breaks is shown and the dialog stays open.</summary>
    Private Function ControleerInvoer() As Boolean
        ' The ElseIf chain stops at the first broken rule, and only its message is shown.
        Dim lsFout As String = ""
        ' SaveHistory tells the statuses of a list apart by colour: sent 1, 2, 3 and 6, received 4, 5 and 7.
        If {0, 1, 2, 5}.Select(Function(i) Kleuren(i).ForeColor).Distinct.Count < 4 Or {3, 4, 6}.Select(Function(i) Kleuren(i).ForeColor).Distinct.Count < 3 Then
            lsFout = TEKST(44)
        ElseIf TextBoxFTPPort.Text = TextBoxPPCport.Text Or Val(TextBoxPPCport.Text) < 1 Or Val(TextBoxFTPPort.Text) < 1 Then
            lsFout = TEKST(95)
        ElseIf txtUpdatesLocaleBron.Text <> "" AndAlso Not IO.Directory.Exists(txtUpdatesLocaleBron.Text) Then
            lsFout = TEKST(2040)
        ElseIf gsModusCredo = "1" AndAlso Not IO.Directory.Exists(txtPathCredo.Text) Then
            lsFout = TEKST(1912)
        ElseIf chkAfwResAlleEerder.Checked And Not (chkAfwResultaten.Checked Or chkAfwOpmerking.Checked Or chkAfwActie.Checked) Then
            lsFout = TEKST(1969)
        ElseIf chkNORRATECPlanningActief.Checked AndAlso Not (txtNorratecPlanningQuery.Text.Contains("{datum begin}") And txtNorratecPlanningQuery.Text.Contains("{datum eind}")) Then
            lsFout = TEKST(1754)
        ElseIf chkEmailActief.Checked And (txtEmailAlgSMTP.Text.Trim = "" Or txtEmailAlgSMTPPort.Text.Trim = "" Or txtEmailAlgAfzEmail.Text.Trim = "" Or txtEmailAlgAfzNaam.Text.Trim = "") Then
            lsFout = TEKST(404)
        ElseIf chkEmailActief.Checked And Val(txtEmailAlgSMTPPort.Text) < 1 Then
            lsFout = TEKST(405)
        ElseIf chkEmailActief.Checked And Not IsValidEmail(txtEmailAlgAfzEmail.Text.Trim) Then
            lsFout = TEKST(402)
        ElseIf chkEmailActief.Checked And chkEmailWijzig1.Checked And txtEmailWijzig.Text.Trim = "" Then
            lsFout = TEKST(379)
        ElseIf chkEmailActief.Checked And chkEmailWijzig1.Checked And Not ValideerEmailadressen(txtEmailWijzig.Text, ";") Then
            lsFout = TEKST(382)
        ElseIf (optTypeDatabaseSQL.Checked And (txtEmailSQLServer.Text = "" Or txtEmailSQLDatabase.Text = "")) Or (optExpLRSSQL.Checked And (txtExpLRSSQLServer.Text = "" Or txtExpLRSSQLDatabase.Text = "")) Then
            lsFout = TEKST(1876)
        ElseIf (optTypeDatabaseSQL.Checked And optEmailSQLTypeLoginSQLServer.Checked And (txtEmailSQLLogin.Text = "" Or txtEmailSQLPassword.Text = "")) Or
               (optExpLRSSQL.Checked And optExpLRSSQLTypeLoginSQLServer.Checked And (txtExpLRSSQLLogin.Text = "" Or txtExpLRSSQLPassword.Text = "")) Then
            lsFout = TEKST(1894)
        Else
            ' Each pair is a hand-over folder textbox and the TEKST number of its name. An empty
            ' folder is allowed, and the message names the first folder that is missing.
            For Each loMap In {(txtTussenStatus, 1863), (txtTussenVoortgang, 1862), (txtTussenOpdrachtbon, 1861), (txtTussenWijzigingen, 1872)}
                If loMap.Item1.Text <> "" AndAlso Not IO.Directory.Exists(loMap.Item1.Text) Then
                    lsFout = TEKST(1871) & " " & TEKST(loMap.Item2)
                    Exit For
                End If
            Next
        End If
        If lsFout = "" Then Return True
        MessageBox.Show(lsFout, gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return False
    End Function

    ''' <summary>The dialog into the settings: Configuratie_Load the other way round.</summary>
    Private Sub NeemInstellingenOver()
        ' The Boolean settings are stored as "1" or "0" strings.
        gsCheckIsConnenctionAvailable = If(chkCheckIsConnenctionAvailable.Checked, "1", "0")
        gsCommModusCheckRunning = If(chkCheckCommModusRunning.Checked, "1", "0")
        For i As Integer = 1 To 7
            gcKleurenHistory(i) = Kleuren(i - 1).ForeColor
        Next
        ' The NumericUpDown values are Decimal and are converted to whole days.
        gdHistorieOpschonenVerzonden = CInt(txtHistOpschVerz.Value)
        gdHistorieOpschonenOntvangen = CInt(txtHistOpschOntv.Value)
        gdHistorieOpschonenStartup = If(chkHistOpschonen.Checked, "1", "0")
        gsOverruleModusDatabase = If(chkObjectenOverrule.Checked, "1", "0")
        ' This one is reversed: checking "do not copy" stores "0".
        gsDBCopy = If(chkObjectenDatabaseDoNotCopy.Checked, "0", "1")
        gsInspecteursLijstMultiSelect = If(optSelectieInspecteursMulti.Checked, "1", "0")
        gsVraagOrdernummer = If(chkVragenOrdernummer.Checked, "1", "0")
        gsStartOnlyOnce = If(chkStartOnlyOnce.Checked, "1", "0")
        gsShowInVoortgangToegewezen = If(chkTonenVoortgang1.Checked, "1", "0")
        gsShowInVoortgangVerwijderd = If(chkTonenVoortgang2.Checked, "1", "0")
        gsNORRATECPlanningShowInVoortgangToegewezen = If(chkTonenVoortgang3.Checked, "1", "0")
        gsNORRATECPlanningShowInVoortgangVerwijder = If(chkTonenVoortgang4.Checked, "1", "0")

        gsMyIp = ComboBoxIP.Text
        gsPPCPort = CInt(TextBoxPPCport.Text)
        gsFTPPort = CInt(TextBoxFTPPort.Text)
        ' The old port array and count are kept so the state of ports still in use can be carried
        ' over.
        Dim loOud() As Poorten = gsPoorten
        Dim liOud As Integer = giNrPoorten
        giNrPoorten = lstFTPFlex.Items.Count
        ' ReDim with giNrPoorten gives one element more than the list holds; only elements 0 to
        ' giNrPoorten - 1 are filled.
        ReDim gsPoorten(giNrPoorten)
        For i As Integer = 0 To giNrPoorten - 1
            ' A port new to the list starts as unused, with an empty IP and the current time.
            gsPoorten(i) = New Poorten With {.Number = CInt(lstFTPFlex.Items(i)), .Used = "0", .TimeUsed = Now, .IP = ""}
            ' A port that was already in use keeps its state.
            For j As Integer = 0 To liOud - 1
                ' The old entry is copied in whole when the numbers match. For old {21000 in use
                ' by an IP} and list {21000, 21001}, 21000 keeps its IP and use state, and 21001
                ' starts fresh.
                If loOud(j).Number = gsPoorten(i).Number Then gsPoorten(i) = loOud(j)
            Next
        Next

        ' Folder settings pass through ProperPath. The database, table, file and server values
        ' below are stored as typed.
        gsDirDataSend = ProperPath(txtDataSend.Text)
        gsDirDataReceived = ProperPath(txtDataReceive.Text)
        gsDirLogFiles = ProperPath(txtLogbestanden.Text)
        gsDirConfigPocketLRS = ProperPath(txtConfigLRS.Text)
        gsDirWijzigingen = ProperPath(txtDirWijzigingen.Text)
        gsDirDataPocketLRS = ProperPath(txtDataPocketLRS.Text)
        gsDirDataBST = ProperPath(txtDataBST.Text)
        gsDirDataAsbest = ProperPath(txtDataAsbest.Text)
        gsDirResultsPocketLRS = ProperPath(txtResultsPocketLRS.Text)
        gsDirResultsBST = ProperPath(txtResultsBST.Text)
        gsDirResultsAsbest = ProperPath(txtResultsAsbest.Text)
        gsDirAPEXDataReceived = ProperPath(txtResultsAPEXExports.Text)
        gsDirResultsAsbestEindcontrole = ProperPath(txtResultsAsbestEindcontrole.Text)
        gsDirStatusTussenbestand = ProperPath(txtTussenStatus.Text)
        gsDirVoortgangTussenbestand = ProperPath(txtTussenVoortgang.Text)
        gsDirOpdrachtbonnenTussenbestand = ProperPath(txtTussenOpdrachtbon.Text)
        gsDirWijzigingenTussenbestand = ProperPath(txtTussenWijzigingen.Text)
        gsDBSourceWerk = txtDBSource.Text
        gsDbTabel = txtDbTable.Text
        gsDatabaseMachine = txtDatabaseMachine.Text
        gsDirExportDBLRSManager = txtExportDatabaseLRSMan.Text
        gsExportDBLRSManagerType = If(optExpLRSSQL.Checked, "1", "0")
        gsExportDBLRSManagerSQLServer = txtExpLRSSQLServer.Text
        gsExportDBLRSManagerDatabase = txtExpLRSSQLDatabase.Text
        gsExportDBLRSManagerSQLServerLoginType = If(optExpLRSSQLTypeLoginSQLServer.Checked, "1", "0")
        gsExportDBLRSManagerSQLServerLogin = txtExpLRSSQLLogin.Text
        gsExportDBLRSManagerSQLServerPassword = txtExpLRSSQLPassword.Text

        gsDbOpmaak = txtDbOpmaak.Text
        gsDbInfo = txtDbInfo.Text
        gsBestandsnaamOpmaak = txtBestandsnaam.Text
        ' The layout list is stored as the text of its items, in list order.
        gsOpmaakArray = ListBox1.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray
        gsVerversenObjectenOverzicht = updVerversenObjectenOverzicht.Value.ToString

        ' Index 0, 1 or 2 gives "", "IDPARA" or "CODE". No selection (-1) is raised to 0 and gives
        ' "".
        gsHistorischTechniek = {"", "IDPARA", "CODE"}(Math.Max(cmbHistTechniek.SelectedIndex, 0))
        gsHistorischActieToevoegen = If(chkExtraOpnActies.Checked, "1", "0")
        gsHistorischOpmerkingToevoegen = If(chkExtraOpnOpm.Checked, "1", "0")
        gsHistorischAfwOpnemen = If(chkAfwResAlleEerder.Checked, "1", "0")
        gsHistorischAfwResultaten = If(chkAfwResultaten.Checked, "1", "0")
        gsHistorischAfwOpm = If(chkAfwOpmerking.Checked, "1", "0")
        gsHistorischAfwActie = If(chkAfwActie.Checked, "1", "0")
        ' "1" means all earlier deviations are sent along; otherwise only the last one is.
        gsHistorischAfwMeesturen = If(optAfwMeeAlle.Checked, "1", "0")

        ' The planning settings are taken over only when planning is on by definition. Otherwise
        ' the globals keep their previous values.
        If gsModusPlanningDef = "1" Then
            gsModusPlanningViaConfig = If(chkNORRATECPlanningActief.Checked, "1", "0")
            ' Stored as "HH:mm" because the planning timer compares it with the current time in
            ' that same format.
            gsNorratecPlanningTijd = dtpVerwerkPlanning.Value.ToString("HH:mm")
            gsNorratecPlanningDagenVooruit = updAantalDagenVerwerken.Value.ToString
            gsNorratecPlanningQuery = ValideerQuery(txtNorratecPlanningQuery.Text)
            gsNorratecPlanningControleFlag = updNORRATECPlanningControleerFlag.Value.ToString
            gsNorratecPlanningEmailFouten = txtNorratecPlanningEmailFouten.Text
        End If

        gsEmailAlgActief = If(chkEmailActief.Checked, "1", "0")
        gsEmailWijzigformModus = If(chkEmailWijzig1.Checked, "1", "0")
        gsEmailWijzigformDelete = If(chkEmailWijzig2.Checked, "1", "0")
        gsEmailWijzigformAdres = txtEmailWijzig.Text
        gsEmailWijzigformAdresNaam = txtEmailWijzigNamen.Text
        gsEmailSMTP = txtEmailAlgSMTP.Text
        gsEmailSMTPPort = txtEmailAlgSMTPPort.Text
        ' The sender is also the reply-to address (TEKST 401).
        gsEmailVan = txtEmailAlgAfzEmail.Text
        gsEmailVanAntwoordAdres = txtEmailAlgAfzEmail.Text
        gsEmailVanNaam = txtEmailAlgAfzNaam.Text
        gsDatabaseEmailType = If(optTypeDatabaseSQL.Checked, "1", "0")
        gsDatabaseEmail = ProperPath(txtEmailAlgMap.Text)
        gsDatabaseEmailSQLServer = txtEmailSQLServer.Text
        gsDatabaseEmailSQLDatabase = txtEmailSQLDatabase.Text
        gsDatabaseEmailSQLServerLoginType = If(optEmailSQLTypeLoginSQLServer.Checked, "1", "0")
        gsDatabaseEmailSQLServerLogin = txtEmailSQLLogin.Text
        gsDatabaseEmailSQLServerPassword = txtEmailSQLPassword.Text

        gsDirCredoEquipmentData = ProperPath(txtPathCredo.Text)
        gsDirHotspotEditor = txtPathHotspotEditor.Text
        gsDirHotspotEditorConfig = ProperPath(txtPathHotspotEditorConfig.Text)
        gsCredoMakeISD = If(chkCredo1.Checked, "1", "0")
        ' This is 0 when ISD files are switched off, as set by chkCredo1_CheckedChanged.
        gsCredoMakeISDNr = UpDownCredo1.Value.ToString
        ' Values of 10 or less, or non-numeric text, are replaced by "1000": "5" becomes "1000",
        ' while "50" stays "50".
        gsCredoConvBackgroundMaxSize = If(Val(txtMaxMb.Text) > 10, txtMaxMb.Text, "1000")

        gsDirXMLSyrilinImport = ProperPath(txtXMLSyrilinImport.Text)
        gsDirXMLSyrilinExport = ProperPath(txtXMLSyrilinExport.Text)
        gsDirXMLSyrilinImportBackup = ProperPath(txtXMLSyrilinImportBackup.Text)
        ' The Syrilin folders go through ProperPath; the mail address is stored as typed.
        gsXMLSyrilinEmailAan = txtXMLSyrilinEmailVerzendenAan.Text
    End Sub
#End Region
End Class
