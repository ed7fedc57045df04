''' <summary>
''' Lists the log files in the log directory newest first, shows the chosen file's lines and prints
''' them. Load turns each timestamp file name plus its byte size into an entry with a day-first date
''' and a kB size. The selection handler turns that date text back into the file name, so both
''' methods depend on the same fixed character positions. The selected file's lines go into
''' lstInhoud, optionally without "LOG: " lines, and the print code pages through lstInhoud using
''' two fields that keep their values between PrintPage calls.
''' </summary>
Public Class Logbestanden

    Private Sub Logbestanden_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim liFile As Integer
        Dim liCnt As Integer
        Dim lsFile As String
        Dim lsLine As String
        Dim lsaFiles() As String


        Me.Width = 650
        Me.Height = 467
        Me.Icon = Algemeen.frmHoofdmenu.Icon
        Application.DoEvents()
        Me.CenterToScreen()
        Application.DoEvents()

        Me.Text = TEKST(314)
        Me.Label11.Text = TEKST(316)
        Me.btnPrint.Text = TEKST(317)
        Me.chkErrLog.Text = TEKST(318)
        Me.Label1.Text = TEKST(319)

        'Laad lijst met logbestanden
        Dim dirInfo As New System.IO.DirectoryInfo(gsDirLogFiles)
        Dim myfiles() As System.IO.FileInfo = dirInfo.GetFiles("*.LOG")
        Dim fileInfo As System.IO.FileInfo
        Dim lsDate As String
        Dim liSize As Double

        liCnt = 0
        ' Slot 0 is left empty and entries start at index 1, so liCnt equals the number of files
        ' and the later loop runs from liCnt down to 1.
        ReDim lsaFiles(liCnt)
        For Each fileInfo In myfiles

            lsFile = fileInfo.Name

            ' Drops the four-character ".LOG" extension and appends the byte size in parentheses,
            ' so the sort below carries the size along with the name.
            lsFile = Mid(lsFile, 1, Len(lsFile) - 4)
            liCnt = liCnt + 1
            ReDim Preserve lsaFiles(liCnt)
            lsaFiles(liCnt) = lsFile & " (" & fileInfo.Length & ")"

        Next fileInfo

        ' The empty slot 0 sorts first, so the names stay in slots 1 to liCnt in ascending order;
        ' because each name starts with timestamp digits, walking backwards lists the newest file
        ' first.
        Array.Sort(lsaFiles)

        With Me.lstLogbestanden.Items

            .Clear()
            If liCnt > 0 Then
                For liFile = liCnt To 1 Step -1
                    lsFile = lsaFiles(liFile)
                    ' Takes the text after the last "(" and strips the closing ")" to recover the
                    ' byte count.
                    lsLine = Mid(lsFile, InStrRev(lsFile, "(") + 1)
                    lsLine = Mid(lsLine, 1, Len(lsLine) - 1)
                    liSize = CDbl(lsLine)
                    liSize = liSize / 1024
                    ' For example, 512 bytes gives 0.5 and keeps one decimal, while 3072 bytes
                    ' gives 3 and is rounded to whole kB.
                    If liSize < 1 Then
                        liSize = Format(liSize, "#.0")
                        lsLine = liSize.ToString & " kB"
                    ElseIf liSize >= 1 Then
                        liSize = Format(liSize, "#")
                        lsLine = liSize.ToString & " kB"
                    End If

                    lsDate = ""
                    ' Name characters 1-4, 5-6 and 7-8 (year, month, day) and 9-14 (hour, minute,
                    ' second) become a day-first date and time; the selection handler relies on
                    ' exactly this layout.
                    lsDate = Mid(lsFile, 7, 2) & "-" & Mid(lsFile, 5, 2) & "-" & Mid(lsFile, 1, 4)
                    lsDate = lsDate & " " & Mid(lsFile, 9, 2) & ":" & Mid(lsFile, 11, 2) & ":" & Mid(lsFile, 13, 2)


                    .Add(lsDate & " (" & lsLine & ")")

                Next liFile
            End If

        End With


    End Sub

    Private Sub lstLogbestanden_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkErrLog.Click, lstLogbestanden.SelectedIndexChanged

        Dim liRow As Integer
        Dim lbListBox As ListBox
        Dim lbCheckBox As CheckBox
        Dim lsControl As String = ""

        ' The sender is either the list or the checkbox; a failed cast is skipped by Resume Next
        ' and leaves lsControl empty, so the checkbox cast is tried next.
        On Error Resume Next
        lbListBox = CType(sender, ListBox)
        lsControl = lbListBox.Name
        If lsControl = "" Then
            lbCheckBox = CType(sender, CheckBox)
            lsControl = lbCheckBox.Name
        End If
        On Error GoTo 0

        Dim lsLogFile As String = ""


        ' With nothing selected, SelectedIndex is -1, the lookup fails silently and lsLogFile
        ' stays empty, so ticking the checkbox before choosing a file does nothing.
        On Error Resume Next
        If lsControl.ToLower = "lstlogbestanden" Then
            lsLogFile = lstLogbestanden.Items.Item(lstLogbestanden.SelectedIndex).ToString
        ElseIf lsControl.ToLower = "chkerrlog" Then
            lsLogFile = lstLogbestanden.Items.Item(lstLogbestanden.SelectedIndex).ToString
        End If
        On Error GoTo 0
        If lsLogFile = "" Then Exit Sub

        ' Reverses the layout from Load: characters 7-10, 4-5, 1-2, 12-13, 15-16 and 18-19 of the
        ' shown text rebuild the file name, and the size suffix is ignored.
        lsLogFile = Mid(lsLogFile, 7, 4) & Mid(lsLogFile, 4, 2) & Mid(lsLogFile, 1, 2) & Mid(lsLogFile, 12, 2) & Mid(lsLogFile, 15, 2) & Mid(lsLogFile, 18, 2)
        ' gsDirLogFiles is joined directly to the name, so it must end with a path separator.
        lsLogFile = gsDirLogFiles & lsLogFile & ".LOG"

        Cursor.Current = Cursors.WaitCursor

        Dim r As IO.StreamReader = New IO.StreamReader(lsLogFile)

        Dim lsaData() As String = Split(r.ReadToEnd, vbCrLf)

        r.Close()

        Me.lstInhoud.Items.Clear()

        If lsaData.Length > 0 Then

            For liRow = 1 To lsaData.Length

                ' Lines are trimmed first, so blank lines are dropped and the "LOG: " test sees
                ' the text without leading spaces.
                lsLogFile = lsaData(liRow - 1).ToString.Trim
                If lsLogFile <> "" Then
                    If Me.chkErrLog.Checked Then
                        If Mid(lsLogFile, 1, 5).ToUpper = "LOG: " Then lsLogFile = ""
                    End If
                End If

                If lsLogFile <> "" Then
                    lstInhoud.Items.Add(lsLogFile)
                End If

            Next liRow

        End If

        Cursor.Current = Cursors.Default

    End Sub

#Region "Printen"

    ''' <summary>
    ''' liFrom counts the lstInhoud lines already printed and liPage counts the pages; both carry
    ''' over between PrintPage calls.
    ''' </summary>
    Private liFrom As Integer
    Private liPage As Integer

    Private WithEvents docToPrint As New System.Drawing.Printing.PrintDocument

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        If Me.lstInhoud.Items.Count < 1 Then Exit Sub

        Dim DialogResult As DialogResult

        PrintDialog1.ShowHelp = False
        PrintDialog1.AllowCurrentPage = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.AllowPrintToFile = False

        PrintDialog1.Document = docToPrint
        DialogResult = PrintDialog1.ShowDialog()

        If DialogResult = Windows.Forms.DialogResult.OK Then
            If Me.lstInhoud.Items.Count > 0 Then
                ' Resetting both fields makes each print job start on page 1 with the first line,
                ' without the continuation title.
                liPage = 0
                liFrom = 0
                docToPrint.Print()
            End If
        End If
    End Sub

    Private Sub document_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles docToPrint.PrintPage

        Dim lsLine As String
        Dim liTopMargin As Double
        Dim liLineHgt As Integer
        Dim lsPage As String

        Dim lofont As Font

        liTopMargin = 20
        liLineHgt = 15

        liPage = liPage + 1

        lsPage = "- " & liPage.ToString & " -"

        lsLine = Me.lstLogbestanden.Items.Item(lstLogbestanden.SelectedIndex).ToString

        lofont = New Font("Arial", 14, FontStyle.Bold)

        lsLine = TEKST(320) & " " & lsLine
        ' A nonzero liFrom marks a continuation page, so TEKST(321) is added to the title.
        If liFrom > 0 Then
            lsLine = lsLine & " - " & TEKST(321)
        End If
        e.Graphics.DrawString(lsLine, lofont, System.Drawing.Brushes.Black, 30, liTopMargin)

        '..increase top margin for next text
        liTopMargin += (liLineHgt + 10)
        lofont = New Font("Arial", 10, FontStyle.Regular)

        While True

            liFrom = liFrom + 1
            ' liFrom is incremented before the test, so it is the 1-based number of the line about
            ' to be drawn.
            If liFrom > Me.lstInhoud.Items.Count Then Exit While

            lsLine = Me.lstInhoud.Items.Item(liFrom - 1).ToString


            'increase top margin
            liTopMargin += liLineHgt
            e.Graphics.DrawString(lsLine, lofont, System.Drawing.Brushes.Black, 30, liTopMargin)
            'If we have reach the margin then set 
            'hasMorePages to true and exit
            If liTopMargin > e.PageSettings.PrintableArea.Bottom - 100 Then
                e.Graphics.DrawString(lsPage, lofont, Brushes.Black, e.PageSettings.PrintableArea.Width / 2, _
e.PageSettings.PrintableArea.Bottom - 50)
                e.HasMorePages = True
                Exit Sub
            End If
        End While

        ' Only the last page reaches this point, where its page number is drawn once the lines run
        ' out.
        e.Graphics.DrawString(lsPage, lofont, Brushes.Black, e.PageSettings.PrintableArea.Width / 2, _
e.PageSettings.PrintableArea.Bottom - 50)

    End Sub

#End Region

End Class
