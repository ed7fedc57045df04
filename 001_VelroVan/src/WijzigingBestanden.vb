' Lists the change/remark files (.LWI) in gsDirWijzigingen newest first, shows the selected file's
' contents, and lets the user print or delete it. The list shows each file name as "dd-MM-yyyy
' HH:mm:ss name"; MaakFileNaam and the selection handler turn that text back into the file name.
' VulOverzicht fills the list on load and after each delete, and it also clears the contents pane.
' Printing reads lstInhoud page by page, and the page counters persist between PrintPage calls.
Imports System.IO
Imports System.Drawing.Printing

Public Class WijzigingBestanden

    Private Sub WijzigingBestanden_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 650
        Me.Height = 467

        Me.Icon = frmHoofdmenu.Icon
        Application.DoEvents()
        CenterToScreen()
        Application.DoEvents()

        Me.Text = TEKST(360)
        Label11.Text = TEKST(361)   'Beschikbare Wijziging/Opmerkingsbestanden
        btnPrint.Text = TEKST(317)  'Afdrukken
        Label1.Text = TEKST(362)
        btnDelete.Text = TEKST(363)

        ' Fills the file list last, once the captions are set.
        VulOverzicht()
    End Sub

    Private Sub lstLogbestanden_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLogbestanden.SelectedIndexChanged
        Dim loLB As ListBox
        Dim loChk As CheckBox
        Dim lsSelected As String = ""
        Dim i As Integer

        'Bepaal welke listbox geselecteerd is
        On Error Resume Next
        loLB = CType(sender, ListBox)
        lsSelected = loLB.Name
        If (lsSelected = "") Then
            loChk = CType(sender, CheckBox)
            lsSelected = loChk.Name
        End If
        On Error GoTo 0

        Dim lsFileNaam As String = ""
        On Error Resume Next
        If (lsSelected.ToLower = "lstlogbestanden") Then
            lsFileNaam = lstLogbestanden.Items(lstLogbestanden.SelectedIndex).ToString
        ElseIf (lsSelected.ToLower = "chkerrlog") Then
            lsFileNaam = lstLogbestanden.Items(lstLogbestanden.SelectedIndex).ToString
        End If
        On Error GoTo 0

        'gelieerd log ophalen a.h.v. systeemlogbestand
        If (lsFileNaam = "") Then Exit Sub
        Dim lsLogFile As String = ""
        ' Rebuilds the file name from the list text, as in MaakFileNaam: "15-04-2023 09:30:12 ABC"
        ' becomes "ABC_230415093012.LWI" in gsDirWijzigingen.
        lsLogFile = Mid(lsFileNaam, 7, 4) & Mid(lsFileNaam, 4, 2) & Mid(lsFileNaam, 1, 2) & Mid(lsFileNaam, 12, 2) & Mid(lsFileNaam, 15, 2) & Mid(lsFileNaam, 18, 2)
        lsLogFile = Mid(lsLogFile, 3)
        lsLogFile = Mid(lsFileNaam, 20) & "_" & lsLogFile
        lsLogFile = gsDirWijzigingen & lsLogFile.Trim & ".LWI"

        Cursor.Current = Cursors.WaitCursor

        Dim strr As StreamReader = New StreamReader(lsLogFile)
        Dim lsInhoud As String = strr.ReadToEnd
        ' Lines are split on CRLF only.
        Dim arrToProcess() As String = Split(lsInhoud, vbCrLf)
        strr.Close()

        lstInhoud.Items.Clear()
        If (arrToProcess.Length > 0) Then
            Dim loLine As String
            For i = 1 To arrToProcess.Length
                loLine = arrToProcess(i - 1).ToString.Trim
                If (loLine <> "") Then
                    Select Case i
                        Case 1  '# DATUM #
                            loLine = TEKST(364) & " " & loLine
                        Case 2 '# TIJD #
                            loLine = TEKST(365) & " " & loLine
                        Case 3 '# DOSSIER #
                            loLine = TEKST(366) & " " & loLine
                        Case 4  'Inhoud
                            Do
                                Dim lsPart As String = ""
                                If (InStr(loLine, "##") > 0) Then
                                    lsPart = lsPart & Mid(loLine, 1, InStr(loLine, "##") - 1)
                                    loLine = Mid(loLine, InStr(loLine, "##") + 2)
                                Else
                                    lsPart = loLine
                                    loLine = ""
                                End If

                                If (lsPart.Trim <> "") Then
                                    lstInhoud.Items.Add(lsPart)
                                End If
                                If (loLine = "") Then Exit Do
                            Loop
                    End Select
                End If
                If (loLine <> "") Then lstInhoud.Items.Add(loLine)
            Next
        End If

        Cursor.Current = Cursors.Default
    End Sub

#Region "Afdrukken"
    ''' <summary>
    ''' WithEvents lets document_PrintPage handle this document's PrintPage event.
    ''' </summary>
    WithEvents docToPrint As New PrintDocument()
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        'Afdrukken...        
        If (lstInhoud.Items.Count < 1) Then Exit Sub
        PrintDialog1.ShowHelp = False
        PrintDialog1.AllowCurrentPage = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.Document = docToPrint
        Dim result As DialogResult = PrintDialog1.ShowDialog
        If (result = Windows.Forms.DialogResult.OK) Then
            If (lstInhoud.Items.Count > 0) Then
                ' Both counters must be reset before each print job, because PrintPage keeps
                ' adding to them across pages.
                liPage = 0
                liFrom = 0
                docToPrint.Print()
            End If
        End If
    End Sub
    ''' <summary>
    ''' 1-based index of the last lstInhoud item drawn. It carries the position from one page to the
    ''' next.
    ''' </summary>
    Private liFrom As Integer
    ''' <summary>
    ''' Page number of the page being printed.
    ''' </summary>
    Private liPage As Integer
    Private Sub document_PrintPage(ByVal sender As System.Object, _
        ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
        Handles docToPrint.PrintPage
        ' The title goes at y=20 and the file name at y=45. Each item adds 15 before it is drawn,
        ' so the first item lands at y=85.
        Dim lineoffset As Double = 20
        Dim lineheight As Integer = 15
        Dim lsPage As String

        liPage = liPage + 1
        lsPage = "- " + liPage.ToString + " -"

        ' Set font.
        Dim printFont As New Font("Arial", 14, FontStyle.Bold)
        ' Print text.
        Dim lsTekst As String = TEKST(367)  'Overzichtslijst Wijziging/Opmerkingbestanden
        ' On later pages liFrom is already past 0, so TEKST(321) is added to the title.
        If (liFrom > 0) Then lsTekst = lsTekst & " - " & TEKST(321)

        e.Graphics.DrawString(lsTekst, printFont, System.Drawing.Brushes.Black, 30, lineoffset)
        lineoffset = lineoffset + lineheight + 10

        ' Prints the file name rebuilt from the selected list entry, not the list text itself.
        lsTekst = MaakFileNaam(lstLogbestanden.Items(lstLogbestanden.SelectedIndex).ToString)
        printFont = New Font("Arial", 14, FontStyle.Bold)
        e.Graphics.DrawString(lsTekst, printFont, System.Drawing.Brushes.Black, 30, lineoffset)
        lineoffset = lineoffset + lineheight + 10

        printFont = New Font("Arial", 10, FontStyle.Regular)
        Do
            liFrom = liFrom + 1
            If (liFrom > lstInhoud.Items.Count) Then Exit Do
            lsTekst = lstInhoud.Items(liFrom - 1).ToString

            lineoffset = lineoffset + lineheight
            e.Graphics.DrawString(lsTekst, printFont, System.Drawing.Brushes.Black, 30, lineoffset)

            ' Once a drawn line passes 100 units above the printable bottom, the page number is
            ' drawn and another page is requested. The next call goes on from liFrom + 1.
            If (lineoffset > (e.PageSettings.PrintableArea.Bottom - 100)) Then
                e.Graphics.DrawString(lsPage, printFont, System.Drawing.Brushes.Black, e.PageSettings.PrintableArea.Width / 2, e.PageSettings.PrintableArea.Bottom - 50)
                e.HasMorePages = True
                Exit Sub
            End If
        Loop
        ' Last page: every item has been drawn, so only the page number is added.
        e.Graphics.DrawString(lsPage, printFont, System.Drawing.Brushes.Black, e.PageSettings.PrintableArea.Width / 2, e.PageSettings.PrintableArea.Bottom - 50)
    End Sub
#End Region

    ''' <summary>
    ''' Turns list text "dd-MM-yyyy HH:mm:ss name" back into "name_yyMMddHHmmss.LWI". For example,
    ''' "15-04-2023 09:30:12 ABC" becomes "ABC_230415093012.LWI". Mid(lsIn, 20) keeps the space
    ''' before the name, and Trim removes it.
    ''' </summary>
    Public Function MaakFileNaam(ByVal lsIn As String) As String
        Dim lsUit As String = ""
        lsUit = Mid(lsIn, 7, 4) & Mid(lsIn, 4, 2) & Mid(lsIn, 1, 2) & Mid(lsIn, 12, 2) & Mid(lsIn, 15, 2) & Mid(lsIn, 18, 2)
        lsUit = Mid(lsUit, 3)
        lsUit = Mid(lsIn, 20) & "_" & lsUit
        lsUit = lsUit.Trim & ".LWI"

        Return lsUit
    End Function
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim lsLogFile As String = ""
        On Error Resume Next
        ' If nothing is selected, the error is skipped and the name stays empty, so the sub exits.
        lsLogFile = lstLogbestanden.Items(lstLogbestanden.SelectedIndex).ToString
        On Error GoTo 0
        If (lsLogFile = "") Then Exit Sub

        Dim lsLogFileFull As String = MaakFileNaam(lsLogFile)
        Dim liAnswer As DialogResult = MessageBox.Show(TEKST(368) & " '" & lsLogFile & "' " & TEKST(369), gsSoftwareNaam, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If (liAnswer = Windows.Forms.DialogResult.No) Then Exit Sub

        ' The .LWI file itself is deleted before any related result files are looked up.
        File.Delete(gsDirWijzigingen & lsLogFileFull)
        Dim lsTypeRemoved As String = ""

        'Aanvullend nog de overeenkomstige encoderingsbestanden verwijderen
        If File.Exists(gsDirResultsPocketLRS & lsLogFileFull) Then lsTypeRemoved = "POCKETLRS"
        If File.Exists(gsDirResultsBST & lsLogFileFull) Then lsTypeRemoved = "BST"
        If File.Exists(gsDirResultsAsbest & lsLogFileFull) Then lsTypeRemoved = "ASBEST"

        If (lsTypeRemoved <> "") Then
            Dim liResult As DialogResult = MessageBox.Show(TEKST(370), gsSoftwareNaam, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If (liResult = Windows.Forms.DialogResult.Yes) Then
                ' After one confirmation, all three result folders are cleared. File.Delete raises
                ' no error for a file that does not exist.
                File.Delete(gsDirResultsPocketLRS & lsLogFileFull)
                File.Delete(gsDirResultsBST & lsLogFileFull)
                File.Delete(gsDirResultsAsbest & lsLogFileFull)
            End If
        End If

        VulOverzicht()
    End Sub

    Public Sub VulOverzicht()
        Dim lsFile As String
        Dim lsVeld As String
        Dim i As Integer
        Dim liaSort() As String
        Dim liCount As Integer
        Dim dirInfo As New IO.DirectoryInfo(gsDirWijzigingen)
        Dim files() As System.IO.FileInfo = dirInfo.GetFiles("*.LWI")

        liCount = 0
        ' Slot 0 stays Nothing. Array.Sort puts null first, so the real keys stay in slots 1 to
        ' liCount.
        ReDim liaSort(liCount)
        Dim loFile As System.IO.FileInfo
        For Each loFile In files
            lsFile = loFile.Name
            ' Removes the 4-character ".LWI" extension.
            lsFile = Mid(lsFile, 1, Len(lsFile) - 4)
            liCount = liCount + 1
            ReDim Preserve liaSort(liCount)
            ' The sort key is "20" plus the yyMMddHHmmss after the last "_", then the full name.
            ' For example, "ABC_230415093012" gives "20230415093012_ABC_230415093012", so the
            ' entries sort by time.
            liaSort(liCount) = "20" & Mid(lsFile, InStrRev(lsFile, "_") + 1) & "_" & lsFile
        Next
        Array.Sort(liaSort)

        Dim objItems As ListBox.ObjectCollection
        objItems = lstLogbestanden.Items
        objItems.Clear()
        If (liCount > 0) Then
            ' Walks the sorted keys backwards so the newest file is listed first.
            For i = liCount To 1 Step -1
                lsFile = liaSort(i)
                lsVeld = ""
                ' Formats the key's yyyyMMddHHmmss as "dd-MM-yyyy HH:mm:ss", for example
                ' "15-04-2023 09:30:12".
                lsVeld = Mid(lsFile, 7, 2) & "-" & Mid(lsFile, 5, 2) & "-" & Mid(lsFile, 1, 4)
                lsVeld = lsVeld & " " & Mid(lsFile, 9, 2) & ":" & Mid(lsFile, 11, 2) & ":" & Mid(lsFile, 13, 2)

                ' Skips the 14-digit stamp and the "_" to get back to the original name, then cuts
                ' off its final "_yyMMddHHmmss" to leave "ABC".
                lsFile = Mid(lsFile, 16)
                lsFile = Mid(lsFile, 1, InStrRev(lsFile, "_") - 1)
                lsVeld = lsVeld & " " & lsFile
                objItems.Add(lsVeld)
            Next
        End If
        objItems = Nothing

        ' The old contents would no longer match any selection once the list is rebuilt.
        lstInhoud.Items.Clear()

    End Sub

End Class
