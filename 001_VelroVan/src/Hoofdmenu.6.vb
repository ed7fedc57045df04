' Holds the main menu form's code for sending inspection rounds to inspectors and for keeping each
' inspector's send/receive history. btnSend_Click validates the selection and then calls
' ToewijzenPocketLRS once per round and inspector pair. It temporarily overrides the shared mode
' flags and restores them at the Exitsend label. SaveHistory and LoadHistory move the two list
' views on an inspector's tab to and from History.dat. LoadHistory first migrates any older
' History.ini through SaveHistory. HistoryVerwijderItems removes selected entries and their data
' files, then rewrites the history through SaveHistory. A timer polls for a newly connected
' client, and small menu handlers forward status changes to VeranderStatus.
Imports System.IO
Imports System.Text
Imports System.Math
Imports System.ServiceProcess

Partial Public Class Hoofdmenu
    Inherits System.Windows.Forms.Form

#Region "Verzenden"

#Region "Form Controls - Events"


    ''' <summary>
    ''' Validates that rounds, inspectors and, in database or Credo mode, lifts are selected, then
    ''' assigns every selected round to every selected inspector. Early validation exits jump to
    ''' Exitsend, so the mode flags and the checkbox are still restored there.
    ''' </summary>
    Private Sub btnSend_Click(sender As System.Object, e As System.EventArgs) Handles btnSend.Click
        Dim liInspectieronde As Integer
        Dim liToewijzing As Integer
        Dim lsFileName As String
        Dim lsInspecteurs() As String
        Dim lsInspectieronden() As String
        Dim i As Integer
        Dim liInspecteur As Integer
        Dim lsInspecteur As String
        Dim lsInspectie As String
        Dim lsInspectieName As String = ""
        Dim lbResult As Boolean = False

        ' Kept True for the whole send so other code can see that the objects overview is being
        ' refreshed; it is reset on each path that reaches Exitsend.
        gbVerversenObjectenOverzicht = True

        ToLog("btnSend_Click START")

        ' The current modes are saved here because the "definitions only" choice below can force
        ' both to "0"; Exitsend writes these saved values back.
        Dim lsModusDB As String = "0"
        lsModusDB = gsModusDatabase
        Dim lsModusCR As String = "0"
        lsModusCR = gsModusCredo

        'Zijn er inspectierondes geselecteerd?
        If ListBoxInspectieronden.SelectedIndex = -1 Then
            MessageBox.Show(TEKST(118), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            gbVerversenObjectenOverzicht = False
            GoTo Exitsend
        End If

        'Is een of meerdere inspecteur(s) geselecteerd?
        Dim lsInspecteursSQL As String = ""
        ' In multi-select mode, selected inspectors are marked by a node whose BackColor equals
        ' DefBackColor; one match is enough to pass validation.
        If gsInspecteursLijstMultiSelect = "1" Then
            For liInspecteur = 1 To ListViewInspecteurs.Nodes.Count
                If ListViewInspecteurs.Nodes(liInspecteur - 1).BackColor = DefBackColor Then
                    lsInspecteursSQL = ListViewInspecteurs.Nodes(liInspecteur - 1).Text.ToString.Trim
                    Exit For
                End If
            Next liInspecteur
        Else
            ' SelectedNode is Nothing when no node is selected; the error is swallowed,
            ' lsInspecteursSQL stays empty, and the check below shows the message.
            On Error Resume Next
            lsInspecteursSQL = ListViewInspecteurs.SelectedNode.ToString.Trim
            On Error GoTo 0
        End If
        If lsInspecteursSQL = "" Then
            MessageBox.Show(TEKST(120), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            gbVerversenObjectenOverzicht = False
            GoTo Exitsend
        End If

        ' With "definitions only" checked in database or Credo mode, Yes switches both modes to
        ' "0" for this run only, which also skips the lift checks below. No aborts the send.
        If gsModusDatabase = "1" Or gsModusCredo = "1" Then
            If chkAlleenDefinities.Checked Then
                If MessageBox.Show(TEKST(1816), gsSoftwareNaam, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = vbYes Then
                    gsModusDatabase = "0"
                    gsModusCredo = "0"
                Else
                    MsgBox("Toewijzen wordt afgebroken!", MsgBoxStyle.Information, gsSoftwareNaam)
                    Exit Sub
                End If
            End If
        End If

        'Zijn er een of meerdere liften geselecteerd, als alle inspectieronde voor databases zijn?
        If gsModusDatabase = "1" Or gsModusCredo = "1" Then
            ' The message text depends on which mode is active, database or Credo.
            If ListBoxLiften.SelectedIndex = -1 Then
                If gsModusDatabase = "1" Then
                    MessageBox.Show(TEKST(119), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(TEKST(1913), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                gbVerversenObjectenOverzicht = False
                GoTo Exitsend
            End If

            'Check of inspectielift geladen is
            If gsModusCredo = "1" Then
                ' Collects the names of selected lifts that lack a matching file, using "|" as a
                ' separator and starting with "|" so an unchanged value means none are missing.
                Dim lsNotExists As String = "|"
                For liFile = 1 To ListBoxLiften.SelectedIndices.Count
                    Dim lsTemp As String
                    lsTemp = Database.VirtualList.Items(ListBoxLiften.SelectedIndices(liFile - 1)).ToString
                    ' Replaces the last three characters of the lift's file name with "CRI", so a
                    ' name ending in ".ABC" is checked as ".CRI".
                    lsTemp = lsTemp.Substring(0, lsTemp.Length - 3) & "CRI"
                    If Not File.Exists(lsTemp) Then
                        lsNotExists = lsNotExists & ListBoxLiften.Items(ListBoxLiften.SelectedIndices(liFile - 1)).ToString & "|"
                    End If
                Next liFile
                ' Trims the outer separators and joins the names with commas; for example "|A|B|"
                ' becomes "A|B|", then "A|B", then "A, B", which is shown before asking whether to
                ' continue.
                If lsNotExists <> "|" Then
                    lsNotExists = lsNotExists.Substring(1)
                    lsNotExists = lsNotExists.Substring(0, lsNotExists.Length - 1)
                    lsNotExists = lsNotExists.Replace("|", ", ")
                    If MessageBox.Show(TEKST(1919) & " " & lsNotExists, gsSoftwareNaam, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                        GoTo Exitsend
                    End If
                End If
            End If

        End If

        ' DoEvents lets the wait cursor appear before the long assignment loop starts.
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        'Verzenden van inspectieronde
        Dim liNrInspRondes = 0
        ' Round names are stored from index 1 up to the selected count; index 0 is left unused.
        ReDim lsInspectieronden(liNrInspRondes)
        liNrInspRondes = ListBoxInspectieronden.SelectedItems.Count
        ReDim lsInspectieronden(liNrInspRondes)
        For liInspectieronde = 1 To liNrInspRondes
            ' The selected index is converted to a string and back, so each entry is the trimmed
            ' text of a selected round.
            lsFileName = Trim(ListBoxInspectieronden.Items(ListBoxInspectieronden.SelectedIndices(liInspectieronde - 1).ToString))
            lsInspectieronden(liInspectieronde) = lsFileName
        Next liInspectieronde
        Dim liNrInspecteurs As Integer = 0
        ReDim lsInspecteurs(liNrInspecteurs)
        ' Builds the 1-based inspector list, growing the array by one for each marked node in
        ' multi-select mode, or holding only the selected node otherwise.
        If gsInspecteursLijstMultiSelect = "1" Then
            For liInspecteur = 1 To ListViewInspecteurs.Nodes.Count
                If ListViewInspecteurs.Nodes(liInspecteur - 1).BackColor = DefBackColor Then
                    liNrInspecteurs = liNrInspecteurs + 1
                    ReDim Preserve lsInspecteurs(liNrInspecteurs)
                    lsInspecteurs(liNrInspecteurs) = ListViewInspecteurs.Nodes(liInspecteur - 1).Text.ToString.Trim
                End If
            Next
        Else
            liNrInspecteurs = 1
            ReDim lsInspecteurs(liNrInspecteurs)
            lsInspecteurs(liNrInspecteurs) = ListViewInspecteurs.SelectedNode.Text.Trim
        End If

        'Voor alle inspecteurs, alle inspectieronden
        For liInspectieronde = 1 To liNrInspRondes
            lsInspectie = lsInspectieronden(liInspectieronde)
            For liInspecteur = 1 To liNrInspecteurs
                lsInspecteur = lsInspecteurs(liInspecteur)

                ' Both values are cleared before each call so that a result left from the previous
                ' pair cannot be shown or tested again below.
                lsInspectieName = ""
                lsInspectierondeGeenronde = ""

                'Toewijzen uitvoeren
                Dim lbToewijzenPocketLRS As Boolean
                lbToewijzenPocketLRS = ToewijzenPocketLRS("", lsInspectie, lsInspecteur, "", lsInspectieName, -1, sender)
                If lbToewijzenPocketLRS = True Then
                    'Toon welke inspecties definieer worden
                    If gsShowInVoortgangToegewezen = "1" Then
                        ' lsInspectieName is read as a "|"-separated list, with one status line
                        ' per part ending in ".ISP". For example, "R1|R2" gives lines for R1.ISP
                        ' and R2.ISP.
                        Do While InStr(lsInspectieName, "|") > 0
                            frmHoofdmenu.StatusText(TEKST(1795) & " " & lsInspecteur & ", " & Mid(lsInspectieName, 1, InStr(lsInspectieName, "|") - 1) & ".ISP", True, True)
                            lsInspectieName = Mid(lsInspectieName, InStr(lsInspectieName, "|") + 1)
                        Loop
                        frmHoofdmenu.StatusText(TEKST(1795) & " " & lsInspecteur & ", " & lsInspectieName & ".ISP", True, True)
                    End If
                Else
                    If gsModusCredo = "1" Then
                        ' In Credo mode, a failure whose lsInspectierondeGeenronde text contains
                        ' "|AAI:" gets an extra message before the inspector loop is left.
                        If lsInspectierondeGeenronde <> "" And lsInspectierondeGeenronde.IndexOf("|AAI:") >= 0 Then

                            MessageBox.Show(TEKST(1914), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If

                    Exit For
                End If
            Next liInspecteur
        Next liInspectieronde

        ' Clears the lift selection after a send so the next send starts with no lifts chosen.
        If gsModusDatabase = "1" Or gsModusCredo = "1" Then
            ListBoxLiften.SelectedIndex = -1
        End If

' Common exit: it restores the cursor, the refresh flag, the saved modes and the "definitions
' only" checkbox.
Exitsend:

        Cursor.Current = Cursors.Default

        gbVerversenObjectenOverzicht = False

        gsModusDatabase = lsModusDB
        gsModusCredo = lsModusCR
        chkAlleenDefinities.Checked = False

    End Sub

#End Region

#Region "Batch/mailserver - Verzend historie"
    ''' <summary>
    ''' Writes both history list views of an inspector's tab to History.dat in that inspector's send
    ''' folder. It does nothing in communication mode or when started from the service.
    ''' </summary>
    Public Sub SaveHistory(ByVal liVolg As Integer)
        If gbCommModus = True Then
            Exit Sub
        End If
        If gbStartFromService = True Then
            Exit Sub
        End If
        Dim lsHistFileName As String
        ' liVolg indexes gsInspectorInfo, which supplies both the folder nickname and the tab
        ' index of that inspector.
        lsHistFileName = gsDirDataSend + gsInspectorInfo(liVolg).Nickname + "\History.dat"
        Dim lsTekst As String
        Dim liTab As Integer = gsInspectorInfo(liVolg).Tab
        Dim liKleurVan As Integer
        Dim x As Integer
        Dim liXX As Integer
        Dim lcColor As Color
        Dim lTabPage As New TabPage
        lTabPage = TabControl1.TabPages(liTab)
        ' The sent list sits in the first panel of SplitContainer1 and the received list in the
        ' second; HistoryVerwijderItems uses the same path with liMode selecting the panel.
        Dim lListView1 As ListView = DirectCast(lTabPage.Controls(0).Controls("SplitContainer1").Controls(0).Controls(0).Controls(0), ListView)
        Dim lListView2 As ListView = DirectCast(lTabPage.Controls(0).Controls("SplitContainer1").Controls(1).Controls(0).Controls(0), ListView)
        'Delete current History file
        If System.IO.File.Exists(lsHistFileName) Then
            ' The old file is deleted first because FileMode.CreateNew below fails when the file
            ' exists; if both lists are empty the method stops, so no file remains.
            System.IO.File.Delete(lsHistFileName)
        End If
        'Er staat niets in ListView
        If lListView1.Items.Count = 0 And lListView2.Items.Count = 0 Then
            Exit Sub
        End If

        Dim lTextStream As System.IO.FileStream = New FileStream(lsHistFileName, FileMode.CreateNew, FileAccess.Write)
        Dim lStreamWriter As System.IO.StreamWriter = New System.IO.StreamWriter(lTextStream) With {.NewLine = vbCrLf}
        If lListView1.Items.Count > 0 Then
            For liXX = 1 To lListView1.Items.Count
                lsTekst = lListView1.Items(liXX - 1).Text
                ' The colour index is 1 to 3 when the item's ForeColor matches one of those
                ' entries of gcKleurenHistory, 6 when it matches entry 6, and 3 otherwise.
                liKleurVan = 3
                lcColor = lListView1.Items.Item(liXX - 1).ForeColor
                For liX = 1 To 3
                    If lcColor = gcKleurenHistory(liX) Then
                        liKleurVan = liX
                        Exit For
                    End If
                Next liX

                If lcColor = gcKleurenHistory(6) Then
                    liKleurVan = 6
                End If
                'Datum - Tijd naar nummer om te sorteren
                Dim lsDatumTijd As String = Mid(lsTekst, 1, 19)
                ' Turns text starting "dd-mm-yyyy hh:mm:ss" into "yyyymmddhhmmss" by picking
                ' characters 7-10, 4-5, 1-2, 12-13, 15-16 and 18-19. A plain string sort in
                ' LoadHistory then orders records by time.
                lsDatumTijd = Mid(lsDatumTijd, 7, 4) & Mid(lsDatumTijd, 4, 2) & Mid(lsDatumTijd, 1, 2) & Mid(lsDatumTijd, 12, 2) & Mid(lsDatumTijd, 15, 2) & Mid(lsDatumTijd, 18, 2)
                ' The record format is prefix|sort key|item text|colour index; "ASEND" marks the
                ' sent list and "BREC" the received list.
                lStreamWriter.WriteLine("ASEND|" & lsDatumTijd & "|" & lsTekst & "|" & liKleurVan.ToString)
            Next liXX
        End If
        If lListView2.Items.Count > 0 Then
            For liXX = 1 To lListView2.Items.Count
                lsTekst = lListView2.Items(liXX - 1).Text
                ' For received items the colour is 4 or 5 on a match, 7 when it matches entry 7,
                ' and 5 otherwise.
                liKleurVan = 5
                lcColor = lListView2.Items.Item(liXX - 1).ForeColor
                For liX = 4 To 5
                    If lcColor = gcKleurenHistory(liX) Then
                        liKleurVan = liX
                        Exit For
                    End If
                Next liX

                If lcColor = gcKleurenHistory(7) Then
                    liKleurVan = 7
                End If
                'Datum - Tijd naar nummer om te sorteren
                Dim lsDatumTijd As String = Mid(lsTekst, 1, 19)
                lsDatumTijd = Mid(lsDatumTijd, 7, 4) & Mid(lsDatumTijd, 4, 2) & Mid(lsDatumTijd, 1, 2) & Mid(lsDatumTijd, 12, 2) & Mid(lsDatumTijd, 15, 2) & Mid(lsDatumTijd, 18, 2)
                lStreamWriter.WriteLine("BREC|" & lsDatumTijd & "|" & lsTekst & "|" & liKleurVan.ToString)
            Next liXX
        End If
        lStreamWriter.Close()
    End Sub

    ''' <summary>
    ''' Fills both history list views of an inspector's tab. An older History.ini is converted to
    ''' History.dat first, and then History.dat is read newest first. It does nothing in
    ''' communication mode or when started from the service.
    ''' </summary>
    Public Sub LoadHistory(ByVal liVolg As Integer)
        If gbCommModus = True Then
            Exit Sub
        End If
        If gbStartFromService = True Then
            Exit Sub
        End If

        Dim lsString As String
        Dim liKleur As Integer
        Dim x As Integer
        Dim lsHistIniFileName As String
        Dim lsHistFileName As String
        lsHistIniFileName = gsDirDataSend & gsInspectorInfo(liVolg).Nickname & "\History.ini"
        lsHistFileName = gsDirDataSend & gsInspectorInfo(liVolg).Nickname & "\History.dat"

        ToLog("LoadHistory: lsMap=" & lsHistFileName)
        'Eerst de oude methode inlezen (.ini) en dan in een nieuwe methode plaatsen (.dat)
        Dim liTab As Integer = gsInspectorInfo(liVolg).Tab
        Dim lTabPage As New TabPage
        lTabPage = TabControl1.TabPages(liTab)
        Dim lListView1 As ListView = DirectCast(lTabPage.Controls(0).Controls("SplitContainer1").Controls(0).Controls(0).Controls(0), ListView)
        Dim lListView2 As ListView = DirectCast(lTabPage.Controls(0).Controls("SplitContainer1").Controls(1).Controls(0).Controls(0), ListView)

        ' The ini migration reads Item1, Item2, and so on until the first empty value, once for
        ' the texts and once more for their colours. It then writes History.dat through
        ' SaveHistory and renames the ini to "_Old" so the migration runs only once.
        If IO.File.Exists(lsHistIniFileName) Then
            lListView1.Items.Clear()
            lListView2.Items.Clear()
            IniFile2 = New iniFile(lsHistIniFileName)

            Dim liX As Integer = 0
            Do
                liX = liX + 1
                lsString = IniFile2.GetString("Send", "Item" & liX.ToString, "")
                If lsString = "" Then
                    Exit Do
                Else
                    lListView1.Items.Add(lsString)
                    lListView1.Refresh()
                End If
            Loop
            lListView1.Refresh()
            liX = 0
            Do
                liX = liX + 1
                lsString = IniFile2.GetString("Send", "Item" & liX.ToString, "")
                If lsString = "" Then
                    Exit Do
                Else
                    liKleur = 3
                    On Error Resume Next
                    ' If the colour value cannot be converted, the error is ignored and the
                    ' default stays; any value outside 1, 2, 3 or 6 is also reset to 3.
                    liKleur = CInt(IniFile2.GetString("Send", "Color" & liX.ToString, "3"))
                    On Error GoTo 0
                    If liKleur <> 1 And liKleur <> 2 And liKleur <> 3 And liKleur <> 6 Then
                        liKleur = 3
                    End If
                    lListView1.Items(liX - 1).ForeColor = gcKleurenHistory(liKleur)
                End If
            Loop

            liX = 0
            Do
                liX = liX + 1
                lsString = IniFile2.GetString("Received", "Item" & liX.ToString, "")
                If lsString = "" Then
                    Exit Do
                Else
                    lListView2.Items.Add(lsString)
                    lListView2.Refresh()
                End If
            Loop
            lListView2.Refresh()
            liX = 0
            Do
                liX = liX + 1
                lsString = IniFile2.GetString("Received", "Item" & liX.ToString, "")
                If lsString = "" Then
                    Exit Do
                Else
                    liKleur = 5
                    On Error Resume Next
                    ' The fallback text read here is "3", which is not a received colour, so a
                    ' missing received colour ends up as 5 through the range check below.
                    liKleur = CInt(IniFile2.GetString("Received", "Color" & liX.ToString, "3"))
                    On Error GoTo 0
                    If liKleur <> 4 And liKleur <> 5 And liKleur <> 7 Then
                        liKleur = 5
                    End If
                    lListView2.Items(liX - 1).ForeColor = gcKleurenHistory(liKleur)
                End If
            Loop
            SaveHistory(liVolg)
            File.Move(lsHistIniFileName, lsHistIniFileName & "_Old")

        End If

        ' Without History.dat the lists keep whatever the migration left, and the context menus
        ' below are not attached.
        If Not IO.File.Exists(lsHistFileName) Then
            Exit Sub
        End If

        lListView1.Items.Clear()
        lListView2.Items.Clear()

        Dim sr As StreamReader = New StreamReader(lsHistFileName, System.Text.Encoding.Default)
        ' Splitting on CRLF leaves an empty last element after the final line; it matches neither
        ' prefix and is ignored.
        Dim lsHistorie() As String = Split(sr.ReadToEnd(), vbCrLf)
        sr.Close()
        ' Sorting the whole lines groups them by prefix and then by the yyyymmddhhmmss key;
        ' reversing puts the newest record of each prefix first.
        Array.Sort(lsHistorie)
        Array.Reverse(lsHistorie)
        ToLog("LoadHistory: Trace A = " & (lsHistorie.Length).ToString)
        If lsHistorie.Length > 0 Then
            For x = 1 To lsHistorie.Length
                If lsHistorie(x - 1).StartsWith("ASEND|") Then
                    lListView1.Items.Add(GetField(lsHistorie(x - 1), 3))
                    lListView1.Refresh()
                    liKleur = 3
                    On Error Resume Next
                    ' Field 3 is the display text and field 4 the colour index written by
                    ' SaveHistory; a colour that cannot be parsed or is out of range falls back to
                    ' 3 here and to 5 for received items.
                    liKleur = CInt(GetField(lsHistorie(x - 1), 4))
                    On Error GoTo 0
                    If liKleur <> 1 And liKleur <> 2 And liKleur <> 3 And liKleur <> 6 Then
                        liKleur = 3
                    End If
                    lListView1.Items(lListView1.Items.Count - 1).ForeColor = gcKleurenHistory(liKleur)
                End If
            Next
        End If
        ToLog("LoadHistory: Trace B = " & (lsHistorie.Length).ToString)
        If lsHistorie.Length > 0 Then
            For x = 1 To lsHistorie.Length
                If lsHistorie(x - 1).StartsWith("BREC|") Then
                    lListView2.Items.Add(GetField(lsHistorie(x - 1), 3))
                    lListView2.Refresh()
                    liKleur = 5
                    On Error Resume Next
                    liKleur = CInt(GetField(lsHistorie(x - 1), 4))
                    On Error GoTo 0
                    If liKleur <> 4 And liKleur <> 5 And liKleur <> 7 Then
                        liKleur = 5
                    End If
                    lListView2.Items(lListView2.Items.Count - 1).ForeColor = gcKleurenHistory(liKleur)
                End If
            Next
        End If
        ToLog("LoadHistory: End")

        lListView1.ContextMenuStrip = ctxMenuHistoryVerzenden
        lListView2.ContextMenuStrip = ctxMenuHistoryResultaten
    End Sub
    Private Sub mnHistoryResultatenVerwijder_Click(sender As Object, e As EventArgs) Handles mnHistoryResultatenVerwijder.Click
        HistoryVerwijderItems(1)
    End Sub

    Private Sub mnHistoryVerzendenVerwijder_Click(sender As Object, e As EventArgs) Handles mnHistoryVerzendenVerwijder.Click
        HistoryVerwijderItems(0)
    End Sub
    ''' <summary>
    ''' Removes the selected items from one history list of the current tab, where liMode 0 is the
    ''' sent list and 1 is the received list. It deletes the data files named in each removed entry
    ''' and saves the history again.
    ''' </summary>
    Public Sub HistoryVerwijderItems(ByVal liMode As Integer)
        Dim lsInspectorName As String = TabControl1.TabPages(TabControl1.SelectedIndex).Text
        Dim liVolg As Integer
        Cursor.Current = Cursors.WaitCursor
        For liVolg = 1 To giNrInspectorInfo
            ' The inspector is found by matching the tab caption against each Nickname; without a
            ' match nothing happens.
            If lsInspectorName = gsInspectorInfo(liVolg).Nickname Then
                Dim lTabPage As New TabPage
                lTabPage = TabControl1.TabPages(TabControl1.SelectedIndex)
                Dim lListview As ListView = DirectCast(lTabPage.Controls(0).Controls("SplitContainer1").Controls(liMode).Controls(0).Controls(0), ListView)

                'Buiten ListView klikken = alles deselecteren.
                If lListview.SelectedItems.Count < 1 Then
                    Exit Sub
                End If

                Dim liX As Integer
                Dim liNr As Integer = lListview.Items.Count - 1
                ' Every item's text and colour are copied into a temporary array so that selected
                ' entries can be marked by an empty text while their indices stay valid.
                Dim lHistoryTemp(liNr) As History
                For liX = 0 To liNr
                    lHistoryTemp(liX).Tekst = lListview.Items(liX).Text
                    lHistoryTemp(liX).Color = lListview.Items(liX).ForeColor
                Next

                Dim liListviewSelected As Integer = lListview.SelectedItems.Count
                For liX = 1 To liListviewSelected
                    Dim liNrSelectedItem As Integer = lListview.SelectedItems(liX - 1).Index
                    Dim lsTekstZonderDatumTijdVerzendzijde As String = lHistoryTemp(liNrSelectedItem).Tekst
                    lHistoryTemp(liNrSelectedItem).Tekst = "" 'deleteitem

                    Dim liColor As Integer = 0
                    Dim liKleur As Integer
                    ' liColor is the matching history colour 1 to 3, or 0 if none matches. Only
                    ' colour 2 appends the name to DeleteProject.del before the files are deleted.
                    For liKleur = 1 To 3
                        If lHistoryTemp(liNrSelectedItem).Color = gcKleurenHistory(liKleur) Then
                            liColor = liKleur
                            Exit For
                        End If
                    Next

                    'Delete Pocket LRS, BST en Asbest files in Origineel (ontvangen).
                    If InStr(lsTekstZonderDatumTijdVerzendzijde.ToUpper, " (Pocket LRS): ".ToUpper) > 0 Then
                        Dim lsFileName As String
                        lsFileName = lsTekstZonderDatumTijdVerzendzijde
                        ' For Pocket LRS the name is the text after "):" up to the last "("; for
                        ' example "... (Pocket LRS): NAME (info)" gives "NAME".
                        lsFileName = Mid(lsFileName, InStr(lsFileName, "):") + 2).Trim
                        lsFileName = Mid(lsFileName, 1, InStrRev(lsFileName, "(") - 1).Trim
                        If liColor = 2 Then
                            Dim DeleteFile As New FileStream(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\DeleteProject.del", FileMode.Append, FileAccess.Write)
                            Dim DeleteFilesWriter As New StreamWriter(DeleteFile)
                            DeleteFilesWriter.WriteLine(lsFileName & ".ISP")
                            DeleteFilesWriter.Close()
                        End If
                        System.IO.File.Delete(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\" & lsFileName & ".ISP")
                        System.IO.File.Delete(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\" & lsFileName & "_barcode.txt")
                        System.IO.File.Delete(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\" & lsFileName & "_barcodeAlgemeen.txt")
                        System.IO.File.Delete(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\" & lsFileName & ".ISD")
                        System.IO.File.Delete(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\" & lsFileName & "_idinfo.txt")
                        System.IO.File.Delete(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\" & lsFileName & "_MeerkeuzeDB.sdf")
                        System.IO.File.Delete(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\" & lsFileName & "_MeerkeuzeDB.mdb")
                        System.IO.File.Delete(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\" & lsFileName & "_MeerkeuzeDB.dbc")
                        System.IO.File.Delete(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\" & lsFileName & ".ISH")
                        If File.Exists(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\" & lsFileName & ".str") Then
                            System.IO.File.Delete(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\" & lsFileName & ".str")
                        End If
                        If File.Exists(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\" & lsFileName & ".HOT") Then
                            Dim fs As New FileStream(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\" & lsFileName & ".HOT", FileMode.Open)
                            Dim sr As New StreamReader(fs, System.Text.Encoding.Default)
                            Dim lsHotFileContents() As String = Split(sr.ReadToEnd(), vbCrLf)
                            sr.Close()
                            fs.Close()
                            ' The second line of the .HOT file names another file in the same
                            ' folder, and that file is deleted along with the .HOT file.
                            If File.Exists(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\" & lsHotFileContents(1)) Then
                                System.IO.File.Delete(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\" & lsHotFileContents(1))
                            End If
                            System.IO.File.Delete(gsDirDataSend & lsInspectorName & "\" & gsNameLRS & "\" & lsFileName & ".HOT")
                        End If

                    ElseIf InStr(lsTekstZonderDatumTijdVerzendzijde.ToUpper, " (BST): ".ToUpper) > 0 Then
                        Dim lsFileName As String
                        lsFileName = lsTekstZonderDatumTijdVerzendzijde
                        ' For BST and asbestos entries the name is the text after the last "("
                        ' without its closing ")"; for example "... (BST): x (FILE.EXT)" gives
                        ' "FILE.EXT".
                        lsFileName = Mid(lsFileName, InStrRev(lsFileName, "(") + 1).Trim
                        lsFileName = Mid(lsFileName, 1, Len(lsFileName) - 1).Trim 'delete )
                        If liColor = 2 Then
                            Dim DeleteFile As New FileStream(gsDirDataSend & lsInspectorName & "\" & gsNameBST & "\DeleteProject.del", FileMode.Append, FileAccess.Write)
                            Dim DeleteFilesWriter As New StreamWriter(DeleteFile)
                            DeleteFilesWriter.WriteLine(lsFileName)
                            DeleteFilesWriter.Close()
                        End If
                        System.IO.File.Delete(gsDirDataSend & lsInspectorName & "\" & gsNameBST & "\" & lsFileName)

                    ElseIf InStr(lsTekstZonderDatumTijdVerzendzijde.ToUpper, " (Asbest): ".ToUpper) > 0 Then
                        Dim lsFileName As String
                        lsFileName = lsTekstZonderDatumTijdVerzendzijde
                        lsFileName = Mid(lsFileName, InStrRev(lsFileName, "(") + 1).Trim
                        lsFileName = Mid(lsFileName, 1, Len(lsFileName) - 1).Trim 'delete )
                        If liColor = 2 Then
                            Dim DeleteFile As New FileStream(gsDirDataSend & lsInspectorName & "\" & gsNameAsbest & "\DeleteProject.del", FileMode.Append, FileAccess.Write)
                            Dim DeleteFilesWriter As New StreamWriter(DeleteFile)
                            DeleteFilesWriter.WriteLine(lsFileName)
                            DeleteFilesWriter.Close()
                        End If
                        System.IO.File.Delete(gsDirDataSend & lsInspectorName & "\" & gsNameAsbest & "\" & lsFileName)
                    End If

                Next

                lListview.Items.Clear()
                ' Walking from the last index to the first and inserting at position 0 rebuilds
                ' the list in its original order, skipping the entries emptied above.
                For liX = liNr To 0 Step -1
                    If lHistoryTemp(liX).Tekst <> "" Then
                        lListview.Items.Insert(0, lHistoryTemp(liX).Tekst)
                        lListview.Items(0).ForeColor = lHistoryTemp(liX).Color
                    End If
                Next liX
                lListview.SelectedItems.Clear()

                ' Saves History.dat again, so the deleted entries stay gone after the next
                ' LoadHistory.
                SaveHistory(liVolg)
                Exit For
            End If
        Next liVolg
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#End Region

#Region "NewClientTimer"

    ''' <summary>
    ''' Each tick checks for a client waiting in objPPC.NewClient and wraps it in a PPC_Client. The
    ''' waiting slot is then cleared so the same client is not handled twice.
    ''' </summary>
    Private Sub NewClientTimer_Tick(sender As Object, e As EventArgs) Handles NewClientTimer.Tick
        Dim lsIP As String
        If objPPC.NewClient IsNot Nothing Then
            ToLog("NewClientTimer_Tick Start")
            objPPCClient = New PPC_Client(objPPC.NewClient)
            lsIP = objPPCClient.IP
            objPPC.NewClient = Nothing
            Dim lsLocalIP As String
            ' The client address has the form "host:port"; only the part before the colon is
            ' compared with gsMyIp, and a match shows a message.
            lsLocalIP = lsIP.Substring(0, lsIP.IndexOf(":"))
            If lsLocalIP = gsMyIp Then
                MessageBox.Show(TEKST(79), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

    End Sub
#End Region

#Region "Veranderen van status"

    ''' <summary>
    ''' The second argument of VeranderStatus is the menu item's number; items 1 to 3 pass 0 and
    ''' items 4 and 5 pass 1, the same split as the history colour sets 1-3 and 4-5.
    ''' </summary>
    Private Sub mnVerzendenStatus1_Click(sender As Object, e As EventArgs) Handles mnVerzendenStatus1.Click
        VeranderStatus(0, 1) 'brutogoed
    End Sub
    Private Sub mnVerzendenStatus3_Click(sender As Object, e As EventArgs) Handles mnVerzendenStatus3.Click
        VeranderStatus(0, 3) 'ongeldig
    End Sub
    Private Sub mnVerzendenStatus2_Click(sender As Object, e As EventArgs) Handles mnVerzendenStatus2.Click
        VeranderStatus(0, 2) 'goedgekeurd
    End Sub
    Private Sub mnVerzendenStatus4_Click(sender As Object, e As EventArgs) Handles mnVerzendenStatus4.Click
        VeranderStatus(1, 4) 'brutogoed
    End Sub
    Private Sub mnVerzendenStatus5_Click(sender As Object, e As EventArgs) Handles mnVerzendenStatus5.Click
        VeranderStatus(1, 5) 'goedgekeurd
    End Sub

#End Region

End Class
