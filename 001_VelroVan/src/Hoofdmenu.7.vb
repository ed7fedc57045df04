' Sends the selected asbestos files to the selected inspector, and updates controls on the lift
' list. For each selected entry, the send handler takes the full path from the shadow list at the
' same index. It rewrites the file through KEYWORD into a temporary file that ends with one "80|"
' line holding the source folder. It then copies that file, plus the files its records reference,
' into the inspector's send folder. Finally it adds a coloured history line on the inspector's tab
' and saves history once after the loop.
Imports System.IO

Partial Public Class Hoofdmenu
    Inherits System.Windows.Forms.Form

    Private Sub btnSendAsbest_Click(sender As System.Object, e As System.EventArgs) Handles btnSendAsbest.Click

        Dim lsTemp As String, lfCnt As Integer, lsAsbestInspector As String, lsFileAsbest As String, lsFilePathAsbest As String
        Dim liResultChangeColor As Integer, liCnt As Integer, liCnt2 As Integer
        Dim lbFout As Boolean

        ' At least one file must be selected; -1 means nothing is selected.
        If ListBoxAsbestBestanden.SelectedIndex = -1 Then
            MessageBox.Show(TEKST(222), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'Controleer op inspecteur
        Dim lsInspecteur As String = ""
        ' Errors are suppressed here so that a missing selected node leaves lsInspecteur empty
        ' instead of throwing, and the check below reports it.
        On Error Resume Next
        lsInspecteur = ListViewAsbestInspecteurs.SelectedNode.ToString.Trim
        On Error GoTo 0
        If lsInspecteur = "" Then
            MessageBox.Show(TEKST(223), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        lsAsbestInspector = ListViewAsbestInspecteurs.SelectedNode.Text.Trim


        ' The send folder is built as gsDirDataSend, then the inspector's node text, then
        ' gsNameAsbest, each followed by a backslash, so file names can be appended directly.
        Dim lsDirData As String = gsDirDataSend & lsAsbestInspector & "\" & gsNameAsbest & "\"
        ' This stays -1 unless a history line is coloured, in which case it holds that
        ' gsInspectorInfo index for the single SaveHistory call after the loop.
        liResultChangeColor = -1

        For lfCnt = 1 To ListBoxAsbestBestanden.SelectedIndices.Count
            ' The visible list shows entries, but the full path is read from
            ' ListBoxAsbextBestandenShadow at the same index, so both lists must stay in the same
            ' order.
            lsFileAsbest = Trim(ListBoxAsbextBestandenShadow.Items(ListBoxAsbestBestanden.SelectedIndices(lfCnt - 1)).ToString)
            ' This splits at the last separator. For example, "C:\a\b\x.as2" gives the folder
            ' "C:\a\b\" (with its trailing separator) and the name "x.as2".
            lsFilePathAsbest = lsFileAsbest.Substring(0, lsFileAsbest.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
            lsFileAsbest = lsFileAsbest.Substring(lsFileAsbest.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
            lbFout = False
            ' From here, any error jumps to ERROR_ARABAS, which sets lbFout and resumes at the
            ' next statement. A failed step therefore skips the later steps guarded by lbFout, and
            ' the loop still continues with the next file.
            On Error GoTo ERROR_ARABAS
            Dim lsFileTemp As String = gsDirDataAsbest & "TEMP.AS2"

            ' Any leftover temp file is removed first, because FileMode.CreateNew below fails if
            ' the file already exists.
            File.Delete(lsFileTemp)
            Dim srcFile As New StreamReader(lsFilePathAsbest & lsFileAsbest, System.Text.Encoding.Default)
            Dim lsReadTemp As String = srcFile.ReadToEnd()
            Dim liaReadTemp() As String = Split(lsReadTemp, vbCrLf)
            srcFile.Close()
            If liaReadTemp.Length > 0 AndAlso Not lbFout Then

                ' write the file names
                Dim fs1 As New FileStream(lsFileTemp, FileMode.CreateNew, FileAccess.Write)
                Dim sw As New StreamWriter(fs1, System.Text.Encoding.Default)
                For liCnt = 1 To liaReadTemp.Length
                    If liaReadTemp(liCnt - 1) <> "" Then
                        ' Blank KEYWORD results and existing "80|" records are dropped, so the
                        ' output file carries only the single "80|" line appended after the loop.
                        lsTemp = KEYWORD("ARABAS", liaReadTemp(liCnt - 1), 2)
                        If lsTemp.Trim <> "" Then
                            If lsTemp.StartsWith("80|") Then
                            Else
                                sw.WriteLine(lsTemp)
                            End If
                        End If
                    End If
                Next
                ' The last record stores the source folder between pipes.
                sw.WriteLine("80|" & lsFilePathAsbest & "|")

                sw.Close()
                fs1.Close()

                ' copy file naar info dir  
                If File.Exists(lsFileTemp) AndAlso Not lbFout Then
                    ' Overwrite is allowed, so sending the same file again replaces the earlier
                    ' copy in the send folder.
                    File.Copy(lsFileTemp, lsDirData & lsFileAsbest, True)
                    File.Delete(lsFileTemp)

                    ' This finds the first inspector entry whose Nickname equals the selected node
                    ' text; the Exit For below stops after that match.
                    For liNrInspectorInfo = 1 To giNrInspectorInfo
                        If gsInspectorInfo(liNrInspectorInfo).Nickname = lsAsbestInspector AndAlso Not lbFout Then
                            ' Takes the name up to the last dot, for example "x.as2" gives "x".
                            Dim lsRegelInspectorName As String = Strings.Mid(lsFileAsbest, 1, InStrRev(lsFileAsbest, ".") - 1)
                            Dim liTabNr As Int32 = gsInspectorInfo(liNrInspectorInfo).Tab
                            Dim lTabTemp As New TabPage
                            lTabTemp = TabControl1.TabPages(liTabNr)
                            Dim lsRegel As String = Date.Now.ToString("dd-MM-yyyy HH:mm:ss") & " (Asbest): " & lsRegelInspectorName & " (" & lsFileAsbest & ")"
                            ' This reaches the tab's history ListView through a fixed nesting of
                            ' child controls, so changing that tab's layout breaks this lookup.
                            Dim lvTemp As ListView = lTabTemp.Controls(0).Controls("SplitContainer1").Controls(0).Controls(0).Controls(0)
                            lvTemp.Items.Add(lsRegel)
                            lvTemp.Refresh()

                            ' The list is scanned for the line just added, and only the first item
                            ' with equal text gets gcKleurenHistory(1).
                            For liCnt2 = 1 To lvTemp.Items.Count
                                If lvTemp.Items(liCnt2 - 1).Text = lsRegel Then
                                    lvTemp.Items(liCnt2 - 1).ForeColor = gcKleurenHistory(1)
                                    liResultChangeColor = liNrInspectorInfo
                                    Exit For
                                End If
                            Next
                            Exit For
                        End If
                    Next
                End If ' file.exists(...)

                ' This second pass reads the original lines rather than the KEYWORD output, and
                ' copies the files each record type names from the source folder to the send
                ' folder.
                For liCnt = 1 To liaReadTemp.Length
                    If liaReadTemp(liCnt - 1).StartsWith("10|") Then
                        ' Unlike the other record types, this copy has no existence check, so a
                        ' missing file raises an error handled by ERROR_ARABAS.
                        File.Copy(lsFilePathAsbest & GetField(liaReadTemp(liCnt - 1), 3), lsDirData & GetField(liaReadTemp(liCnt - 1), 3), True)
                    End If

                    If liaReadTemp(liCnt - 1).StartsWith("11|") Then
                        ' Analyse report
                        Dim lsFileAnalyse As String = GetField(liaReadTemp(liCnt - 1), 5)
                        If lsFileAnalyse <> "" Then
                            If File.Exists(lsFilePathAsbest & lsFileAnalyse) Then
                                File.Copy(lsFilePathAsbest & lsFileAnalyse, lsDirData & lsFileAnalyse, True)
                            End If
                        End If
                    End If

                    If liaReadTemp(liCnt - 1).StartsWith("12|") Then
                        ' Sample report
                        Dim lsFileSample As String = GetField(liaReadTemp(liCnt - 1), 4)
                        If lsFileSample <> "" Then
                            If File.Exists(lsFilePathAsbest & lsFileSample) Then
                                File.Copy(lsFilePathAsbest & lsFileSample, lsDirData & lsFileSample, True)
                            End If
                        End If
                    End If
                    If liaReadTemp(liCnt - 1).StartsWith("18|") Then
                        ' besluitenlijst report inspecteur
                        Dim lsFileBesluit As String = GetField(liaReadTemp(liCnt - 1), 3)
                        If lsFileBesluit <> "" Then
                            If File.Exists(lsFilePathAsbest & lsFileBesluit) Then
                                File.Copy(lsFilePathAsbest & lsFileBesluit, lsDirData & lsFileBesluit, True)
                            End If
                        End If
                    End If

                    If liaReadTemp(liCnt - 1).StartsWith("19|") Then
                        ' besluitenlijst report asbestdeskundige
                        Dim lsFileBesluit As String = GetField(liaReadTemp(liCnt - 1), 3)
                        If lsFileBesluit <> "" Then
                            If File.Exists(lsFilePathAsbest & lsFileBesluit) Then
                                File.Copy(lsFilePathAsbest & lsFileBesluit, lsDirData & lsFileBesluit, True)
                            End If
                        End If
                    End If

                    If liaReadTemp(liCnt - 1).StartsWith("54|") Then
                        Dim lsFileJPG As String = GetField(liaReadTemp(liCnt - 1), 3)
                        If lsFileJPG <> "" Then
                            If File.Exists(lsFilePathAsbest & lsFileJPG) Then
                                File.Copy(lsFilePathAsbest & lsFileJPG, lsDirData & lsFileJPG, True)
                            End If
                        End If
                    End If

                Next
            End If ' liaReadTemp.length > 0

            ' This drops the last four characters, for example "x.as2" becomes "x", and the status
            ' text then appends ".asb".
            lsFileAsbest = lsFileAsbest.Substring(0, lsFileAsbest.Length - 4)
            If gsShowInVoortgangToegewezen = "1" Then
                frmHoofdmenu.StatusText(TEKST(1795) & " " & lsAsbestInspector & ", " & lsFileAsbest & ".asb", True, True)
            End If
        Next
        ' Only an index above zero triggers a save; -1 means no history line was coloured.
        If liResultChangeColor > 0 Then
            SaveHistory(liResultChangeColor)
        End If

        ' The selection state is reset afterwards so the next send needs a fresh choice of
        ' inspector and files.
        ListViewAsbestInspecteurs_BeforeSelect(sender, Nothing)
        SelectedNodeAsbest = Nothing


        ListViewAsbestInspecteurs.SelectedNode = Nothing
        ListBoxAsbestBestanden.SelectedIndex = -1
        Cursor.Current = Cursors.Default
        ' This exit keeps normal flow from falling into the error label below.
        Exit Sub

ERROR_ARABAS:
        ' The flag is checked before writing, before copying and before logging, and it is reset
        ' for each file.
        lbFout = True
        Resume Next
    End Sub

    Private Sub ListBoxLiften_Click(sender As System.Object, e As System.EventArgs) Handles ListBoxLiften.Click
        ' Clicking the lift list clears lsRemember.
        lsRemember = ""
    End Sub

    Private Sub ListBoxLiften_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ListBoxLiften.KeyDown
    End Sub

    Private Sub ListBoxLiften_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ListBoxLiften.KeyPress
    End Sub

    Private Sub ListBoxLiften_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListBoxLiften.SelectedIndexChanged
        ' Only in Credo mode does the selection count matter: exactly one selected lift enables
        ' the preprocessing menu item and button, and any other count disables them.
        If gsModusCredo = "1" Then
            If ListBoxLiften.SelectedItems.Count = 1 Then
                mnObjectCredoVoorbewerken.Enabled = True
                btnCredoVoorbewerken.Enabled = True
            Else
                mnObjectCredoVoorbewerken.Enabled = False
                btnCredoVoorbewerken.Enabled = False
            End If
        End If
    End Sub

End Class
