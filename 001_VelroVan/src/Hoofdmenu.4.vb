' Handles status reports about files sent to and received from inspectors, and lays out the main
' window. In communication or service mode, the two status handlers only write a one-line,
' pipe-separated SEND or RECEIVE record to a numbered .ST file. In interactive mode, they find the
' inspector by nickname and work on the two history ListViews on that inspector's tab. They
' recolour or add entries there, then call SaveHistory followed by LoadHistory. Both handlers, and
' the resize handler, reach those lists through one fixed control path under "SplitContainer1".
' The menu handlers close the program, show the about box, or show the config dialog and reload
' items afterwards when flagged.
Imports VelroVan.Algemeen
Imports System.Data.SqlClient
Imports System.Net.Sockets
Imports System.ComponentModel
Partial Public Class Hoofdmenu
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

#End Region

	''' <summary>
	''' Records that a file went to an inspector. In communication or service mode it only writes a
	''' SEND status file. Otherwise it may reload history for the matching PPC client and, in BON
	''' mode, append a line. It then colours the first history entry naming lsFile with
	''' gcKleurenHistory(2), and saves and reloads history only when such an entry was found.
	''' </summary>
	Public Sub VerwerkVerzondenStatusInspecteur(ByVal lsInspecteur As String, ByVal lsFile As String, ByVal lsSoftwaretype As String, ByVal lsBijzModus As String)

		' Either mode skips the screen entirely, and an empty gsDirStatusTussenbestand means the
		' status is not recorded at all.
		If gbCommModus Or gbStartFromService Then
			If gsDirStatusTussenbestand <> "" Then
				' giTelStatusTussenbestand is shared with the receive handler: once above 100 it
				' drops to 0 and is then incremented, so suffixes run 1 through 101 and separate
				' files written within the same second.
				If giTelStatusTussenbestand > 100 Then
					giTelStatusTussenbestand = 0
				End If
				giTelStatusTussenbestand = giTelStatusTussenbestand + 1

				' The directory is concatenated directly with the name, so it must end with a path
				' separator; the name looks like "yyyyMMddHHmmss_7.ST". CreateNew throws an
				' IOException instead of overwriting an existing file of that name.
				Dim out As System.IO.FileStream = New System.IO.FileStream(gsDirStatusTussenbestand & Format(DateTime.Now, "yyyyMMddHHmmss") & "_" & giTelStatusTussenbestand.ToString & ".ST", System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)
				Dim outstream As System.IO.StreamWriter = New System.IO.StreamWriter(out) With {.NewLine = vbCrLf}
				' Record layout is SEND|inspector|file|softwaretype|bijzmodus| with a trailing
				' pipe, written as a single CRLF-terminated line.
				Dim sMsg As String = "SEND|" & lsInspecteur & "|" & lsFile & "|" & lsSoftwaretype & "|" & lsBijzModus & "|"
				outstream.WriteLine(sMsg)
				outstream.Close()
				out.Close()

			End If

		Else

			' The inspector table is 1-based up to giNrInspectorInfo; nicknames are compared
			' trimmed and case-insensitively, and only the first match is processed because of the
			' Exit For at the end.
			For gerInsp As Integer = 1 To giNrInspectorInfo
				If gsInspectorInfo(gerInsp).Nickname.Trim.ToLower = lsInspecteur.Trim.ToLower Then
					'je hebt hem:

					If gbPlanningModus = False Then
						'eerst weer opnieuw instellen voor de next batch
						Dim entry As DictionaryEntry
						' gevJa records a real match, because PPCClient still holds the last entry
						' visited when no nickname matches.
						Dim gevJa As Boolean = False
						Dim PPCClient As PPC_Client = Nothing
						For Each entry In PPCClients
							PPCClient = entry.Value
							'eerst kijken of het de goeie is: zoniet dan geen enabling:
							If PPCClient.NickName.ToUpper.Trim = lsInspecteur.ToUpper.Trim Then
								gevJa = True
								Exit For
							End If
						Next
						If gevJa Then
							' Only when the client's GedaanTestNieuwKlaarzetten is non-empty is
							' history reloaded, after which an empty string is passed to
							' GedaanTestNieuwKlaarzetten.
							If PPCClient.GedaanTestNieuwKlaarzetten <> "" Then
								LoadHistory(gerInsp)
								PPCClient.GedaanTestNieuwKlaarzetten("")
							End If
						End If
					End If
					Dim gevFile As Boolean = False


					'nu de status bewerken en inloggen in history scherm bij de juiste inspecteur
					Dim iTabLoc As Integer = gsInspectorInfo(gerInsp).Tab
                    Dim _tabPage As New TabPage
                    _tabPage = frmHoofdmenu.TabControl1.TabPages.Item(iTabLoc)
                    ' The first list lives in Panel1 (Controls(0)) of "SplitContainer1" inside the
                    ' tab's first control, two levels further down; the cast depends on exactly
                    ' this nesting.
                    Dim lsView As ListView = CType(_tabPage.Controls(0).Controls.Item("SplitContainer1").Controls(0).Controls(0).Controls(0), ListView)


                    ' In BON mode a line is added before searching. For example, lsFile "PC-00001
                    ' LRS.isp" gives "... (Pocket LRS): PC-00001 LRS (PC-00001 LRS.isp)".
                    If lsBijzModus.ToUpper = "BON" Then
                        Dim loctimenow As DateTime = DateTime.Now
                        ' InStrRev finds the last dot, so only the final extension is removed;
                        ' lsFile is expected to contain a dot.
                        Dim naam As String = Microsoft.VisualBasic.Mid(lsFile, 1, InStrRev(lsFile, ".") - 1)
                        Dim astring As String = loctimenow.ToString("dd-MM-yyyy HH:mm:ss") & " (Pocket LRS): " & naam & " (" & naam & ".isp)"
                        lsView.Items.Add(astring)
                        lsView.Refresh()
                    End If

                    ' Scans from the top for the first entry ending in "(file)",
                    ' case-insensitively, so an older line for the same file is coloured before a
                    ' just-added one.
                    If lsView.Items.Count > 0 Then
                        Dim iSubcount As Integer = lsView.Items.Count
                        For s As Integer = 1 To iSubcount
                            Dim subitem As String = lsView.Items.Item(s - 1).Text
                            If subitem.ToLower.EndsWith("(" & lsFile.ToLower.Trim & ")") Then
                                lsView.Items.Item(s - 1).ForeColor = gcKleurenHistory(2)
                                gevFile = True
                                Exit For
                            End If
                        Next

                    End If

                    ' Save then load, so the on-screen lists are rebuilt from the saved history.
                    If gevFile Then
                        SaveHistory(gerInsp)
                        LoadHistory(gerInsp)
                    End If

                    Exit For

                End If
            Next
		End If


	End Sub

	''' <summary>
	''' Records that a file came back from an inspector. In communication or service mode it writes
	''' a RECEIVE status file. Otherwise it marks the matching entry in the first list with
	''' gcKleurenHistory(3), appends a line to the second list, and saves and reloads history.
	''' </summary>
	Public Sub VerwerkOntvangenStatusInspecteur(ByVal lsInspecteur As String, ByVal lsFile As String, ByVal lsSoftwaretype As String, ByVal lsFileTotaal As String)
		ToLog("VerwerkontvangenStatusInspecteur")
		' Same file mechanism and shared counter as the send handler, with the full received path
		' as the fifth field.
		If gbCommModus Or gbStartFromService Then
			If gsDirStatusTussenbestand <> "" Then
				If giTelStatusTussenbestand > 100 Then
					giTelStatusTussenbestand = 0
				End If
				giTelStatusTussenbestand = giTelStatusTussenbestand + 1

				Dim out As System.IO.FileStream = New System.IO.FileStream(gsDirStatusTussenbestand & Format(DateTime.Now, "yyyyMMddHHmmss") & "_" & giTelStatusTussenbestand.ToString & ".ST", System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)
				Dim outstream As System.IO.StreamWriter = New System.IO.StreamWriter(out) With {.NewLine = vbCrLf}
				Dim sMsg As String = "RECEIVE|" & lsInspecteur & "|" & lsFile & "|" & lsSoftwaretype & "|" & lsFileTotaal & "|"
				outstream.WriteLine(sMsg)
				outstream.Close()
				out.Close()

			End If

		Else

			For gerInsp As Integer = 1 To giNrInspectorInfo
				If gsInspectorInfo(gerInsp).Nickname.Trim.ToLower = lsInspecteur.Trim.ToLower Then
					Dim gevfile As Boolean = False
					'nu de status bewerken en inloggen in history scherm bij de juiste inspecteur
					Dim iTabLoc As Integer = gsInspectorInfo(gerInsp).Tab
                    Dim _tabPage As New TabPage
                    _tabPage = frmHoofdmenu.TabControl1.TabPages.Item(iTabLoc)
                    Dim lsView As ListView = CType(_tabPage.Controls(0).Controls.Item("SplitContainer1").Controls(0).Controls(0).Controls(0), ListView)
                    'eerst al binnengekomen bestanden:
                    Dim gevBinnen As Boolean = False

                    ' First pass: the first entry ending in "(file)" whose colour is not
                    ' gcKleurenHistory(6) gets colour 3. Entries already in colour 6 are skipped
                    ' by both passes.
                    If lsView.Items.Count > 0 Then
                        Dim iSubcount As Integer = lsView.Items.Count
                        For s As Integer = 1 To iSubcount
                            Dim subitem As String = lsView.Items.Item(s - 1).Text
                            If subitem.ToLower.EndsWith("(" & lsFile.ToLower.Trim & ")") And lsView.Items.Item(s - 1).ForeColor <> gcKleurenHistory(6) Then
                                lsView.Items.Item(s - 1).ForeColor = gcKleurenHistory(3)
                                gevBinnen = True
                                gevfile = True
                                Exit For
                            End If
                        Next

                        ' Fallback pass: matches on the displayed name plus an extension chosen by
                        ' software type. For "... (Pocket LRS): 111-123-123 (PC-00001 LRS.isp)",
                        ' the text before the last "(" is cut after "):" and trimmed to
                        ' "111-123-123", which for LRS becomes "111-123-123.ISP".
                        If gevBinnen = False Then

                            Dim iSubcount2 As Integer = lsView.Items.Count
                            For s As Integer = 1 To iSubcount2
                                Dim subitem As String = lsView.Items.Item(s - 1).Text
                                If InStrRev(subitem, "(") > 0 Then
                                    subitem = Microsoft.VisualBasic.Mid(subitem, InStrRev(subitem, "(") + 1)
                                    subitem = Microsoft.VisualBasic.Mid(subitem, 1, Len(subitem) - 1)
                                    Dim lsFileAl As String = lsView.Items.Item(s - 1).Text
                                    lsFileAl = Microsoft.VisualBasic.Mid(lsFileAl, 1, InStrRev(lsFileAl, "(") - 1)
                                    lsFileAl = Microsoft.VisualBasic.Mid(lsFileAl, InStrRev(lsFileAl, "):") + 2).Trim

                                    ' The extension is appended only when the upper-cased software
                                    ' type equals one of the gsName values; otherwise the bare
                                    ' name is compared with lsFile.
                                    Select Case lsSoftwaretype.ToUpper
                                        Case gsNameBST
                                            lsFileAl = lsFileAl.Trim + ".BST"
                                        Case gsNameLRS
                                            lsFileAl = lsFileAl.Trim + ".ISP"
                                        Case gsNameAsbest, gsNameAsbestEindcontrole
                                            lsFileAl = lsFileAl.Trim + ".ASB"
                                    End Select

                                    ' lsFile is only upper-cased, not trimmed, while the built
                                    ' name is trimmed on both sides.
                                    If lsFileAl.Trim.ToUpper = lsFile.ToUpper And lsView.Items.Item(s - 1).ForeColor <> gcKleurenHistory(6) Then
                                        lsView.Items.Item(s - 1).ForeColor = gcKleurenHistory(3)
                                        gevBinnen = True
                                        gevfile = True
                                        Exit For
                                    End If

                                End If
                            Next

                        End If
                    End If 'einde lsview available

                    'en nu verzonden items
                    Dim lsView2 As ListView = CType(_tabPage.Controls(0).Controls.Item("SplitContainer1").Controls(1).Controls(0).Controls(0), ListView)

                    ' "26-10-2011 09:14:25 (BST): CEP123456 (rivm.bst)

                    Dim aNow As DateTime = DateTime.Now
                    ' Each received file adds a line to the second list: timestamp, a type label,
                    ' a project name (arbo) and the file name in parentheses, as in the example
                    ' above.
                    Dim sResString As String = aNow.ToString("dd-MM-yyyy HH:mm:ss")
                    Dim arbo AS String = ""
                    Select case lsSoftwaretype.ToUpper
                    Case GsNameBST
                        'eerst even het projectnummer achterhalen
                        sResString = sResString & " (" & "BST" & "): "
                        Dim trans_file_read As New System.IO.StreamReader(lsFileTotaal)
                        Dim sBSTRead() As String = Split(trans_file_read.ReadToEnd, vbCrLf)
                        trans_file_read.Close()
                        If sBSTRead.Length > 0 Then
                            Dim iCount As Integer = sBSTRead.Length
                            For t As Integer = 1 To iCount
                                If sBSTRead(t - 1).ToLower = "projectcode" Then
                                    arbo = sBSTRead(t - 1 + 16)
                                    If arbo <> "" Then
                                        Exit For
                                    End If

                                End If
                            Next
                        End If


                    Case GsNameLRS
                        sResString = sResString & " (" & "Pocket LRS" & "): "
                        '26-10-2011 09:07:42 (Pocket LRS): 111-123-123 (PC-00001 LRS.isp)
                        arbo = lsFileTotaal
                        ' Takes the file name after the last backslash and drops its last four
                        ' characters: "\In\111-123-123.isp" becomes "111-123-123".
                        arbo = Microsoft.VisualBasic.Mid(arbo, InStrRev(arbo, "\") + 1)
                        arbo = Microsoft.VisualBasic.Mid(arbo, 1, Len(arbo) - 4)

                    Case GsNameAsbest
                        sResString = sResString & " (" & "Asbest" & "): "
                        ' For both asbestos types, the name is lsFile before its last dot.
                        arbo = Microsoft.VisualBasic.Mid(lsFile, 1, InStrRev(lsFile, ".") - 1)

                    Case gsNameAsbestEindcontrole
                        sResString = sResString & " (" & "Asbest Eindcontrole" & "): "
                        arbo = Microsoft.VisualBasic.Mid(lsFile, 1, InStrRev(lsFile, ".") - 1)

                End Select

                ' When no project name was found (or the type matched no case), the name falls
                ' back to lsFile without its extension, e.g. "CEP123456 (CEP123456.bst)".
                If arbo <> "" Then
                    sResString = sResString & arbo & " (" & lsFile & ")"
                Else
                    sResString = sResString & Microsoft.VisualBasic.Mid(lsFile, 1, InStrRev(lsFile, ".") - 1) & " (" & lsFile & ")"
                End If

                lsView2.Items.Add(sResString)
                lsView2.Refresh()

                ' The line was just added, so this search always finds an entry equal to
                ' sResString (an identical earlier line would be hit first); gevfile therefore
                ' ends True and history is saved. BST and asbestos get colour 5, LRS colour 4, and
                ' an unmatched type keeps the default colour.
                If lsView2.Items.Count > 0 Then
                    Dim i2Subcount As Integer = lsView2.Items.Count
                    For s2 As Integer = 1 To i2Subcount
                        Dim subitem2 As String = lsView2.Items.Item(s2 - 1).Text
                        If subitem2.ToUpper = sResString.ToUpper Then

                            Select Case lsSoftwaretype.ToUpper
                                Case GsNameBST
                                    lsView2.Items.Item(s2 - 1).ForeColor = gcKleurenHistory(5)
                                Case GsNameLRS
                                    lsView2.Items.Item(s2 - 1).ForeColor = gcKleurenHistory(4)
                                Case GsNameAsbest, gsNameAsbestEindcontrole
                                    lsView2.Items.Item(s2 - 1).ForeColor = gcKleurenHistory(5)
                            End Select

                            gevfile = True
                            Exit For
                        End If
                    Next
                End If

                If gevfile = True Then
                    SaveHistory(gerInsp)
                    LoadHistory(gerInsp)
                End If

                ' Stops after the first inspector whose nickname matched.
                Exit For
            End If
        Next
    End If


	End Sub



#Region "Subs bij eventhandlers"


    Private Sub mnExit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnExit1.Click
        ' Exit menu item passes 0 to CloseProgram.
        Call CloseProgram(0)
    End Sub

    Private Sub mnConfigWijzig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnConfigWijzig.Click

        ' Cleared before the modal dialog, so items are reloaded only if gbLoadDbItems is True
        ' again once the dialog closes.
        gbLoadDbItems = False

        frmConfig.ShowDialog()

        ' gbNietReageren is reset only after the dialog returns.
        gbNietReageren = False

        If gbLoadDbItems = True Then
            ' gsModusCredo "1" reloads from Credo; any other value reloads database items.
            If gsModusCredo = "1" Then
                Call LoadCredoItems()
            Else
                Call LoadDbItems()
            End If
        End If
    End Sub

    Private Sub mnInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnInfo.Click
        ' Shown modally, blocking the main form until closed.
        frmAbout.ShowDialog()
    End Sub

#End Region


    ''' <summary>
    ''' Recomputes all layout from the form size on every resize; each tab is sized only when its
    ''' mode value is not "0".
    ''' </summary>
    Sub Hoofdmenu_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

		GroupBoxHistory.Top = 47
        GroupBoxHistory.Width = Me.Width - 30
        GroupBoxHistory.Height = 122

		' The tab control takes the area below the history group box (top 47, height 122), leaving
		' 210 pixels of height and 12 of width.
		TabControl1.Height = (Me.Height) - 210
		TabControl1.Width = (Me.Width) - 12
		TabControl1.Left = 3

        If gsModusPOCKETLRS <> "0" Then
            TabPocketLRS.Width = (TabControl1.Width) - 8
            TabPocketLRS.Height = (TabControl1.Height) - 33
            If gsModusDatabase = "1" Or gsModusCredo = "1" Then
                'eerst kijken welke width ik nodig heb voor de groupboxes
                GroupBoxInspectors.Width = CInt((Me.Width - 47) / 770 * 150)
                GroupBoxInspectors.Height = (Me.Height) - 255
                GroupBoxInspectors.Top = 6
                GroupBoxInspectors.Left = 6
                ListViewInspecteurs.Width = GroupBoxInspectors.Width - 6
                ListViewInspecteurs.Height = GroupBoxInspectors.Height - 17

                GroupBoxInspectie.Width = CInt((Me.Width - 47) / 770 * 180)
                GroupBoxInspectie.Height = (Me.Height) - 255
                GroupBoxInspectie.Top = 6
                GroupBoxInspectie.Left = GroupBoxInspectors.Left + GroupBoxInspectors.Width + 6
                ListBoxInspectieronden.Width = GroupBoxInspectie.Width - 3

                GroupBoxTarget.Width = CInt((Me.Width - 47) / 770 * 440)
                ' The target box is 40 pixels shorter than its neighbours, leaving room for
                ' chkAlleenDefinities placed 3 pixels under ListBoxLiften.
                GroupBoxTarget.Height = (Me.Height) - 295
                GroupBoxTarget.Left = GroupBoxInspectie.Left + GroupBoxInspectie.Width + 6
                GroupBoxTarget.Top = 6
                ListBoxLiften.Width = GroupBoxTarget.Width - 6
                ListBoxLiften.Height = GroupBoxTarget.Height - 40
                chkAlleenDefinities.Top = ListBoxLiften.Top + ListBoxLiften.Height + 3
            Else
                'eerst kijken welke width ik nodig heb voor de groupboxes
                GroupBoxInspectors.Width = CInt((Me.Width - 47) / 770 * 150)
                GroupBoxInspectors.Height = (Me.Height) - 255
                GroupBoxInspectors.Top = 6
                GroupBoxInspectors.Left = 6
                ListViewInspecteurs.Width = GroupBoxInspectors.Width - 6

                GroupBoxInspectie.Width = CInt((Me.Width - 47) / 770 * 620)
                GroupBoxInspectie.Height = (Me.Height) - 295
                GroupBoxInspectie.Left = GroupBoxInspectors.Left + GroupBoxInspectors.Width + 6
                GroupBoxInspectie.Top = 6
                ListBoxInspectieronden.Width = GroupBoxInspectie.Width - 6

            End If

            ' The send button is fixed at 124 wide and anchored 133 pixels from the tab's right
            ' edge and 39 from its bottom.
            btnSend.Width = 124
            If btnSend.Width > 124 Then
                btnSend.Width = 124
            End If
            btnSend.Left = TabPocketLRS.Width - 133
            btnSend.Top = TabPocketLRS.Height - 39

            ' New Credo buttons
            btnCredoVoorbewerken.Width = btnSend.Width
            ' Credo buttons line up leftwards from the send button, each one button width plus a
            ' 10-pixel gap further left.
            btnCredoVoorbewerken.Left = btnSend.Left - btnSend.Width - 10
            btnCredoVoorbewerken.Top = btnSend.Top

            btnCredoCREAanmaken.Width = btnSend.Width
            btnCredoCREAanmaken.Left = btnCredoVoorbewerken.Left - btnCredoVoorbewerken.Width - 10
            btnCredoCREAanmaken.Top = btnSend.Top

        End If

        If gsModusBSTCEPLUS <> "0" Then
            TabBST.Width = (TabControl1.Width) - 8
            TabBST.Height = (TabControl1.Height) - 33
            ' The BST tab uses the same two-column 150/620 layout and button anchoring as the
            ' Pocket LRS tab.
            GroupBoxBSTInspectors.Width = CInt((Me.Width - 47) / 770 * 150)
            GroupBoxBSTInspectors.Height = (Me.Height) - 255
            GroupBoxBSTInspectors.Left = 6
            GroupBoxBSTInspectors.Top = 6
            ListViewBSTVeldwerkers.Width = GroupBoxBSTInspectors.Width - 6

            GroupBoxBST.Width = CInt((Me.Width - 47) / 770 * 620)
            GroupBoxBST.Height = (Me.Height) - 295
            GroupBoxBST.Top = 6
            GroupBoxBST.Left = GroupBoxBSTInspectors.Left + GroupBoxBSTInspectors.Width + 6
            ListBoxBSTBestanden.Width = GroupBoxBST.Width - 6

            btnSendBST.Width = 124
            If btnSendBST.Width > 124 Then
                btnSendBST.Width = 124
            End If
            btnSendBST.Left = TabBST.Width - 133
            btnSendBST.Top = TabBST.Height - 39
        End If

        If gsModusASBEST <> "0" Then
            TabAsbest.Width = (TabControl1.Width) - 8
            TabAsbest.Height = (TabControl1.Height) - 33
            ' The asbestos tab repeats the BST layout with its own controls.
            GroupBoxAsbestInspecteurs.Width = CInt((Me.Width - 47) / 770 * 150)
            GroupBoxAsbestInspecteurs.Height = (Me.Height) - 255
            GroupBoxAsbestInspecteurs.Left = 6
            GroupBoxAsbestInspecteurs.Top = 6
            ListViewAsbestInspecteurs.Width = GroupBoxAsbestInspecteurs.Width - 6

            GroupBoxAsbest.Width = CInt((Me.Width - 47) / 770 * 620)
            GroupBoxAsbest.Height = (Me.Height) - 295
            GroupBoxAsbest.Top = 6
            GroupBoxAsbest.Left = GroupBoxAsbestInspecteurs.Left + GroupBoxAsbestInspecteurs.Width + 6
            ListBoxAsbestBestanden.Width = GroupBoxAsbest.Width - 6

            btnSendAsbest.Width = 124
            If btnSendAsbest.Width > 124 Then
                btnSendAsbest.Width = 124
            End If
            btnSendAsbest.Left = TabAsbest.Width - 133
            btnSendAsbest.Top = TabAsbest.Height - 39
        End If

        ToLog("Hoofdmenu_Resize gbLoadInspecteursDone=" & gbLoadInspecteursDone)

		' Per-inspector tabs exist only after inspectors are loaded, so this part runs only once
		' gbLoadInspecteursDone is set.
		If gbLoadInspecteursDone Then
            'resize ook de listviews voor aantallen items
            For i As Integer = 1 To giNrInspectorInfo
                Dim itabLoc As Integer = gsInspectorInfo(i).Tab
                Dim _tabPage As New TabPage
                _tabPage = TabControl1.TabPages.Item(itabLoc)
                Dim gbGroupBoxAantal As New Control
                gbGroupBoxAantal = _tabPage.Controls(0).Controls.Item("GroupBoxGegevens")
                gbGroupBoxAantal.Left = 6
                ' (Width - 32) / 770 * 770 is simply Width - 32 up to rounding.
                gbGroupBoxAantal.Width = CInt((Me.Width - 32) / 770 * 770)

                Dim lvInsp As New Control
                lvInsp = _tabPage.Controls(0).Controls.Item("SplitContainer1")
                lvInsp.Left = 6
                lvInsp.Width = CInt((Me.Width - 32) / 770 * 770)
                lvInsp.Height = (TabControl1.Height - 80)
                Dim lsView As ListView = CType(_tabPage.Controls(0).Controls.Item("SplitContainer1").Controls(0).Controls(0).Controls(0), ListView)
                Dim lsView2 As ListView = CType(_tabPage.Controls(0).Controls.Item("SplitContainer1").Controls(1).Controls(0).Controls(0), ListView)
                ' Both history lists get tiles 28 pixels narrower than the split container and 15
                ' high, one text line per tile.
                lsView.TileSize = New Size(lvInsp.Width - 12 - 12 - 4, 15)
                lsView2.TileSize = New Size(lvInsp.Width - 12 - 12 - 4, 15)
            Next
        End If

    End Sub


End Class
