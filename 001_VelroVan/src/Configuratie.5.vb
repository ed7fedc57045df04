' Edits the program's settings: the database file, working folders and ports, a list of numbered
' layout entries, and a list of inspectors, all on one form with tabs. The inspector list shows
' one line per entry of the global 1-based array gsInspectorInfo, and an inline panel edits that
' array and the list together. While the panel is open the rest of the form is disabled. Numbered
' entries are held as "number text" strings in ListBox1 and are kept in ascending order of number.
' Entry dialogs and Help hand values back and forth through public fields that are set before and
' read after each modal ShowDialog.
Imports System.ComponentModel
Imports ICSharpCode.SharpZipLib.Zip

Partial Public Class Configuratie
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' While True, both port TextChanged handlers return at once and skip the duplicate-port check.
    ''' </summary>
    Dim lbAutoSet As Boolean
    ''' <summary>
    ''' Help position and texts: the help button handlers fill these public fields just before they
    ''' show the Help dialog.
    ''' </summary>
    Public HelpLeft As Integer
    Public HelpTop As Integer
    Public HelpTextKop As String
    Public HelpTextBody As String
    ''' <summary>
    ''' Results of the InvoerNummer and InvoerOpmaak dialogs. btnToevoegen_Click clears the Ok flags
    ''' before it shows the dialogs, so only code that runs while a modal dialog is open can set
    ''' them to True.
    ''' </summary>
    Public gbInvoerNummerOk As Boolean
    Public gbInvoerNummerResult As Integer
    Public gbInvoerOpmaakOk As Boolean
    Public gbInvoerOpmaakResult As String

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub FocusTimer_Tick(sender As System.Object, e As System.EventArgs) Handles FocusTimer.Tick
        ' The timer turns itself off first, so it fires only once and then gives the form focus.
        FocusTimer.Enabled = False
        Me.Focus()
    End Sub

    Private Sub btnBrowseDatabase_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowseDatabase.Click
        With OpenFileDialog1
            .Title = TEKST(38)
            .CheckFileExists = True
            .Multiselect = False
            .RestoreDirectory = True
            ' Only *.mdb files can be chosen, and CheckFileExists rejects a name that does not
            ' exist. The chosen path goes into txtDBSource, which blocks direct typing.
            .Filter = TEKST(39) & "|*.mdb"
            If OpenFileDialog1.ShowDialog() = vbOK Then
                txtDBSource.Text = OpenFileDialog1.FileName
            End If
        End With
    End Sub

    Private Sub TextBoxFTPPort_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxFTPPort.KeyPress, txtEmailAlgSMTPPort.KeyPress, txtMaxMb.KeyPress
        ' Lets digits and backspace (character code 8) through and suppresses every other key, so
        ' port and size boxes get numeric input only from the keyboard.
        If Not Char.IsNumber(e.KeyChar) Then
            If Asc(e.KeyChar) = 8 Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBoxFTPPort_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBoxFTPPort.TextChanged
        ' The FTP and PPC ports may not share a value. If they match, a warning is shown and this
        ' box goes back to gsFTPPort. The check is skipped while gsFTPPort is 0 or lbAutoSet is
        ' set.
        If gsFTPPort = 0 Or lbAutoSet Then Exit Sub
        Dim lsArray As New ArrayList
        lsArray.Add(TextBoxPPCport.Text)
        If lsArray.Contains(TextBoxFTPPort.Text) Then
            MessageBox.Show(TEKST(95), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TextBoxFTPPort.Text = gsFTPPort
        End If
    End Sub

    Private Sub TextBoxPPCport_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxPPCport.KeyPress
        If Not Char.IsNumber(e.KeyChar) Then
            If Asc(e.KeyChar) = 8 Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBoxPPCport_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBoxPPCport.TextChanged
        ' The PPC port box gets the same check: a value equal to the FTP port box is refused and
        ' replaced by gsPPCPort.
        If lbAutoSet Then Exit Sub
        Dim lsArray As New ArrayList
        lsArray.Add(TextBoxFTPPort.Text)
        If lsArray.Contains(TextBoxPPCport.Text) Then
            MessageBox.Show(TEKST(95), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TextBoxPPCport.Text = gsPPCPort
        End If
    End Sub

    Private Sub txtDBFileSource_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDBSource.KeyPress, txtExportDatabaseLRSMan.KeyPress
        ' Setting Handled to True swallows every key, so these path boxes can only be filled by
        ' code, for example from a browse dialog.
        e.Handled = True
    End Sub

    Private Sub txtInspectieMap_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataSend.KeyPress, txtEmailAlgMap.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBoxIP_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxIP.KeyPress
    End Sub

    Private Sub btnHelp1_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp1.Click
        Dim lsForm As New Help
        ' Places the Help dialog just right of the button. Example: Me.Left 100, TabControl1.Left
        ' 10, TabPaden.Left 4, button Left 200 and Width 20 gives 100+10+4+200+20+3 = 337. The top
        ' adds a fixed 29 to the summed tops.
        HelpLeft = Me.Left + TabControl1.Left + TabPaden.Left + btnHelp1.Left + btnHelp1.Width + 3
        HelpTop = Me.Top + TabControl1.Top + TabPaden.Top + btnHelp1.Top + 29
        HelpTextKop = TEKST(99)
        HelpTextBody = TEKST(100)
        lsForm.ShowDialog()
    End Sub

    Private Sub btnHelp2_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp2.Click
        Dim lsForm As New Help
        HelpLeft = Me.Left + TabControl1.Left + TabPaden.Left + btnHelp2.Left + btnHelp2.Width + 3
        HelpTop = Me.Top + TabControl1.Top + TabPaden.Top + btnHelp2.Top + 29
        HelpTextKop = TEKST(101)
        HelpTextBody = TEKST(102)
        lsForm.ShowDialog()
    End Sub

    Private Sub btnHelp3_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp3.Click
        Dim lsForm As New Help
        HelpLeft = Me.Left + TabControl1.Left + TabPaden.Left + btnHelp3.Left + btnHelp3.Width + 3
        HelpTop = Me.Top + TabControl1.Top + TabPaden.Top + btnHelp3.Top + 29
        HelpTextKop = TEKST(101)
        HelpTextBody = TEKST(103)
        lsForm.ShowDialog()
    End Sub

    Private Sub btnHelp4_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp4.Click
        Dim lsForm As New Help
        HelpLeft = Me.Left + TabControl1.Left + TabPaden.Left + btnHelp4.Left + btnHelp4.Width + 3
        HelpTop = Me.Top + TabControl1.Top + TabPaden.Top + btnHelp4.Top + 29
        HelpTextKop = TEKST(113)
        HelpTextBody = TEKST(114)
        lsForm.ShowDialog()
    End Sub

    Private Sub btnToevoegen_Click(sender As System.Object, e As System.EventArgs) Handles btnToevoegen.Click
        'WIJZIGING NUMMER
        gbInvoerNummerOk = False
        gbInvoerOpmaakOk = False
        Dim lsForm As New InvoerNummer
        lsForm.ShowDialog()
        If gbInvoerNummerOk Then
            'WIJZIGING OPMAAK
            gbInvoerOpmaakResult = ""
            Dim lsForm2 As New InvoerOpmaak
            lsForm2.ShowDialog()
            'TOEVOEGEN ZONDER CHECK NIEUWE OPMAAK
            If gbInvoerOpmaakOk Then
                ' Walks the sorted list and compares the number before the first space of each
                ' item. Example: items "3 a" and "7 b" with new number 5 stop at index 1, so "5 x"
                ' goes between them. An equal number removes the old item at that index, so the
                ' new text replaces it in place. If no item has a larger number, the new item is
                ' appended at the end, and an empty list takes it at index 0.
                Dim liTeller As Integer = 0
                For Each lsItem As String In ListBox1.Items
                    If CInt(Strings.Left(lsItem, lsItem.IndexOf(" "))) = gbInvoerNummerResult Then
                        'NUMMER AANWEZIG OM TE WIJZIGEN
                        ListBox1.Items.RemoveAt(liTeller)
                        Exit For
                    ElseIf CInt(Strings.Left(lsItem, lsItem.IndexOf(" "))) > gbInvoerNummerResult Then
                        'NEXT ITEM IS GROTER DUS JUISTE POSITIE DUIDELIJK
                        Exit For
                    End If
                    liTeller += 1
                Next
                ListBox1.Items.Insert(liTeller, gbInvoerNummerResult & " " & gbInvoerOpmaakResult)
            End If
        End If
    End Sub

    Private Sub btnWijzigen_Click(sender As System.Object, e As System.EventArgs) Handles btnWijzigen.Click
        Wijzigen()
    End Sub

    Private Sub Wijzigen()
        ' Edits only the text of the selected item. Its number and position stay the same.
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        Dim liPositie As Integer = ListBox1.SelectedIndex
        ' Splits the item at its first space. For "12 abc def", IndexOf gives 2, the number is
        ' "12", and Right takes 10-2-1 = 7 characters, "abc def". That text is put in
        ' gbInvoerOpmaakResult before the dialog opens.
        Dim liNummer As Integer = CInt(Strings.Left(ListBox1.SelectedItem, ListBox1.SelectedItem.IndexOf(" ")))
        gbInvoerOpmaakResult = Strings.Right(ListBox1.SelectedItem, ListBox1.SelectedItem.ToString.Length - ListBox1.SelectedItem.IndexOf(" ") - 1)
        'WIJZIGING OPMAAK
        Dim lsForm2 As New InvoerOpmaak
        lsForm2.ShowDialog()
        'WIJZIGEN
        If gbInvoerOpmaakOk Then
            ' The item is removed and inserted again at the same index, so the order by number is
            ' kept.
            ListBox1.Items.RemoveAt(liPositie)
            ListBox1.Items.Insert(liPositie, liNummer & " " & gbInvoerOpmaakResult)
        End If
    End Sub

    Private Sub btnVerwijderen_Click(sender As System.Object, e As System.EventArgs) Handles btnVerwijderen.Click
        ' Does nothing when nothing is selected.
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        'INDIEN SELECTIE NOG AANWEZIG IS, VERWIJDEREN
        ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
    End Sub

    Private Sub ListBox1_DoubleClick(sender As System.Object, e As System.EventArgs) Handles ListBox1.DoubleClick
        Wijzigen()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Change and delete are only available while a layout entry is selected.
        If Not ListBox1.SelectedIndex = -1 Then
            btnWijzigen.Enabled = True
            btnVerwijderen.Enabled = True
        Else
            btnWijzigen.Enabled = False
            btnVerwijderen.Enabled = False
        End If
    End Sub

    Private Sub FillListBox()
        ' Rebuilds the list from gsOpmaakArray, indexes 0 through UBound. A Nothing array leaves
        ' the list empty.
        ListBox1.Items.Clear()
        If Not gsOpmaakArray Is Nothing Then
            Dim liTeller As Integer = UBound(gsOpmaakArray)
            For i As Integer = 0 To liTeller
                ListBox1.Items.Add(gsOpmaakArray(i))
            Next
        End If
    End Sub

    Private Sub TabPaden_Click(sender As System.Object, e As System.EventArgs) Handles TabPaden.Click

    End Sub

    ''' <summary>
    ''' Returns the chosen folder on OK and lsDefault on Cancel. Any other dialog result returns an
    ''' empty string.
    ''' </summary>
    Public Function SelectADirectory(ByVal lsDefault As String, ByVal lsTekst As String) As String
        Dim lsOutput As String = ""
        With FolderBrowserDialog1
            .RootFolder = System.Environment.SpecialFolder.Desktop
            ' Errors from setting SelectedPath to lsDefault are ignored, so a default the dialog
            ' rejects does not stop the browse.
            On Error Resume Next
            .SelectedPath = lsDefault
            On Error GoTo 0
            .Description = lsTekst
            Dim lsResult As DialogResult = .ShowDialog
            If lsResult = CType(DialogResult.OK, System.Windows.Forms.DialogResult) Then
                lsOutput = .SelectedPath
            ElseIf lsResult = CType(DialogResult.Cancel, System.Windows.Forms.DialogResult) Then
                lsOutput = lsDefault
            End If
        End With
        Return lsOutput
    End Function

    Private Sub btnDataPocketLRS_Click(sender As System.Object, e As System.EventArgs) Handles btnDataPocketLRS.Click
        ' Each browse button passes its text box's current path as the default, so cancelling
        ' leaves the box unchanged.
        txtDataPocketLRS.Text = SelectADirectory(txtDataPocketLRS.Text, TEKST(240))
    End Sub

    Private Sub btnDataBST_Click(sender As System.Object, e As System.EventArgs) Handles btnDataBST.Click
        txtDataBST.Text = SelectADirectory(txtDataBST.Text, TEKST(241))
    End Sub

    Private Sub btnDataAsbest_Click(sender As System.Object, e As System.EventArgs) Handles btnDataAsbest.Click
        txtDataAsbest.Text = SelectADirectory(txtDataAsbest.Text, TEKST(242))
    End Sub

    Private Sub btnResultsPocketLRS_Click(sender As System.Object, e As System.EventArgs) Handles btnResultsPocketLRS.Click
        txtResultsPocketLRS.Text = SelectADirectory(txtResultsPocketLRS.Text, TEKST(243))
    End Sub

    Private Sub btnResultsBST_Click(sender As System.Object, e As System.EventArgs) Handles btnResultsBST.Click
        txtResultsBST.Text = SelectADirectory(txtResultsBST.Text, TEKST(244))
    End Sub

    Private Sub btnResultsAsbest_Click(sender As System.Object, e As System.EventArgs) Handles btnResultsAsbest.Click
        txtResultsAsbest.Text = SelectADirectory(txtResultsAsbest.Text, TEKST(245))
    End Sub

    Private Sub btnBrowseDataSend_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowseDataSend.Click
        txtDataSend.Text = SelectADirectory(txtDataSend.Text, TEKST(27))
    End Sub

    Private Sub btnBrowseReceived_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowseReceived.Click
        txtDataReceive.Text = SelectADirectory(txtDataReceive.Text, TEKST(151))
    End Sub

    Private Sub btnBrowseLogbestanden_Click(sender As Object, e As EventArgs) Handles btnBrowseLogbestanden.Click
        txtLogbestanden.Text = SelectADirectory(txtLogbestanden.Text, TEKST(260))
    End Sub

#Region "INSPECTEUR"

    ''' <summary>
    ''' A double-click on an inspector opens the same edit panel as the change button.
    ''' </summary>
    Private Sub lstInspecteurs_DoubleClick(sender As Object, e As EventArgs) Handles lstInspecteurs.DoubleClick
        btnInspecteurChange_Click(sender, e)
    End Sub

    Private Sub lstInspecteurs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstInspecteurs.SelectedIndexChanged, lstFTPFlex.SelectedIndexChanged

    End Sub

    Private Sub lstInspecteurs_SelectedValueChanged(sender As Object, e As EventArgs) Handles lstInspecteurs.SelectedValueChanged
        ' Add is always enabled here, while change and delete follow whether an inspector is
        ' selected.
        btnInspecteurAdd.Enabled = True
        btnInspecteurChange.Enabled = False
        btnInspecteurDel.Enabled = False
        With lstInspecteurs
            If .SelectedIndex > -1 Then
                btnInspecteurChange.Enabled = True
                btnInspecteurDel.Enabled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fills the edit panel from the selected inspector and sets the mode to "CHANGE". The fields
    ''' are cleared first, so with no selection the handler leaves them empty and the panel stays
    ''' hidden.
    ''' </summary>
    Public Sub btnInspecteurChange_Click(sender As Object, e As EventArgs) Handles btnInspecteurChange.Click
        'VERWIJDER TEXTBOXES
        txtInsp1.Text = ""
        txtInsp2.Text = ""
        txtInsp3.Text = ""
        txtInsp4.Text = ""
        txtInsp5.Text = ""
        txtInsp6.Text = ""
        txtInsp7.Text = ""
        txtInsp8.Text = ""
        txtInsp9.Text = ""
        If lstInspecteurs.SelectedIndex = -1 Then Exit Sub
        ' List index 0 maps to array element 1, so list index 2 edits gsInspectorInfo(3).
        Dim liNr As Integer = lstInspecteurs.SelectedIndex + 1 '+1 VANWEGE ARRAY VANAF 1
        'INVULLEN FORM MET GEGEVENS
        txtInsp1.Text = gsInspectorInfo(liNr).Name
        txtInsp2.Text = gsInspectorInfo(liNr).Nickname
        txtInsp3.Text = gsInspectorInfo(liNr).Description
        txtInsp4.Text = gsInspectorInfo(liNr).Adress
        txtInsp5.Text = gsInspectorInfo(liNr).Zip
        txtInsp6.Text = gsInspectorInfo(liNr).Place
        txtInsp7.Text = gsInspectorInfo(liNr).Email
        txtInsp8.Text = gsInspectorInfo(liNr).Tel
        txtInsp9.Text = gsInspectorInfo(liNr).Fax
        ' A flag stored as "0" clears its checkbox. Any other stored value leaves it checked.
        chkInspecteur1.Checked = True          'PocketLRS
        If gsInspectorInfo(liNr).PocketLRS = "0" Then chkInspecteur1.Checked = False
        chkInspecteur2.Checked = True          'BST
        If gsInspectorInfo(liNr).BST = "0" Then chkInspecteur2.Checked = False
        chkInspecteur3.Checked = True          'Asbest
        If gsInspectorInfo(liNr).Asbest = "0" Then chkInspecteur3.Checked = False
        txtInsp10.Text = gsInspectorInfo(liNr).Password
        ' The mode label tells btnInspecteurSubOK_Click whether to overwrite the selected
        ' inspector or append a new one.
        lblInspecteursDefModus.Text = "CHANGE"
        SetLabelsInspecteur(False)
        frmInspecteurs.Visible = True
        ' Errors from Focus are ignored, so the panel opens even when the focus call fails.
        On Error Resume Next
        txtInsp1.Focus()
        On Error GoTo 0
    End Sub

    Private Sub btnInspecteurAdd_Click(sender As Object, e As EventArgs) Handles btnInspecteurAdd.Click
        'VERWIJDER TEXTBOXES
        txtInsp1.Text = ""
        txtInsp2.Text = ""
        txtInsp3.Text = ""
        txtInsp4.Text = ""
        txtInsp5.Text = ""
        txtInsp6.Text = ""
        txtInsp7.Text = ""
        txtInsp8.Text = ""
        txtInsp9.Text = ""
        ' A new inspector starts with all fields empty and all three flags checked.
        txtInsp10.Text = ""
        chkInspecteur1.Checked = True
        chkInspecteur2.Checked = True
        chkInspecteur3.Checked = True
        lblInspecteursDefModus.Text = "NEW"
        SetLabelsInspecteur(False)
        frmInspecteurs.Visible = True
        On Error Resume Next
        txtInsp1.Focus()
        On Error GoTo 0
    End Sub

    Public Sub btnInspecteurSubQuit_Click(sender As Object, e As EventArgs) Handles btnInspecteurSubQuit.Click
        ' Enables the main form again and hides the inline panel.
        SetLabelsInspecteur(True)
        frmInspecteurs.Visible = False
    End Sub

    Public Sub SetLabelsInspecteur(ByVal lbMode As Boolean)
        ' False locks the tabs, OK/Cancel, port fields and inspector buttons while the panel is
        ' open. True enables them all again.
        TabControl1.Enabled = lbMode
        btnOK.Enabled = lbMode
        btnCancel.Enabled = lbMode
        Label2.Enabled = lbMode
        Label3.Enabled = lbMode
        Label4.Enabled = lbMode
        Label8.Enabled = lbMode
        Label30.Enabled = lbMode
        Line2.Enabled = lbMode
        ComboBoxIP.Enabled = lbMode
        TextBoxFTPPort.Enabled = lbMode
        TextBoxPPCport.Enabled = lbMode
        lblInspecteurs.Enabled = lbMode
        btnInspecteurAdd.Enabled = lbMode
        btnInspecteurChange.Enabled = lbMode
        btnInspecteurDel.Enabled = lbMode
    End Sub

    Private Sub btnInspecteurSubOK_Click(sender As Object, e As EventArgs) Handles btnInspecteurSubOK.Click
        ' Name, nickname, description and e-mail are required, checked in that order. The first
        ' one that is blank after Trim shows its message and gets focus, and the panel stays open.
        If Trim(txtInsp1.Text) = "" Then
            MessageBox.Show(TEKST(297), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtInsp1.Focus()
        ElseIf Trim(txtInsp2.Text) = "" Then
            MessageBox.Show(TEKST(298), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtInsp2.Focus()
        ElseIf Trim(txtInsp3.Text) = "" Then
            MessageBox.Show(TEKST(299), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtInsp3.Focus()
        ElseIf Trim(txtInsp7.Text) = "" Then
            MessageBox.Show(TEKST(300), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtInsp7.Focus()
        Else
            If lblInspecteursDefModus.Text = "CHANGE" Then
                ' The selection cannot change while the panel is open, because
                ' SetLabelsInspecteur(False) disabled the tab control. So SelectedIndex + 1 still
                ' points at the element that was loaded.
                Dim liNr As Integer = lstInspecteurs.SelectedIndex + 1 '+1 VANWEGE ARRAY VANAF 1
                'STEL VAST OF NICKNAME VERANDERD IS EN DUS DE INSPECTEURMAPPEN CORRECT AANGEMAAKT ZIJN
                If gsInspectorInfo(liNr).Name <> txtInsp1.Text Then lbInspecChange = True
                If gsInspectorInfo(liNr).Nickname <> txtInsp2.Text Then lbInspecChange = True
                If gsInspectorInfo(liNr).Description <> txtInsp3.Text Then lbInspecChange = True
                If gsInspectorInfo(liNr).Adress <> txtInsp4.Text Then lbInspecChange = True
                If gsInspectorInfo(liNr).Zip <> txtInsp5.Text Then lbInspecChange = True
                If gsInspectorInfo(liNr).Place <> txtInsp6.Text Then lbInspecChange = True
                If gsInspectorInfo(liNr).Email <> txtInsp7.Text Then lbInspecChange = True
                If gsInspectorInfo(liNr).Tel <> txtInsp8.Text Then lbInspecChange = True
                If gsInspectorInfo(liNr).Fax <> txtInsp9.Text Then lbInspecChange = True
                ' A checkbox maps to "1" when checked and "0" when not, so a changed flag is
                ' detected both from checked to "0" and from unchecked to non-"0".
                If Not chkInspecteur1.Checked Then
                    If gsInspectorInfo(liNr).PocketLRS <> "0" Then lbInspecChange = True
                Else
                    If gsInspectorInfo(liNr).PocketLRS = "0" Then lbInspecChange = True
                End If
                If Not chkInspecteur2.Checked Then
                    If gsInspectorInfo(liNr).BST <> "0" Then lbInspecChange = True
                Else
                    If gsInspectorInfo(liNr).BST = "0" Then lbInspecChange = True
                End If
                If Not chkInspecteur3.Checked Then
                    If gsInspectorInfo(liNr).Asbest <> "0" Then lbInspecChange = True
                Else
                    If gsInspectorInfo(liNr).Asbest = "0" Then lbInspecChange = True
                End If
                If gsInspectorInfo(liNr).Password <> txtInsp10.Text Then lbInspecChange = True
                If gsInspectorInfo(liNr).Nickname <> txtInsp2.Text Then lbInspecNicknameChange = True
                'VERWERK DE AANPASSING TEKST = VERWIJDEREN
                Dim lsTekst As String = gsInspectorInfo(liNr).Nickname
                If gsInspectorInfo(liNr).Description <> "" Then lsTekst += " (" & gsInspectorInfo(liNr).Description & ")"
                'AANPASSEN VAN INFO
                gsInspectorInfo(liNr).Name = txtInsp1.Text
                gsInspectorInfo(liNr).Nickname = txtInsp2.Text
                gsInspectorInfo(liNr).Description = txtInsp3.Text
                gsInspectorInfo(liNr).Adress = txtInsp4.Text
                gsInspectorInfo(liNr).Zip = txtInsp5.Text
                gsInspectorInfo(liNr).Place = txtInsp6.Text
                gsInspectorInfo(liNr).Email = txtInsp7.Text
                gsInspectorInfo(liNr).Tel = txtInsp8.Text
                gsInspectorInfo(liNr).Fax = txtInsp9.Text
                ' Flags are stored as "1" or "0" strings, whatever value was held before.
                gsInspectorInfo(liNr).PocketLRS = "1" : If Not chkInspecteur1.Checked Then gsInspectorInfo(liNr).PocketLRS = "0"
                gsInspectorInfo(liNr).BST = "1" : If Not chkInspecteur2.Checked Then gsInspectorInfo(liNr).BST = "0"
                gsInspectorInfo(liNr).Asbest = "1" : If Not chkInspecteur3.Checked Then gsInspectorInfo(liNr).Asbest = "0"
                gsInspectorInfo(liNr).Password = txtInsp10.Text
                'OM HEEN TE AANPASSEN DAT NICKNAME (DESC) = TEKST
                Dim lsTekstNew As String = gsInspectorInfo(liNr).Nickname
                ' Display text is "Nickname (Description)", or just the nickname when the
                ' description is empty. Example: "JB" with "Noord" gives "JB (Noord)". The list
                ' item is replaced only when this text changes.
                If gsInspectorInfo(liNr).Description <> "" Then lsTekstNew += " (" & gsInspectorInfo(liNr).Description & ")"
                If lsTekst <> lsTekstNew Then
                    lstInspecteurs.Items(liNr - 1) = lsTekstNew
                End If
            Else
                'TOEVOEGEN-------------------------------
                lbInspecChange = True
                lbInspecNicknameChange = True
                'OPHOGEN
                giNrInspectorInfo += 1
                ReDim Preserve gsInspectorInfo(giNrInspectorInfo)
                'VULLEN
                gsInspectorInfo(giNrInspectorInfo).Name = txtInsp1.Text
                gsInspectorInfo(giNrInspectorInfo).Nickname = txtInsp2.Text
                gsInspectorInfo(giNrInspectorInfo).Description = txtInsp3.Text
                gsInspectorInfo(giNrInspectorInfo).Adress = txtInsp4.Text
                gsInspectorInfo(giNrInspectorInfo).Zip = txtInsp5.Text
                gsInspectorInfo(giNrInspectorInfo).Place = txtInsp6.Text
                gsInspectorInfo(giNrInspectorInfo).Email = txtInsp7.Text
                gsInspectorInfo(giNrInspectorInfo).Tel = txtInsp8.Text
                gsInspectorInfo(giNrInspectorInfo).Fax = txtInsp9.Text
                gsInspectorInfo(giNrInspectorInfo).PocketLRS = "1" : If Not chkInspecteur1.Checked Then gsInspectorInfo(giNrInspectorInfo).PocketLRS = "0"
                gsInspectorInfo(giNrInspectorInfo).BST = "1" : If Not chkInspecteur2.Checked Then gsInspectorInfo(giNrInspectorInfo).BST = "0"
                gsInspectorInfo(giNrInspectorInfo).Asbest = "1" : If Not chkInspecteur3.Checked Then gsInspectorInfo(giNrInspectorInfo).Asbest = "0"
                gsInspectorInfo(giNrInspectorInfo).Password = txtInsp10.Text
                Dim lsTekst As String = gsInspectorInfo(giNrInspectorInfo).Nickname
                If gsInspectorInfo(giNrInspectorInfo).Description <> "" Then
                    lsTekst += " (" & gsInspectorInfo(giNrInspectorInfo).Description & ")"
                End If
                lstInspecteurs.Items.Add(lsTekst)
                '-----------------------------------------
            End If
            'SLUIT FORM
            btnInspecteurSubQuit_Click(sender, e)
        End If
    End Sub

#End Region

End Class
