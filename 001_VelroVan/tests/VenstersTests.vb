''' <summary>The windows of the File and Config menus and the restart reason, each opened as the program opens it.</summary>
Public Class VenstersTests
    ''' <summary>
    ''' Each test starts from the state that Omgeving.Start and Venster set up, so no test depends
    ''' on files or windows left by another.
    ''' </summary>
    Public Sub New()
        Omgeving.Start()
        Venster()
    End Sub

    <Fact>
    Public Sub LogFilesAreListedNewestFirstWithTheirSize()
        ' The file name is the log's start time: 20261201120000 is listed as "01-12-2026
        ' 12:00:00". Its 1024 bytes are shown as "1 kB".
        File.WriteAllText(Path.Combine(gsDirLogFiles, "20261201120000.LOG"), New String("x"c, 1024))
        ' About 3050 bytes in total, so it is listed as "3 kB". The "LOG:" line is the one the
        ' checkbox hides.
        File.WriteAllText(Path.Combine(gsDirLogFiles, "20261202120000.LOG"), "Start RALVORIA Server" & vbCrLf & "LOG: 12/02/2026: detail" & vbCrLf & New String("x"c, 3000))
        Dim lsLijst As String() = Nothing, lsZonderLog As String() = Nothing, lsAlles As String() = Nothing
        InVenster(Of Logbestanden)(Sub() frmHoofdmenu.mnLogbestanden.PerformClick(),
            Sub(f)
                lsLijst = f.lstLogbestanden.Items.Cast(Of String).ToArray
                f.lstLogbestanden.SelectedIndex = Array.IndexOf(lsLijst, "02-12-2026 12:00:00 (3 kB)")
                ' Only the first two lines are read, so the 3000-character padding line is never
                ' compared.
                lsZonderLog = f.lstInhoud.Items.Cast(Of String).Take(2).ToArray
                Klik(f.chkErrLog)
                lsAlles = f.lstInhoud.Items.Cast(Of String).Take(2).ToArray
            End Sub)
        ' Only the two December files are kept, so other logs in the folder don't disturb the
        ' newest-first check.
        Assert.Equal({"02-12-2026 12:00:00 (3 kB)", "01-12-2026 12:00:00 (1 kB)"}, lsLijst.Where(Function(r) r.Contains("-12-2026 12:00:00")))
        ' The error log lines are left out until the box is cleared.
        Assert.Equal({"Start RALVORIA Server"}, lsZonderLog.Take(1))
        Assert.DoesNotContain("LOG: 12/02/2026: detail", lsZonderLog)
        Assert.Equal({"Start RALVORIA Server", "LOG: 12/02/2026: detail"}, lsAlles)
    End Sub

    <Fact>
    Public Sub AChangeFileIsShownAndDeletedWithItsCopies()
        Dim lsNaam As String = "RONDE17_261201120000.LWI"
        ' The lines are date, time, inspector and remarks. "##" separates the two remarks, and
        ' both must appear in the shown content.
        File.WriteAllText(Path.Combine(gsDirWijzigingen, lsNaam), "01-12-2026" & vbCrLf & "12:00" & vbCrLf & "Jan Jansen" & vbCrLf & "Deur klemt##Lamp kapot" & vbCrLf)
        ' An empty copy with the same name in the handheld results folder; the delete must remove
        ' this one as well.
        File.WriteAllText(Path.Combine(gsDirResultsPocketLRS, lsNaam), "")
        Dim lsInhoud As String = ""
        InVenster(Of WijzigingBestanden)(Sub() frmHoofdmenu.mnWijzigingOpmerkingbestanden.PerformClick(),
            Sub(f)
                ' The entry is built from the file name: "RONDE17_261201120000" gives "01-12-2026
                ' 12:00:00 RONDE17".
                Assert.Equal({"01-12-2026 12:00:00 RONDE17"}, f.lstLogbestanden.Items.Cast(Of String))
                f.lstLogbestanden.SelectedIndex = 0
                lsInhoud = String.Join("|", f.lstInhoud.Items.Cast(Of String))
                Klik(f.btnDelete)
                Assert.Equal(0, f.lstLogbestanden.Items.Count)
            End Sub,
            Function(f) Beantwoord(f, DialogResult.Yes) And False)
        Assert.Contains("Deur klemt", lsInhoud)
        Assert.Contains("Lamp kapot", lsInhoud)
        Assert.False(File.Exists(Path.Combine(gsDirWijzigingen, lsNaam)))
        Assert.False(File.Exists(Path.Combine(gsDirResultsPocketLRS, lsNaam)))
    End Sub

    <Fact>
    Public Sub VersionsComeFromWhatTheHandheldConnectionsWrote()
        File.WriteAllText(gsDirConfig & "VersionPocketLRS.ini", "[JAN]" & vbCrLf & "Version=3.2" & vbCrLf & "Date=01-12-2026 12:00" & vbCrLf)
        Dim lsRijen As New List(Of String), liPaginas As Integer
        InVenster(Of VersieOverzicht)(Sub() frmHoofdmenu.OverzichtVersiesEnCommunicatieToolStripMenuItem.PerformClick(),
            Sub(f)
                ' Each grid row is flattened to its cell values joined by "|", so an empty cell
                ' leaves two bars next to each other.
                lsRijen.AddRange(f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))))
                ' Printed to a preview, on the printer the print dialog offers.
                Dim loDocument As Printing.PrintDocument = GetType(VersieOverzicht).GetField("_docToPrint", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                ' A preview controller renders the pages in memory, which lets the page count be
                ' read afterwards instead of sending output to a printer.
                loDocument.PrintController = New Printing.PreviewPrintController
                BijDialogen(Sub() Klik(f.btnPrint),
                    Function(d)
                        ' Only the print dialog is answered with OK; no other window is handled
                        ' here.
                        If d.GetType.Name <> "DialogForm" Then Return False
                        d.DialogResult = DialogResult.OK
                        Return True
                    End Function)
                liPaginas = DirectCast(loDocument.PrintController, Printing.PreviewPrintController).GetPreviewPageInfo.Length
            End Sub)
        Assert.Contains("JAN|3.2|01-12-2026 12:00", lsRijen)
        ' A device missing from VersionPocketLRS.ini still gets a row, with its version and date
        ' empty.
        Assert.Contains("PIET||", lsRijen)
        Assert.NotEqual(0, liPaginas)
    End Sub

    <Fact>
    Public Sub TheLicenceIsShownAsNotValidAndClosingKeepsTheProgram()
        Dim lsMachine As String = "", lsModules As String = ""
        BijDialogen(Sub() frmHoofdmenu.mnLicentie.PerformClick(),
            Function(f)
                If Not TypeOf f Is LicentieInfo Then Return False
                lsMachine = DirectCast(f, LicentieInfo).lblInfo2.Text
                lsModules = DirectCast(f, LicentieInfo).lblInfo1.Text
                Klik(DirectCast(f, LicentieInfo).btnOK)
                Return True
            End Function)
        Assert.Equal("nvt", lsMachine)
        Assert.DoesNotContain(TEKST(1713), lsModules)
        ' Closing the licence window with OK must leave the main menu open.
        Assert.True(frmHoofdmenu.Visible)
    End Sub

    <Fact>
    Public Sub TheRestartReasonGoesIntoTheLog()
        ' Melding is cleared so the check at the end sees only what this run set.
        Melding = ""
        InVenster(Of RedenStoppen)(Sub() frmRedenStoppen.ShowDialog(),
            Sub(f)
                ' The first click is made with both boxes still empty; the second one follows
                ' after they are filled.
                Klik(f.btnStart)
                f.txtNaam.Text = "Tester" : f.txtReden.Text = "Nieuwe versie"
                Klik(f.btnStart)
            End Sub,
            Function(f) Beantwoord(f, DialogResult.OK))
        Assert.Equal(TEKST(335), Melding)
        ' The name and reason must be the last two lines written to the dump file, each ending in
        ' CR LF.
        Assert.EndsWith("Naam opstarter: Tester" & vbCrLf & "Reden afsluiten: Nieuwe versie" & vbCrLf, File.ReadAllText(gsDumpfile))
    End Sub
End Class
