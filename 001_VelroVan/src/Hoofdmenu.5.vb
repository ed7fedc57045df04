' Holds the main form's handlers for the pocket-data menu: deleting and refreshing inspection, BST
' and asbestos files, showing object info, and sending BST files to a chosen field worker. The
' selected tab's caption, compared with TEKST entries, decides which list box, data folder and
' file mask a handler uses. GetField and SetField read and rewrite one-based, pipe-separated
' records. IspAddIdDatabase uses them to stamp the header record of an encrypted inspection file.
' LoadInspecteurs builds one tab per inspector and stores its index in gsInspectorInfo(...).Tab,
' which btnSendBST_Click later uses to find that inspector's history list.
Imports InspectorClassLibrary

Imports System.Configuration.ConfigurationManager

Imports System.IO
Imports System.ServiceProcess
Imports System.Management
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Text
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices

Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip

Imports System.Drawing.Printing

'Imports Interop.CryptoText


Partial Public Class Hoofdmenu
    Inherits System.Windows.Forms.Form


#Region "Menu category: pocket data"

    ''' <summary>
    ''' Deletes the selected file of the active tab after a Yes/No prompt, then reloads that tab's
    ''' list so the deleted entry disappears. Each branch leaves before the wait cursor is set if
    ''' nothing is selected or the user answers No. Because of this, the cursor reset at the end
    ''' only matters once a deletion has run.
    ''' </summary>
    Private Sub mnInspVerwijderen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnInspVerwijderen.Click
        Dim lsAnswer As DialogResult
        Dim lsFileToDelete As String

        Dim lsTabText As String = TabControl1.TabPages.Item(TabControl1.SelectedIndex).Text
        Select Case lsTabText
            Case TEKST(200) 'Pocketlog 1

                If Trim(CStr(ListBoxInspectieronden.SelectedItem)) = "" Then Exit Sub

                lsAnswer = MessageBox.Show(TEKST(164) & " '" & ListBoxInspectieronden.SelectedItem & "' " & TEKST(165), gsSoftwareNaam, MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If lsAnswer = DialogResult.No Then Exit Sub

                Cursor.Current = Cursors.WaitCursor

                'Alle record behorende bij ingevoerde ID verwijderen 
                lsFileToDelete = ListBoxInspectieronden.SelectedItem
                ' The extension is cut at the last dot, so "Ronde1.ISP" becomes "Ronde1". All
                ' companion files of a round share this base name and differ only by suffix or
                ' extension.
                lsFileToDelete = Mid(lsFileToDelete, 1, InStrRev(lsFileToDelete, ".") - 1)
                lsFileToDelete = gsDirDataPocketLRS & lsFileToDelete


                ' Each delete is guarded by File.Exists, so a round with only some of these
                ' companion files is still removed without error.
                If File.Exists(lsFileToDelete & "_barcodeAlgemeen.txt") Then File.Delete(lsFileToDelete & "_barcodeAlgemeen.txt")
                If File.Exists(lsFileToDelete & "_barcode.txt") Then File.Delete(lsFileToDelete & "_barcode.txt")
                If File.Exists(lsFileToDelete & "_idinfo.txt") Then File.Delete(lsFileToDelete & "_idinfo.txt")

                If File.Exists(lsFileToDelete & "_MeerkeuzeDB.sdf") Then File.Delete(lsFileToDelete & "_MeerkeuzeDB.sdf")
                If File.Exists(lsFileToDelete & "_MeerkeuzeDB.mdb") Then File.Delete(lsFileToDelete & "_MeerkeuzeDB.mdb")
                If File.Exists(lsFileToDelete & "_MeerkeuzeDB.dbc") Then File.Delete(lsFileToDelete & "_MeerkeuzeDB.dbc")

                If File.Exists(lsFileToDelete & ".isd") Then File.Delete(lsFileToDelete & ".isd")
                If File.Exists(lsFileToDelete & ".ish") Then File.Delete(lsFileToDelete & ".ish")
                If File.Exists(lsFileToDelete & ".str") Then File.Delete(lsFileToDelete & ".str")
                If File.Exists(lsFileToDelete & ".ISP") Then File.Delete(lsFileToDelete & ".ISP")

                ' The second line of the .HOT file, index 1 after splitting on CRLF, names another
                ' file in the same folder. That file is deleted first, and then the .HOT file
                ' itself.
                If File.Exists(lsFileToDelete & ".HOT") Then
                    Dim fstream As New FileStream(lsFileToDelete & ".HOT", FileMode.Open)
                    Dim sr As New StreamReader(fstream, Encoding.Default)
                    Dim lsInputline() As String = Split(sr.ReadToEnd, vbCrLf)
                    sr.Close()
                    ' The reader and stream are closed before any delete, because the .HOT file
                    ' cannot be removed while it is still open.
                    fstream.Close()

                    'Hotfile probleem tijdens tijdens aanmaken
                    If File.Exists(Mid(lsFileToDelete, 1, InStrRev(lsFileToDelete, "\")) & lsInputline(1)) Then File.Delete(Mid(lsFileToDelete, 1, InStrRev(lsFileToDelete, "\")) & lsInputline(1))
                    File.Delete(lsFileToDelete & ".HOT")
                End If

                'update lijst 
                LoadFilesInList(gsDirDataPocketLRS, "*.ISP", ListBoxInspectieronden)


            ' A BST entry is a single file, so only the listed name joined to the BST folder is
            ' deleted; there are no companion files.
            Case TEKST(201) 'bstlog 3

                If Trim(CStr(ListBoxBSTBestanden.SelectedItem)) = "" Then Exit Sub

                lsAnswer = MessageBox.Show(TEKST(271) & " '" & ListBoxBSTBestanden.SelectedItem & "' " & TEKST(165), gsSoftwareNaam, MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If lsAnswer = DialogResult.No Then Exit Sub

                Cursor.Current = Cursors.WaitCursor
                lsFileToDelete = ListBoxBSTBestanden.SelectedItem
                lsFileToDelete = gsDirDataBST & lsFileToDelete
                If File.Exists(lsFileToDelete) Then File.Delete(lsFileToDelete)

                LoadFilesInList(gsDirDataBST, "*.BST", ListBoxBSTBestanden)

            ' Works the same as the BST branch, but uses the asbestos list, folder and *.ASB mask.
            Case TEKST(202) 'Asbestlog 4

                If Trim(CStr(ListBoxAsbestBestanden.SelectedItem)) = "" Then Exit Sub

                lsAnswer = MessageBox.Show(TEKST(272) & " '" & ListBoxAsbestBestanden.SelectedItem & "' " & TEKST(165), gsSoftwareNaam, MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If lsAnswer = DialogResult.No Then Exit Sub

                Cursor.Current = Cursors.WaitCursor
                lsFileToDelete = ListBoxAsbestBestanden.SelectedItem
                lsFileToDelete = gsDirDataAsbest & lsFileToDelete
                If File.Exists(lsFileToDelete) Then File.Delete(lsFileToDelete)

                LoadFilesInList(gsDirDataAsbest, "*.ASB", ListBoxAsbestBestanden)

        End Select

        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Shows information about the object selected in ListBoxLiften. In mode "1" the information
    ''' comes from a file. VirtualList must hold, at the same index as the list-box selection, the
    ''' path of that file. In any other mode the text comes from DbGetInfo for that index.
    ''' </summary>
    Private Sub mnObjectToonGegevens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnObjectToonGegevens.Click
        Dim lsInfo As String
        Dim lsFile As String
        Dim liResult As Integer
        Dim lsInputline() As String
        lsInfo = ""

        If ListBoxLiften.SelectedIndex = -1 Then Exit Sub

        If gsModusCredo = "1" Then
            lsFile = VirtualList.Items(ListBoxLiften.SelectedIndex).ToString
            liResult = 0
            ' If the file cannot be opened or read, the handler at the end sets liResult to 1 and
            ' execution resumes at the next line. The error trap is switched off again right after
            ' the read.
            On Error GoTo ErrorOpenFile
            Dim sr As New StreamReader(lsFile)
            lsInputline = Split(sr.ReadToEnd, vbCrLf)
            sr.Close()
            On Error GoTo 0
            ' liResult is tested first, so AndAlso never touches lsInputline when the read failed.
            ' The file needs at least one CRLF, because one line without a line break splits into
            ' a single element.
            If liResult = 0 AndAlso lsInputline.Length > 1 Then
                ' The text is field 3 of the first line. [CRLF] and [TAB] placeholders in it
                ' become a real line break and a tab, and an empty field falls back to
                ' TEKST(1906).
                lsInfo = GetField(lsInputline(0), 3)
                If lsInfo = "" Then lsInfo = TEKST(1906)
                lsInfo = lsInfo.Replace("[CRLF]", Environment.NewLine)
                lsInfo = lsInfo.Replace("[TAB]", vbTab)
            End If
        Else
            lsInfo = DbGetInfo("", ListBoxLiften.SelectedIndex, gsDbInfo, OutputOption.ForMsgBox, "")
        End If

        If lsInfo <> "" Then
            MessageBox.Show(lsInfo, TEKST(78), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Exit Sub
ErrorOpenFile:
        liResult = 1
        Resume Next
    End Sub

    Private Sub ListBoxProgress_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxProgress.SelectedIndexChanged
        ' Runs only when the selection changes. If the list then holds exactly 1000 items, the
        ' last one is removed.
        If ListBoxProgress.Items.Count = 1000 Then ListBoxProgress.Items.RemoveAt(ListBoxProgress.Items.Count - 1)
    End Sub

    ''' <summary>
    ''' Returns the trimmed, one-based field number liField of a pipe-separated line, or "" if the
    ''' line has fewer fields. For example, with "1|AB| x |" field 3 gives "x". With "a||c" field 2
    ''' gives "", because the empty text between the two pipes counts as a field.
    ''' </summary>
    Function GetField(ByVal lsTemp As String, ByVal liField As String) As String
        Dim liX As Integer
        Dim lsGetLine As String
        Dim lsWaarde As Integer
        lsTemp = Trim(lsTemp)

        liX = 0
        GetField = ""
        ' Each pass cuts one field off the front of lsTemp. The loop stops at the wanted field or
        ' when nothing is left, so a trailing pipe does not create an extra empty field.
        Do
            lsWaarde = InStr(lsTemp, "|")
            liX = liX + 1

            If lsWaarde > 0 Then
                lsGetLine = Mid(lsTemp, 1, lsWaarde - 1)
                lsTemp = Mid(lsTemp, lsWaarde + 1)
            Else
                lsGetLine = Trim(lsTemp)
                lsTemp = ""
            End If

            If liX = liField Then
                GetField = Trim(lsGetLine)
                Exit Do
            Else
                If Trim(lsTemp) = "" Then Exit Do
            End If
        Loop
    End Function


    ''' <summary>
    ''' Decrypts lsFile, stamps its "1|" header record with the database code (field 10), the
    ''' organisation (field 11, only if empty), the order number (field 15) and the desktop flag
    ''' (field 20), then writes it back and encrypts it again. Field 2 and field 17 of the stamped
    ''' header are returned through lsIDLoopronde and lsAAIInspectie. The function returns False if
    ''' the decryption or encryption reports "1", if the decrypted file is missing, or if it has no
    ''' non-empty lines.
    ''' </summary>
    Public Function IspAddIdDatabase(ByVal lsFile As String, ByVal lsIDDatabase As String, ByVal lsInspecOrg As String, ByRef lsIDLoopronde As String, ByVal lsOrdernummer As String, _
        ByRef lsAAIInspectie As String, _
        ByVal lsVoorbehandeldOpDesktop As String) As Boolean
        'lsFile = file to read (with full path)
        'lsIDDatabase = code for this database, usually last 6 cypers of database name

        Dim lsWriteline As String
        Dim lsTMPFile As String
        Dim lsInputline As String
        Dim liCount As Long
        Dim lsArray() As String

        IspAddIdDatabase = True
        If DeEncryptFile(lsFile, "DECRYPT") = "1" Then Return False
        ' The decrypted text is read from a file with the same name whose last three characters
        ' are replaced by "TMP", for example "R1.ISP" becomes "R1.TMP".
        lsTMPFile = Mid(lsFile, 1, Len(lsFile) - 3) & "TMP"

        ' lsArray is filled from index 1 upward. Index 0 is never written and is skipped when the
        ' file is rewritten.
        ReDim lsArray(0 To liCount)

        If File.Exists(lsTMPFile) Then
            Dim li As Integer
            Dim fstream As New FileStream(lsTMPFile, FileMode.Open)
            Dim sr As New StreamReader(fstream, Encoding.Default)
            Do While sr.Peek() > -1
                lsInputline = Trim(sr.ReadLine())

                ' Blank lines are dropped here, so the rewritten file holds only the trimmed,
                ' non-empty lines.
                If lsInputline <> "" Then
                    liCount = liCount + 1
                    ReDim Preserve lsArray(0 To liCount)
                    lsArray(liCount) = lsInputline

                    ' Only lines that start with "1|" are changed. If there is more than one such
                    ' line, the ByRef outputs come from the last one.
                    If lsArray(liCount).StartsWith("1|") = True Then
                        lsWriteline = lsArray(liCount)
                        Call SetField(lsWriteline, lsIDDatabase, 10)

                        If GetField(lsWriteline, 11) = "" Then
                            Call SetField(lsWriteline, lsInspecOrg, 11)
                        End If

                        'Add Ordernummer
                        Call SetField(lsWriteline, lsOrdernummer, 15)

                        Call SetField(lsWriteline, lsVoorbehandeldOpDesktop, 20)

                        lsArray(liCount) = lsWriteline
                        lsIDLoopronde = GetField(lsWriteline, 2)
                        lsAAIInspectie = GetField(lsWriteline, 17)
                    End If

                End If

            Loop
            sr.Close()

            ' The original is replaced only when at least one line was read. An empty decrypted
            ' file leaves lsFile untouched and returns False.
            If liCount > 0 Then
                File.Delete(lsFile)

                Dim fstreamNEW As New FileStream(lsFile, FileMode.Create, FileAccess.Write)
                Dim swNEW As New StreamWriter(fstreamNEW, Encoding.Default)
                For li = 1 To liCount
                    swNEW.WriteLine(lsArray(li))
                Next
                swNEW.Close()
                fstreamNEW.Close()

                ' An encryption failure returns at once, so the TMP file is not deleted on that
                ' path.
                If DeEncryptFile(lsFile, "ENCRYPT") = "1" Then
                    Return False
                End If
            Else

                'If no records are available add no records are available error
                IspAddIdDatabase = False
            End If
        Else
            'Cannot open file 
            IspAddIdDatabase = False
        End If

        ' Runs on every path that does not return early. In .NET, File.Delete does not throw for a
        ' missing file.
        File.Delete(lsTMPFile)
    End Function

    ''' <summary>
    ''' Replaces field liField (one-based, trimmed value) in the pipe-separated lsOrg and rebuilds
    ''' it in place. Missing fields are padded with empty ones. For example, setting field 5 of
    ''' "1|A|B" to "X" gives "1|A|B||X|". The rebuilt text always ends with "|", and a trailing pipe
    ''' in the input does not add an empty field.
    ''' </summary>
    Public Sub SetField(ByRef lsOrg As String, ByVal lsTemp As String, ByVal liField As String)
        Dim liX, liCount As Integer
        Dim lsWaarde As Integer
        Dim lsArray() As String

        liCount = 0
        ReDim lsArray(0 To liCount)

        Do
            lsWaarde = InStr(lsOrg, "|")
            liCount = liCount + 1
            ReDim Preserve lsArray(0 To liCount)

            If lsWaarde > 0 Then
                lsArray(liCount) = Microsoft.VisualBasic.Left(lsOrg, lsWaarde - 1)
                lsOrg = Mid(lsOrg, lsWaarde + 1)
            Else
                lsArray(liCount) = lsOrg
                lsOrg = ""
            End If

            ' An empty lsOrg still makes one empty field, so setting field 1 of "" gives "X|".
            If lsOrg = "" Then Exit Do
        Loop

        If liCount < liField Then
            liCount = liField
            ReDim Preserve lsArray(0 To liCount)
        End If

        lsArray(liField) = Trim(lsTemp)

        lsOrg = ""
        For liX = 1 To liCount
            lsOrg = lsOrg & lsArray(liX) & "|"
        Next

    End Sub

    Private Sub mnLicentie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnLicentie.Click
        frmLicInfo.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reloads the list of the active tab and keeps the selected entry selected if it still exists,
    ''' matching its name without regard to case. The tab's send button is also enabled again.
    ''' </summary>
    Private Sub mnInspRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnInspRefresh.Click

        Dim lsTemp As String
        Dim liX As Integer

        Cursor.Current = Cursors.WaitCursor
        ' DoEvents lets the form repaint, so the wait cursor appears before the folder is read.
        Application.DoEvents()

        Dim lsTabText As String = TabControl1.TabPages.Item(TabControl1.SelectedIndex).Text
        Select Case lsTabText
            Case TEKST(200) 'Pocketlog 1

                'Standaard selectie gedeselecteerd
                lsTemp = ""
                ' The selected name is saved before LoadFilesInList runs, because reloading may
                ' change or clear the selection.
                If ListBoxInspectieronden.SelectedIndex > -1 Then lsTemp = ListBoxInspectieronden.SelectedItem

                'Refresh view
                LoadFilesInList(gsDirDataPocketLRS, "*.ISP", ListBoxInspectieronden)

                'Standaard selectie terugzetten
                ListBoxInspectieronden.SelectedIndex = -1
                If ListBoxInspectieronden.Items.Count > 0 Then
                    For liX = 0 To ListBoxInspectieronden.Items.Count - 1
                        If ListBoxInspectieronden.Items.Item(liX).ToString.ToLower = lsTemp.ToLower Then
                            ListBoxInspectieronden.SelectedIndex = liX
                            Exit For
                        End If
                    Next
                End If

                btnSend.Enabled = True


            ' Same steps as the pocket branch, for the BST list and its send button.
            Case TEKST(201) 'bstlog 3

                lsTemp = ""
                If ListBoxBSTBestanden.SelectedIndex > -1 Then lsTemp = ListBoxBSTBestanden.SelectedItem
                LoadFilesInList(gsDirDataBST, "*.BST", ListBoxBSTBestanden)

                'Standaard selectie terugzetten
                ListBoxBSTBestanden.SelectedIndex = -1
                If ListBoxBSTBestanden.Items.Count > 0 Then
                    For liX = 0 To ListBoxBSTBestanden.Items.Count - 1
                        If ListBoxBSTBestanden.Items.Item(liX).ToString.ToLower = lsTemp.ToLower Then
                            ListBoxBSTBestanden.SelectedIndex = liX
                            Exit For
                        End If
                    Next
                End If

                btnSendBST.Enabled = True

            ' Same steps again, for the asbestos list and its send button.
            Case TEKST(202) 'Asbestlog 4

                lsTemp = ""
                If ListBoxAsbestBestanden.SelectedIndex > -1 Then lsTemp = ListBoxAsbestBestanden.SelectedItem
                LoadFilesInList(gsDirDataAsbest, "*.ASB", ListBoxAsbestBestanden)

                'Standaard selectie terugzetten
                ListBoxAsbestBestanden.SelectedIndex = -1
                If ListBoxAsbestBestanden.Items.Count > 0 Then
                    For liX = 0 To ListBoxAsbestBestanden.Items.Count - 1
                        If ListBoxAsbestBestanden.Items.Item(liX).ToString.ToLower = lsTemp.ToLower Then
                            ListBoxAsbestBestanden.SelectedIndex = liX
                            Exit For
                        End If
                    Next
                End If

                btnSendAsbest.Enabled = True

        End Select

        Cursor.Current = Cursors.Default
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Rebuilds the three inspector trees and adds one tab per inspector with a non-empty nickname.
    ''' It runs through gsInspectorInfo from 1 to giNrInspectorInfo, then sets
    ''' gbLoadInspecteursDone. The numbered ToLog markers show how far a run got for each inspector.
    ''' </summary>
    Sub LoadInspecteurs()
        Call ToLog("LoadInspecteurs Start")

        ListViewInspecteurs.Nodes.Clear()
        ListViewBSTVeldwerkers.Nodes.Clear()
        ListViewAsbestInspecteurs.Nodes.Clear()

        giListViewInspecteursLastSelected = -1

        Call ToLog("LoadInspecteurs giNrInspectorInfo=" & giNrInspectorInfo)

        Dim lsNickname As String
        Dim liX As Integer
        ' Entries with an empty nickname are skipped entirely: they get no tree node, no tab and
        ' no history.
        For liX = 1 To giNrInspectorInfo
            Call ToLog("LoadInspecteurs liX=" & liX)
            lsNickname = gsInspectorInfo(liX).Nickname
            Call ToLog("LoadInspecteurs     > lsNickname=" & lsNickname)
            If lsNickname <> "" Then
                ListViewInspecteurs.Nodes.Add(lsNickname)
                ListViewBSTVeldwerkers.Nodes.Add(lsNickname)
                ListViewAsbestInspecteurs.Nodes.Add(lsNickname)

                Call ToLog("LoadInspecteurs     > A")
                Dim l_Inspector As New Inspector
                l_Inspector.InspectorName = lsNickname

                Dim l_Tabpage As New TabPage(l_Inspector.InspectorName)
                l_Tabpage.Name = lsNickname
                l_Tabpage.Text = lsNickname

                Dim NewControl As InspectorWindowsControlLibrary.InspectorWindowsControlLibrary
                NewControl = New _
                    InspectorWindowsControlLibrary.InspectorWindowsControlLibrary()
                l_Tabpage.Controls.Add(NewControl)

                TabControl1.TabPages.Add(l_Tabpage)
                ' The tab was just appended, so its index is Count - 1. Other handlers use this
                ' stored index to reach the inspector's history list.
                gsInspectorInfo(liX).Tab = TabControl1.TabPages.Count - 1

                Call ToLog("LoadInspecteurs     > B")

                Dim TAB As Integer = gsInspectorInfo(liX).Tab
                Dim tbp As New TabPage
                tbp = TabControl1.TabPages(TAB)

                Dim panel As New Control
                ' Relies on the user control's first child containing a control named
                ' "SplitContainer1". The first control in each of its two panels gets its caption
                ' from TEKST(198) and TEKST(199).
                panel = tbp.Controls(0).Controls("SplitContainer1")

                panel.Controls(0).Controls(0).Text = TEKST(198)
                panel.Controls(1).Controls(0).Text = TEKST(199)

                Call ToLog("LoadInspecteurs     > C")
                ' History and inspector data are loaded after the tab exists, and both are keyed
                ' by liX.
                Call LoadHistory(liX)

                Call ToLog("LoadInspecteurs     > D")
                Call LoadInspecteurGegevens(liX)
                Call ToLog("LoadInspecteurs     > E")
            End If
        Next

        gbLoadInspecteursDone = True
        Call ToLog("LoadInspecteurs Einde")
    End Sub


    ''' <summary>
    ''' Copies the selected BST files into the send folder of the selected field worker. Each copied
    ''' file is logged, with its project code, in that worker's history list, and the history is
    ''' saved once at the end. Afterwards the tree selection and the file selection are cleared.
    ''' </summary>
    Private Sub btnSendBST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendBST.Click
        Dim lsFileBST As String
        Dim lsNickname As String
        Dim lsDirDestination As String
        Dim lsEventText As String
        Dim lsProjectCode As String
        Dim liX, liY, liHistoryTabIndex As Integer
        Dim liHistoryIndex As Integer = -1
        Dim liResult As Integer
        Dim lsCopyError As String = ""

        If ListBoxBSTBestanden.SelectedIndex = -1 Then
            MessageBox.Show(TEKST(220), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'Controleer geselecteerd inspecteur
        lsNickname = ""
        ' SelectedNode is Nothing when no worker is selected. The resulting error is ignored, so
        ' lsNickname stays "" and the message below is shown.
        On Error Resume Next
        lsNickname = ListViewBSTVeldwerkers.SelectedNode.ToString.Trim
        On Error GoTo 0
        If lsNickname = "" Then
            MessageBox.Show(TEKST(221), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'Send BST files
        Cursor.Current = Cursors.WaitCursor

        lsNickname = ListViewBSTVeldwerkers.SelectedNode.Text.Trim
        ' The destination is the send folder, then the nickname, then gsNameBST, each ending in a
        ' backslash; for example, with nickname Piet, Piet\<gsNameBST>\ under the send folder.
        lsDirDestination = gsDirDataSend & lsNickname & "\" & gsNameBST & "\"

        'Copy files
        For liX = 1 To ListBoxBSTBestanden.SelectedIndices.Count
            lsFileBST = Trim(ListBoxBSTBestanden.Items(ListBoxBSTBestanden.SelectedIndices(liX - 1)).ToString)
            liResult = 0
            On Error GoTo errorXCopy
            ' Existing files at the destination are overwritten. On a copy error the handler
            ' records the message and resumes at the check below, which reports that file and
            ' moves on to the next one.
            File.Copy(gsDirDataBST & lsFileBST, lsDirDestination & lsFileBST, True)
            If liResult = 1 Then
                MessageBox.Show(lsFileBST & ": " & lsCopyError, gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Continue For
            End If

            'Add event to history
            For liY = 1 To giNrInspectorInfo
                If gsInspectorInfo(liY).Nickname = lsNickname Then
                    lsProjectCode = ""
                    Dim sr As New StreamReader(gsDirDataBST & lsFileBST)
                    Dim lsInputline() As String = Split(sr.ReadToEnd, vbCrLf)
                    sr.Close()

                    If lsInputline.Length > 0 Then
                        For liZ = 1 To lsInputline.Length
                            If lsInputline(liZ - 1).ToLower = "projectcode" Then

                                lsProjectCode = lsInputline(liZ - 1 + 16)


                                If lsProjectCode <> "" Then
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    Dim TAB As Integer = gsInspectorInfo(liY).Tab
                    Dim tbp As New TabPage
                    tbp = TabControl1.TabPages(TAB)

                    Dim time As DateTime = Now()
                    lsEventText = time.ToString("dd-MM-yyyy HH:mm:ss") & " (BST): " & lsProjectCode & " (" & lsFileBST & ")"

                    Dim ev As New ListView
                    ' The history list is reached through the tab index stored by LoadInspecteurs.
                    ' Its path is the user control, then SplitContainer1, then panel 0, then its
                    ' first control and that control's first child.
                    ev = tbp.Controls(0).Controls("SplitContainer1").Controls(0).Controls(0).Controls(0)
                    ev.Items.Add(lsEventText)
                    ev.Refresh()

                    'Kleur nieuw event
                    For liHistoryIndex = 1 To ev.Items.Count
                        If ev.Items(liHistoryIndex - 1).Text = lsEventText Then
                            ev.Items(liHistoryIndex - 1).ForeColor = gcKleurenHistory(1)
                            liHistoryTabIndex = liY
                            Exit For
                        End If
                    Next
                    Exit For
                End If
            Next
        Next

        If liHistoryTabIndex > 0 Then
            Call SaveHistory(liHistoryTabIndex)
        End If

        'Update selected color of the treeview 
        Dim loCancelArgs As TreeViewCancelEventArgs = Nothing
        ' The BeforeSelect handler is called directly, with Nothing as its event arguments, before
        ' the stored and visible tree selections are cleared.
        ListViewBSTVeldwerkers_BeforeSelect(sender, loCancelArgs)
        SelectedNodeBST = Nothing
        ListViewBSTVeldwerkers.SelectedNode = Nothing

        ListBoxBSTBestanden.SelectedIndex = -1

        Exit Sub
errorXCopy:
        liResult = 1
        lsCopyError = Err.Description
        Resume Next
    End Sub

#End Region

End Class
