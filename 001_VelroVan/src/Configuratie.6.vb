' Handles events of the Configuratie form. It covers deleting inspectors, picking label colours,
' choosing directories, the panel that attaches codering strings to inspectieronde names, the
' NORRATEC planning settings and the history file panel. The inspector list box serves as a
' 1-based index into gsInspectorInfo, while the inspectieronde list box is matched to
' lsKoppelLiftInsp entries by case-insensitive name. Panels are opened by Add or Change handlers
' that write a mode text such as "ADD", "CHANGE" or "VANADD" into a label, and the matching OK
' handler reads that label to choose between appending and replacing. Codering edits stay in
' lstKoppelInspCoderingen until cmdKoppelInspOK_Click copies them into lsKoppelLiftInsp. The quit
' handlers only hide panels and are also called as the last step of the OK handlers.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Partial Public Class Configuratie
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the selected inspector from both lstInspecteurs and gsInspectorInfo. The array is
    ''' used from slot 1 to giNrInspectorInfo in the same order as the list, so the selected list
    ''' index plus one is the array slot. An item must be selected, because the confirmation text
    ''' reads the item at that index. Example: with four inspectors and the second selected, slots 3
    ''' and 4 move to 2 and 3, slot 4 is blanked and the count drops to 3.
    ''' </summary>
    Private Sub btnInspecteurDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInspecteurDel.Click

        Dim iInspNummer As Integer

        iInspNummer = lstInspecteurs.SelectedIndex + 1

        ' The confirmation defaults to the second button (No), so pressing Enter keeps the
        ' inspector.
        If MessageBox.Show(TEKST(301) & " '" & lstInspecteurs.Items(iInspNummer - 1) & "' " & TEKST(302), gsSoftwareNaam, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

        ' Each slot after the deleted one is copied one place down, field by field. When the last
        ' inspector is deleted the loop is skipped and only the blanking below runs.
        If iInspNummer < giNrInspectorInfo Then
            Dim i As Integer
            For i = iInspNummer To giNrInspectorInfo - 1

                gsInspectorInfo(i).Nickname = gsInspectorInfo(i + 1).Nickname
                gsInspectorInfo(i).Name = gsInspectorInfo(i + 1).Name
                gsInspectorInfo(i).Description = gsInspectorInfo(i + 1).Description
                gsInspectorInfo(i).Adress = gsInspectorInfo(i + 1).Adress
                gsInspectorInfo(i).Zip = gsInspectorInfo(i + 1).Zip
                gsInspectorInfo(i).Place = gsInspectorInfo(i + 1).Place
                gsInspectorInfo(i).Email = gsInspectorInfo(i + 1).Email
                gsInspectorInfo(i).Tel = gsInspectorInfo(i + 1).Tel
                gsInspectorInfo(i).Fax = gsInspectorInfo(i + 1).Fax
                gsInspectorInfo(i).Group = gsInspectorInfo(i + 1).Group
                gsInspectorInfo(i).PocketLRS = gsInspectorInfo(i + 1).PocketLRS
                gsInspectorInfo(i).BST = gsInspectorInfo(i + 1).BST
                gsInspectorInfo(i).Asbest = gsInspectorInfo(i + 1).Asbest
                gsInspectorInfo(i).ID = gsInspectorInfo(i + 1).ID
                gsInspectorInfo(i).Password = gsInspectorInfo(i + 1).Password


            Next i
        End If

        ' The last slot, now a duplicate, is emptied instead of shrinking the array, so the array
        ' keeps its size while the counter marks the end of the used part.
        gsInspectorInfo(giNrInspectorInfo).Nickname = ""
        gsInspectorInfo(giNrInspectorInfo).Name = ""
        gsInspectorInfo(giNrInspectorInfo).Description = ""
        gsInspectorInfo(giNrInspectorInfo).Adress = ""
        gsInspectorInfo(giNrInspectorInfo).Zip = ""
        gsInspectorInfo(giNrInspectorInfo).Place = ""
        gsInspectorInfo(giNrInspectorInfo).Email = ""
        gsInspectorInfo(giNrInspectorInfo).Tel = ""
        gsInspectorInfo(giNrInspectorInfo).Fax = ""
        gsInspectorInfo(giNrInspectorInfo).Group = ""
        gsInspectorInfo(giNrInspectorInfo).PocketLRS = ""
        gsInspectorInfo(giNrInspectorInfo).BST = ""
        gsInspectorInfo(giNrInspectorInfo).Asbest = ""
        gsInspectorInfo(giNrInspectorInfo).ID = ""
        gsInspectorInfo(giNrInspectorInfo).Password = ""

        giNrInspectorInfo = giNrInspectorInfo - 1

        lstInspecteurs.Items.RemoveAt(iInspNummer - 1)

        ' After a removal the first inspector is selected again when any remain, so a current item
        ' exists whenever the list is not empty.
        If lstInspecteurs.Items.Count() > 0 Then
            lstInspecteurs.SelectedIndex = 0
        End If

        ' Both flags mark the inspector data and the nickname list as changed, because a deletion
        ' alters both.
        lbInspecChange = True
        lbInspecNicknameChange = True


    End Sub

    Private Sub btnBrowseCfgLRS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseCfgLRS.Click

        ' The current text is passed as the starting folder, and the result of SelectADirectory
        ' replaces the text box content.
        txtConfigLRS.Text = SelectADirectory(txtConfigLRS.Text, TEKST(260))

    End Sub

    ''' <summary>
    ''' One handler serves all seven colour labels, and the label that was double-clicked is taken
    ''' from sender. Its ForeColor is both the colour preselected when the dialog opens and the
    ''' place where the chosen colour is kept.
    ''' </summary>
    Private Sub lblKleur1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblKleur1.DoubleClick, lblKleur2.DoubleClick, lblKleur3.DoubleClick, lblKleur4.DoubleClick, lblKleur5.DoubleClick, lblKleur6.DoubleClick, lblKleur7.DoubleClick
        Dim Dialog As New ColorDialog
        Dim Label As Label

        Label = CType(sender, Label)
        With Dialog
            .AllowFullOpen = False   'Kleur eigen instelling niet mogelijk
            .AnyColor = True
            .Color = Label.ForeColor
        End With
        ' Only OK changes the colour; cancelling or closing the dialog keeps the previous
        ' ForeColor.
        If Dialog.ShowDialog() = DialogResult.OK Then
            Label.ForeColor = Dialog.Color
        End If

    End Sub

    Private Sub lblKleur2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblKleur2.Click


    End Sub

    Private Sub tabNorratecPlanning_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabNorratecPlanning.Click

    End Sub

    Private Sub txtNorratecPlanningQuery_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNorratecPlanningQuery.KeyPress
        ' Enter is marked as handled so the text box does not process it as input to the query
        ' text.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtNorratecPlanningQuery_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNorratecPlanningQuery.TextChanged

    End Sub

    Private Sub btnKoppelInspectierondeAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKoppelInspectierondeAdd.Click
        ' The user clicked on 'add inspectierondecode' button

        lblKoppelInspectiesDefModus.Text = "ADD"
        ' The name label is empty in ADD mode; cmdKoppelInspOK_Click only reads it in CHANGE mode.
        lblKoppelInspectiesDefNaam.Text = ""

        With cmbKoppelInspInspecties
            Dim i As Integer
            Dim sTekst As String
            Dim bFound As Boolean

            ' The combo is cleared so entries from an earlier opening of the panel do not remain.
            ' With SelectedIndex -1 nothing is chosen, and cmdKoppelInspOK_Click refuses to store
            ' until the user picks a name.
            .Items.Clear()
            .SelectedIndex = -1
            .Text = ""

            ' only add UNKOPPELD (unkoppled) inspectieronde
            If frmHoofdmenu.ListBoxInspectieronden.Items.Count > 0 Then
                For i = 0 To frmHoofdmenu.ListBoxInspectieronden.Items.Count - 1

                    sTekst = frmHoofdmenu.ListBoxInspectieronden.Items(i).ToString()

                    ' Each main menu name starts as a candidate and is dropped on the first
                    ' case-insensitive match among names already in lstKoppelInspectieronde.
                    ' Example: with main menu names A, B, C and B already present, the combo gets
                    ' A and C.
                    bFound = True
                    Dim j As Integer
                    Dim sTekstToets As String

                    For j = 1 To lstKoppelInspectieronde.Items.Count
                        sTekstToets = lstKoppelInspectieronde.Items(j - 1).ToString()

                        If sTekstToets.ToLower = sTekst.ToLower Then
                            bFound = False
                            Exit For
                        End If
                    Next

                    If bFound = True Then
                        .Items.Add(sTekst)
                    End If

                Next
            End If

            ' A new entry starts with no coderingen, and at least one must be added before OK
            ' accepts the entry.
            lstKoppelInspCoderingen.Items.Clear()
        End With

        SetLabelsInspecteur(False)
        pnlKoppelInspectieronde.Visible = True
        ' Focus errors are ignored so that a control which cannot take focus does not stop the
        ' panel from opening.
        On Error Resume Next
        cmbKoppelInspInspecties.Focus()
        On Error GoTo 0

    End Sub


    ''' <summary>
    ''' Opens the link panel for the selected inspectieronde in CHANGE mode. The combo lists the
    ''' names not yet in the list plus this one, and lstKoppelInspCoderingen is filled from the
    ''' stored lsKoppelLiftInsp entries with the same name.
    ''' </summary>
    Private Sub btnKoppelInspectierondeChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKoppelInspectierondeChange.Click
        ' The user clicked on change of inspectierondecode button

        lblKoppelInspectiesDefModus.Text = "CHANGE"
        ' The trimmed name kept in this label is the key that cmdKoppelInspOK_Click later uses to
        ' find the entries to rename or update.
        lblKoppelInspectiesDefNaam.Text = Trim(lstKoppelInspectieronde.Items(lstKoppelInspectieronde.SelectedIndex.ToString))

        With cmbKoppelInspInspecties
            Dim i As Integer
            Dim sTekst As String
            Dim bFound As Boolean

            .Items.Clear()
            .SelectedIndex = -1
            .Text = ""

            ' only add UNKOPPELD (unkoppled) inspectieronde
            If frmHoofdmenu.ListBoxInspectieronden.Items.Count > 0 Then
                For i = 0 To frmHoofdmenu.ListBoxInspectieronden.Items.Count - 1

                    sTekst = frmHoofdmenu.ListBoxInspectieronden.Items(i).ToString()

                    bFound = True
                    Dim j As Integer
                    Dim sTekstToets As String

                    For j = 1 To lstKoppelInspectieronde.Items.Count
                        sTekstToets = lstKoppelInspectieronde.Items(j - 1).ToString()

                        If sTekstToets.ToLower = sTekst.ToLower Then
                            bFound = False
                            Exit For
                        End If
                    Next

                    If bFound = True Then
                        .Items.Add(sTekst)
                    End If

                    ' The edited name is already in the list, so the check above excluded it; this
                    ' adds it back and selects it. Example: main menu A, B, C with B present and
                    ' being edited gives A, B (selected), C. If the name is no longer in the main
                    ' menu list, nothing is selected and OK asks for a choice.
                    If sTekst.ToLower.Trim = lblKoppelInspectiesDefNaam.Text.ToLower.Trim Then
                        .Items.Add(sTekst)
                        .SelectedIndex = .Items.Count - 1
                    End If

                Next
            End If

            Dim x As Integer
            Dim lstKoppelInspectiesNaam As String

            With lstKoppelInspCoderingen
                .Items.Clear()

                ' Every stored entry whose trimmed name matches case-insensitively contributes its
                ' Codering elements 1 to NrCodering. If several entries share a name, their
                ' coderingen are listed one after another.
                If liNrKoppelLiftInsp > 0 Then

                    lstKoppelInspectiesNaam = lblKoppelInspectiesDefNaam.Text

                    For x = 1 To liNrKoppelLiftInsp
                        If lsKoppelLiftInsp(x).Inspectie.ToLower.Trim = lstKoppelInspectiesNaam.ToLower Then

                            If lsKoppelLiftInsp(x).NrCodering > 0 Then

                                Dim y As Integer
                                For y = 1 To lsKoppelLiftInsp(x).NrCodering
                                    .Items.Add(lsKoppelLiftInsp(x).Codering(y))
                                Next

                            End If

                        End If
                    Next
                End If

                ' Called directly so the codering Add, Change and Delete buttons reflect the
                ' refilled list, which has no selection at this point.
                lstKoppelInspCoderingen_SelectedValueChanged(sender, e)

            End With

        End With

        SetLabelsInspecteur(False)
        pnlKoppelInspectieronde.Visible = True
        ' As in the Add handler, a failure to move focus is ignored.
        On Error Resume Next
        txtInsp1.Focus()
        On Error GoTo 0

    End Sub


    ''' <summary>
    ''' Double-clicking opens the same CHANGE panel as the Change button.
    ''' </summary>
    Private Sub lstKoppelInspectieronde_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstKoppelInspectieronde.DoubleClick
        ' The user double clicked on a inspectierondecode

        btnKoppelInspectierondeChange_Click(sender, e)

    End Sub


    Private Sub lstKoppelInspectieronde_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstKoppelInspectieronde.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Add is always available, while Change and Delete need a selected inspectieronde because
    ''' their handlers read the item at SelectedIndex. The planning check box handler also calls
    ''' this to restore these states.
    ''' </summary>
    Private Sub lstKoppelInspectieronde_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstKoppelInspectieronde.SelectedValueChanged

        btnKoppelInspectierondeAdd.Enabled = True
        btnKoppelInspectierondeChange.Enabled = False
        btnKoppelInspectierondeDel.Enabled = False


        With lstKoppelInspectieronde

            If .SelectedIndex > -1 Then
                btnKoppelInspectierondeChange.Enabled = True
                btnKoppelInspectierondeDel.Enabled = True

            End If
        End With


    End Sub

    Private Sub frmInspecteurs_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles frmInspecteurs.Paint

    End Sub

    ''' <summary>
    ''' Closes the link panel without copying anything into lsKoppelLiftInsp.
    ''' SetLabelsInspecteur(True) reverses the False passed when the panel was opened, and
    ''' cmdKoppelInspOK_Click ends by calling this.
    ''' </summary>
    Private Sub cmdKoppelInspQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKoppelInspQuit.Click

        SetLabelsInspecteur(True)

        pnlKoppelInspectieronde.Visible = False

    End Sub

    Private Sub cmbKoppelInspInspecties_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbKoppelInspInspecties.SelectedIndexChanged, cmbHistTechniek.SelectedIndexChanged

    End Sub

    Private Sub cmbKoppelInspInspecties_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbKoppelInspInspecties.SelectedValueChanged

    End Sub

    Private Sub Label51_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label51.Click, lblEmailWijzig2.Click, lblEmailWijzig3.Click, lblEmailWijzig4.Click, lblExportDatabaseLRSMan.Click, lblResultsAsbestEindcontrole.Click

    End Sub

    ''' <summary>
    ''' Loads the selected codering string into the sub panel for editing. The string is a row of
    ''' tags as written by btnKoppelInspectierondeSubOK_Click. Example:
    ''' "[SOORT_KEURING]=P[lift-id_aanvulling]=A[NORM]=N1" gives the texts P, A and N1, with both
    ''' check boxes cleared.
    ''' </summary>
    Private Sub btnKoppelCodeChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKoppelCodeChange.Click
        ' User clicked on change button; changes the coderingen of the combination lift-inspectierondecode with selected inspectierondecode 

        Dim sCodering As String
        Dim sSoortKeuring As String
        Dim sLiftIDAanvulling As String
        Dim sCodeNorm As String

        lblKoppelInspectiesDefModusSub.Text = "CHANGE"
        ' Requires a selected codering, which is why the Change button is only enabled while
        ' lstKoppelInspCoderingen has a selection. The mode text set above tells the sub panel OK
        ' to replace rather than append.
        sCodering = lstKoppelInspCoderingen.Items(lstKoppelInspCoderingen.SelectedIndex).ToString

        ' check if item is empty
        If sCodering = "" Then
            Exit Sub
        End If

        ' split all codering data 
        sSoortKeuring = ""
        ' Tags are found case-insensitively, but the value is cut from the original string, so it
        ' keeps its case. InStr is 1-based, so the tag position plus the tag length is the first
        ' character of the value, which runs up to the next '[' that opens the following tag.
        If InStr(sCodering.ToUpper, "[SOORT_KEURING]=") > 0 Then
            sSoortKeuring = Mid(sCodering, InStr(sCodering.ToUpper, "[SOORT_KEURING]=") + Len("[SOORT_KEURING]="))
            If InStr(sSoortKeuring, "[") > 0 Then
                sSoortKeuring = Mid(sSoortKeuring, 1, InStr(sSoortKeuring, "[") - 1)
            End If
            ' For empty tags
            If sSoortKeuring.ToLower = "empty" Then
                sSoortKeuring = ""
            End If
        End If

        sLiftIDAanvulling = ""
        If InStr(sCodering.ToLower, "[lift-id_aanvulling]=") > 0 Then
            sLiftIDAanvulling = Mid(sCodering, InStr(sCodering.ToLower, "[lift-id_aanvulling]=") + Len("[lift-id_aanvulling]="))
            If InStr(sLiftIDAanvulling, "[") > 0 Then
                sLiftIDAanvulling = Mid(sLiftIDAanvulling, 1, InStr(sLiftIDAanvulling, "[") - 1)
            End If
            ' For empty tags
            If sLiftIDAanvulling.ToLower = "empty" Then
                sLiftIDAanvulling = ""
            End If
            ' A ticked box means the tag is left out, so a present tag clears the box and an
            ' absent tag ticks it. This matches the sub panel OK handler, which only appends a tag
            ' when its box is not ticked.
            chkKoppelInspCodeIDAanv.Checked = False
        Else
            chkKoppelInspCodeIDAanv.Checked = True
        End If

        sCodeNorm = ""
        If InStr(sCodering.ToUpper, "[NORM]=") > 0 Then
            ' NORM is not cut at a following '[' because the builder always writes it as the last
            ' tag, so its value runs to the end of the string.
            sCodeNorm = Mid(sCodering, InStr(sCodering.ToUpper, "[NORM]=") + Len("[NORM]="))
            ' For empty tags
            If sCodeNorm.ToLower = "empty" Then
                sCodeNorm = ""
            End If
            chkKoppelInspCodeNorm.Checked = False
        Else
            chkKoppelInspCodeNorm.Checked = True
        End If

        txtKoppelInspCodeSoort.Text = sSoortKeuring
        txtKoppelInspCodeIDAanv.Text = sLiftIDAanvulling
        txtKoppelInspCodeNorm.Text = sCodeNorm

        ' Disabling the main panel while the sub panel is in front stops the user from changing
        ' the selection in lstKoppelInspCoderingen, which the sub panel OK replaces by
        ' SelectedIndex.
        pnlKoppelInspectieronde.Enabled = False
        pnlKoppelInspectierondeSub.Visible = True
        pnlKoppelInspectierondeSub.BringToFront()

    End Sub

    ''' <summary>
    ''' Closes the codering sub panel and enables the link panel again; the sub panel OK also calls
    ''' this as its last step.
    ''' </summary>
    Sub btnKoppelInspectierondeSubQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKoppelInspectierondeSubQuit.Click
        ' Cancel combination lift-inspectierondecode with selected inspectierondecode

        pnlKoppelInspectieronde.Enabled = True
        pnlKoppelInspectierondeSub.Visible = False

    End Sub

    ''' <summary>
    ''' Builds a codering string from the sub panel and either appends it (mode ADD) or replaces the
    ''' selected item in lstKoppelInspCoderingen. Nothing is written to lsKoppelLiftInsp until
    ''' cmdKoppelInspOK_Click runs.
    ''' </summary>
    Private Sub btnKoppelInspectierondeSubOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKoppelInspectierondeSubOK.Click
        ' Store combination lift-inspectierode with selected inspectierondecode

        Dim sCodering As String

        sCodering = ""

        ' Kijk of alles in orde is
        If txtKoppelInspCodeSoort.Text.Trim = "" Then
            MessageBox.Show(TEKST(1725), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtKoppelInspCodeSoort.Focus()
            Exit Sub
        End If

        ' SOORT_KEURING is required and always written first; the other two tags are optional.
        sCodering = "[SOORT_KEURING]=" & txtKoppelInspCodeSoort.Text.Trim
        ' An unticked box writes its tag even when the text is empty. Example: soort P, aanvulling
        ' unticked and empty, norm ticked gives "[SOORT_KEURING]=P[lift-id_aanvulling]=". The tag
        ' order must stay SOORT_KEURING, lift-id_aanvulling, NORM, because the parser cuts values
        ' at the next '[' and reads NORM to the end.
        If chkKoppelInspCodeIDAanv.Checked = False Then
            sCodering = sCodering & "[lift-id_aanvulling]=" & txtKoppelInspCodeIDAanv.Text.Trim
        End If
        If chkKoppelInspCodeNorm.Checked = False Then
            sCodering = sCodering & "[NORM]=" & txtKoppelInspCodeNorm.Text.Trim
        End If

        ' Voeg toe aan lijst
        If lblKoppelInspectiesDefModusSub.Text = "ADD" Then
            ' The new codering is selected so that Change and Delete become available for it.
            lstKoppelInspCoderingen.Items.Add(sCodering)
            lstKoppelInspCoderingen.SelectedIndex = lstKoppelInspCoderingen.Items.Count - 1

        Else
            ' In CHANGE mode the item selected by btnKoppelCodeChange_Click is overwritten in
            ' place, so the codering keeps its position.
            lstKoppelInspCoderingen.Items(lstKoppelInspCoderingen.SelectedIndex) = sCodering

        End If

        btnKoppelInspectierondeSubQuit_Click(sender, e)

    End Sub

    Private Sub lstKoppelInspCoderingen_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstKoppelInspCoderingen.DoubleClick

        btnKoppelCodeChange_Click(sender, e)

    End Sub

    Private Sub lstKoppelInspCoderingen_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstKoppelInspCoderingen.SelectedIndexChanged


    End Sub

    ''' <summary>
    ''' Uses the same pattern as the inspectieronde list: Add is always on, while Change and Delete
    ''' need a selection.
    ''' </summary>
    Private Sub lstKoppelInspCoderingen_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstKoppelInspCoderingen.SelectedValueChanged

        btnKoppelCodeAdd.Enabled = True
        btnKoppelCodeChange.Enabled = False
        btnKoppelCodeDel.Enabled = False


        With lstKoppelInspCoderingen

            If .SelectedIndex > -1 Then
                btnKoppelCodeChange.Enabled = True
                btnKoppelCodeDel.Enabled = True
            End If
        End With


    End Sub

    ''' <summary>
    ''' Deleting here only removes the row from lstKoppelInspCoderingen. Unlike the inspector and
    ''' inspectieronde deletions, this confirmation defaults to Yes.
    ''' </summary>
    Private Sub btnKoppelCodeDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKoppelCodeDel.Click

        If MessageBox.Show(TEKST(1755), gsSoftwareNaam, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

            lstKoppelInspCoderingen.Items.RemoveAt(lstKoppelInspCoderingen.SelectedIndex)

        End If

    End Sub

    ''' <summary>
    ''' Opens the sub panel for a new codering with empty fields and both check boxes cleared, so by
    ''' default all three tags are written.
    ''' </summary>
    Private Sub btnKoppelCodeAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKoppelCodeAdd.Click

        ' add a combination

        lblKoppelInspectiesDefModusSub.Text = "ADD"   ' Mode toevoegen

        ' Empty
        txtKoppelInspCodeSoort.Text = ""
        txtKoppelInspCodeIDAanv.Text = ""
        txtKoppelInspCodeNorm.Text = ""

        chkKoppelInspCodeIDAanv.Checked = False
        chkKoppelInspCodeNorm.Checked = False

        pnlKoppelInspectieronde.Enabled = False
        pnlKoppelInspectierondeSub.Visible = True
        pnlKoppelInspectierondeSub.BringToFront()

        txtKoppelInspCodeSoort.Focus()
    End Sub

    ''' <summary>
    ''' Copies the link panel into lsKoppelLiftInsp. Its used slots run from 1 to
    ''' liNrKoppelLiftInsp, and each Codering array is likewise used from index 1 to NrCodering.
    ''' </summary>
    Private Sub cmdKoppelInspOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKoppelInspOK.Click

        ' stores the changes in the array general variable and quits the form

        Dim sInspecteurNaam As String


        ' An inspectieronde and at least one codering are required, so every entry written here
        ' has NrCodering of 1 or more.
        If cmbKoppelInspInspecties.SelectedIndex = -1 Then
            MessageBox.Show(TEKST(1740), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If lstKoppelInspCoderingen.Items.Count < 1 Then
            MessageBox.Show(TEKST(1753), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        sInspecteurNaam = cmbKoppelInspInspecties.Items(cmbKoppelInspInspecties.SelectedIndex).ToString

        If lblKoppelInspectiesDefModus.Text = "ADD" Then   ' Toevoegen

            ' The outer array grows by one with ReDim Preserve so existing entries survive; slot 0
            ' is not filled.
            liNrKoppelLiftInsp = liNrKoppelLiftInsp + 1

            ReDim Preserve lsKoppelLiftInsp(liNrKoppelLiftInsp)

            lsKoppelLiftInsp(liNrKoppelLiftInsp).Inspectie = sInspecteurNaam
            lsKoppelLiftInsp(liNrKoppelLiftInsp).NrCodering = lstKoppelInspCoderingen.Items.Count

            ' Codering is sized to NrCodering and filled from index 1, so list position p goes to
            ' element p+1. Example: three coderingen in the list end up in Codering(1) to
            ' Codering(3).
            ReDim lsKoppelLiftInsp(liNrKoppelLiftInsp).Codering(lsKoppelLiftInsp(liNrKoppelLiftInsp).NrCodering)

            Dim i As Integer
            For i = 1 To lstKoppelInspCoderingen.Items.Count
                lsKoppelLiftInsp(liNrKoppelLiftInsp).Codering(i) = lstKoppelInspCoderingen.Items(i - 1).ToString()

            Next i

            ' Add is listbox inspectieronde
            lstKoppelInspectieronde.Items.Add(sInspecteurNaam)


        Else    ' Wijzigen

            Dim sNaamBefore As String

            ' If a different name was chosen, every stored entry with the old name is renamed,
            ' because the loop does not stop at the first match. The list row is then set to the
            ' new name.
            sNaamBefore = lblKoppelInspectiesDefNaam.Text
            ' Change inspectie
            If sInspecteurNaam.ToLower <> lblKoppelInspectiesDefNaam.Text.ToLower Then

                If liNrKoppelLiftInsp > 0 Then

                    Dim i As Integer
                    For i = 1 To liNrKoppelLiftInsp
                        If lsKoppelLiftInsp(i).Inspectie.ToLower.Trim = sNaamBefore.ToLower Then
                            lsKoppelLiftInsp(i).Inspectie = sInspecteurNaam
                        End If
                    Next i

                End If
                lstKoppelInspectieronde.Items(lstKoppelInspectieronde.SelectedIndex) = cmbKoppelInspInspecties.Items(cmbKoppelInspInspecties.SelectedIndex).ToString


            End If

            ' Each entry now carrying the chosen name gets a fresh Codering array. ReDim without
            ' Preserve drops the old coderingen, so the list contents fully replace them.
            If liNrKoppelLiftInsp > 0 Then
                Dim i As Integer
                For i = 1 To liNrKoppelLiftInsp
                    If lsKoppelLiftInsp(i).Inspectie.ToLower.Trim = sInspecteurNaam.ToLower Then
                        lsKoppelLiftInsp(i).NrCodering = lstKoppelInspCoderingen.Items.Count

                        ReDim lsKoppelLiftInsp(i).Codering(lsKoppelLiftInsp(i).NrCodering)

                        If lsKoppelLiftInsp(i).NrCodering > 0 Then
                            Dim j As Integer
                            For j = 1 To lsKoppelLiftInsp(i).NrCodering
                                lsKoppelLiftInsp(i).Codering(j) = lstKoppelInspCoderingen.Items(j - 1)
                            Next j
                        End If

                    End If
                Next i

            End If

        End If

        ' Closing through the quit handler restores the labels and hides the panel, the same way
        ' Cancel does.
        cmdKoppelInspQuit_Click(sender, e)


    End Sub

    ''' <summary>
    ''' Removes the selected inspectieronde from the list and blanks the name of the first matching
    ''' lsKoppelLiftInsp entry. The entry stays in the array and liNrKoppelLiftInsp is not lowered,
    ''' but an empty name no longer matches any non-empty name in this form's lookups. The
    ''' confirmation defaults to No.
    ''' </summary>
    Private Sub btnKoppelInspectierondeDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKoppelInspectierondeDel.Click
        Dim iInspNummer As Integer
        Dim sInspecteur As String

        iInspNummer = lstKoppelInspectieronde.SelectedIndex + 1

        If MessageBox.Show(TEKST(1741) & " '" & lstKoppelInspectieronde.Items(iInspNummer - 1) & "' " & TEKST(302), gsSoftwareNaam, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

        sInspecteur = lstKoppelInspectieronde.Items(iInspNummer - 1)

        If liNrKoppelLiftInsp > 0 Then

            Dim i As Integer
            For i = 1 To liNrKoppelLiftInsp
                ' Only the first match is blanked because of Exit For; other entries with the same
                ' name keep it.
                If lsKoppelLiftInsp(i).Inspectie.ToLower.Trim = sInspecteur.ToLower Then
                    lsKoppelLiftInsp(i).Inspectie = ""
                    Exit For
                End If
            Next i

        End If

        lstKoppelInspectieronde.Items.RemoveAt(iInspNummer - 1)

        If lstKoppelInspectieronde.Items.Count > 0 Then
            lstKoppelInspectieronde.SelectedIndex = 0
        End If

    End Sub

    Private Sub lblKleur6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblKleur6.Click


    End Sub

    Private Sub lblKleur7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblKleur7.Click

    End Sub

    Private Sub lblKleur5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblKleur5.Click


    End Sub

    Private Sub updNORRATECPlanningControleerFlag_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles updNORRATECPlanningControleerFlag.ValueChanged

    End Sub

    Private Sub chkTonenVoortgang1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTonenVoortgang1.CheckedChanged, chkObjectenOverrule.CheckedChanged, optUpdateGeenControleService.CheckedChanged

    End Sub

    ''' <summary>
    ''' Enables or disables the NORRATEC planning labels, inputs and inspectieronde list together,
    ''' following the check box state.
    ''' </summary>
    Private Sub chkNORRATECPlanningActief_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNORRATECPlanningActief.CheckedChanged

        ' Check status

        If chkNORRATECPlanningActief.Checked = True Then

            Label45.Enabled = True
            Label46.Enabled = True
            Label47.Enabled = True
            Label48.Enabled = True
            Label54.Enabled = True
            Label55.Enabled = True
            Label63.Enabled = True
            Label64.Enabled = True

            dtpVerwerkPlanning.Enabled = True
            updAantalDagenVerwerken.Enabled = True
            txtNorratecPlanningQuery.Enabled = True
            updNORRATECPlanningControleerFlag.Enabled = True


            lstKoppelInspectieronde.Enabled = True

            ' The error e-mail field also depends on chkEmailActief, so it is first disabled and
            ' then enabled only when e-mail is active.
            Label96.Enabled = False
            txtNorratecPlanningEmailFouten.Enabled = False
            If chkEmailActief.Checked = True Then
                Label96.Enabled = True
                txtNorratecPlanningEmailFouten.Enabled = True
            End If


            ' Instead of enabling all three inspectieronde buttons, their states are derived from
            ' the current list selection.
            lstKoppelInspectieronde_SelectedValueChanged(sender, e)

        Else
            Label45.Enabled = False
            Label46.Enabled = False
            Label47.Enabled = False
            Label48.Enabled = False
            Label54.Enabled = False
            Label55.Enabled = False
            Label63.Enabled = False
            Label64.Enabled = False

            dtpVerwerkPlanning.Enabled = False
            updAantalDagenVerwerken.Enabled = False
            txtNorratecPlanningQuery.Enabled = False
            updNORRATECPlanningControleerFlag.Enabled = False

            lstKoppelInspectieronde.Enabled = False

            ' When planning is off the buttons are disabled explicitly, since the list's own
            ' handler would enable Add again.
            btnKoppelInspectierondeAdd.Enabled = False
            btnKoppelInspectierondeChange.Enabled = False
            btnKoppelInspectierondeDel.Enabled = False

            Label96.Enabled = False
            txtNorratecPlanningEmailFouten.Enabled = False
        End If
    End Sub

    Private Sub txtInsp6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInsp6.TextChanged

    End Sub

    Private Sub updVerversenObjectenOverzicht_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles updVerversenObjectenOverzicht.ValueChanged

    End Sub

    Private Sub btnBrowseWijzigingbestanden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseWijzigingbestanden.Click

        ' Works like the LRS configuration folder browse, with its own prompt TEKST(357).
        txtDirWijzigingen.Text = SelectADirectory(txtDirWijzigingen.Text, TEKST(357))

    End Sub

    Private Sub txtConfigLRS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConfigLRS.TextChanged, txtDBSource.TextChanged, txtDbTable.TextChanged, txtPathCredo.TextChanged, txtMaxMb.TextChanged

    End Sub

    ''' <summary>
    ''' Hides the history file panel without changing the history arrays.
    ''' </summary>
    Private Sub btnPnlHistQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPnlHistQuit.Click
        ' Quit HIST program

        SetLabelsInspecteur(True)

        pnlHist.Visible = False

    End Sub

    ''' <summary>
    ''' Appends every file selected in lstPnlHist to one of two history arrays, chosen by the mode
    ''' label. "VANADD" targets gsHistDataNietVan and lstHistDataVan, and any other text targets
    ''' gsHistNietMeeBij and lstHistMeeBij.
    ''' </summary>
    Private Sub btnPanelHistOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPanelHistOK.Click
        ' Enter new HIST data in the data variables

        Dim i As Integer
        Dim sFileNaam As String

        ' With no selection the loop is skipped and the panel simply closes. Selected names are
        ' not compared with names already stored, so choosing one again adds a second entry.
        If lstPnlHist.SelectedItems.Count > 0 Then

            For i = 0 To lstPnlHist.SelectedItems.Count - 1

                sFileNaam = lstPnlHist.SelectedItems(i).ToString

                If lblHistDefModus.Text = "VANADD" Then   ' add historydate from


                    ' Each array is used from index 1 to its counter, so the counter is raised
                    ' first and the array grown with ReDim Preserve before the new slot is filled.
                    ' Example: with two entries, a third selected file goes to slot 3.
                    giNrHistDataNietVan = giNrHistDataNietVan + 1

                    ReDim Preserve gsHistDataNietVan(giNrHistDataNietVan)

                    gsHistDataNietVan(giNrHistDataNietVan).Naam = sFileNaam
                    ' The ID comes from the file name through GetIDFromISP and is stored next to
                    ' the name, once per selected file.
                    gsHistDataNietVan(giNrHistDataNietVan).ID = GetIDFromISP(sFileNaam)

                    ' Add in listbox from
                    lstHistDataVan.Items.Add(sFileNaam)

                Else   ' add historydate mee bij

                    giNrHistNietMeeBij = giNrHistNietMeeBij + 1

                    ReDim Preserve gsHistNietMeeBij(giNrHistNietMeeBij)

                    gsHistNietMeeBij(giNrHistNietMeeBij).Naam = sFileNaam
                    gsHistNietMeeBij(giNrHistNietMeeBij).ID = GetIDFromISP(sFileNaam)

                    ' Add in listbox mee bij
                    lstHistMeeBij.Items.Add(sFileNaam)

                End If

            Next

        End If

        ' Quits the form
        btnPnlHistQuit_Click(sender, e)

    End Sub


End Class
