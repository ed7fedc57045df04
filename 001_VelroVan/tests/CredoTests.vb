''' <summary>Credo mode behind the licence check: the mode as a licensed start sets it, then the program's own code.</summary>
Public Class CredoTests
    Implements IDisposable

    ''' <summary>
    ''' Path of the one .CRE file the constructor writes. The drawings test derives its .CRI file
    ''' from it with ChangeExtension.
    ''' </summary>
    Private ReadOnly msCre As String

    Public Sub New()
        Omgeving.Start()
        Venster()
        ' gsModusCredo is global state, so Dispose sets it back to "0" after each test.
        gsModusCredo = "1"
        gsDirHotspotEditor = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HotspotEditor.exe")
        msCre = Path.Combine(Root, "Credo", "LIFT-9.CRE")
        ' One pipe-separated object line. The overview refresh that follows lists it by its second
        ' field, as the first test checks.
        File.WriteAllText(msCre, "LIFT-9|Lift 9 kantoor|Personenlift|5009|" & vbCrLf)
        frmHoofdmenu.mnObjectOverzichtVerversen.PerformClick()
    End Sub

    ''' <summary>
    ''' xUnit calls Dispose after each test, so Credo mode does not carry into the other test
    ''' classes.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        gsModusCredo = "0"
    End Sub

    <Fact>
    Public Sub CreAanmakenLeavesCreFilesThatTheOverviewPicksUp()
        Assert.Equal({"Lift 9 kantoor"}, frmHoofdmenu.ListBoxLiften.Items.Cast(Of Object).Select(Function(o) o.ToString))
        ' Credo2CRE.ini is the input for the CRE button: an [Objecten] section with one numbered
        ' object line.
        File.WriteAllText(gsDirConfig & "Credo2CRE.ini", "[Objecten]" & vbCrLf & "1=POMP-12|Pomp 12 gebouw A|Centrifugaalpomp|5001|" & vbCrLf)
        ' As the window's Load does in Credo mode.
        objCREToegevoegd.StartCREToegevoegd()
        Klik(frmHoofdmenu.btnCredoCREAanmaken)
        ' The new .CRE files arrive after the click returns, so the test waits, with a limit of
        ' 20, until the overview shows two items.
        WachtTot(Function() frmHoofdmenu.ListBoxLiften.Items.Count = 2, 20)
        Assert.Equal({"Lift 9 kantoor", "Pomp 12 gebouw A"}, frmHoofdmenu.ListBoxLiften.Items.Cast(Of Object).Select(Function(o) o.ToString))
    End Sub

    <Fact>
    Public Sub CreAanmakenRunsToTheEndOfALongList()
        ' The converter writes a line per object, far more than a pipe holds.
        File.WriteAllText(gsDirConfig & "Credo2CRE.ini", "[Objecten]" & vbCrLf & String.Join(vbCrLf, Enumerable.Range(1, 3000).Select(Function(i) i & "=POMP-" & i & "|Pomp " & i & "|Centrifugaalpomp|5001|")))
        Klik(frmHoofdmenu.btnCredoCREAanmaken)
        Dim lsLaatste As String = Path.Combine(Root, "Credo", "POMP-3000.CRE")
        ' POMP-3000.CRE comes from the last line, so its presence shows the run got through the
        ' whole list.
        WachtTot(Function() File.Exists(lsLaatste), 30)
        Assert.True(File.Exists(lsLaatste))
    End Sub

    <Fact>
    Public Sub TheDrawingsWindowListsAddsEditsMarksAndRemovesDrawings()
        Dim lsPlan As String = Path.Combine(Root, "Credo", "plan1.jpg")
        Dim lsNieuw As String = Path.Combine(Root, "Credo", "plan2.jpg")
        Dim lsWeg As String = Path.Combine(Root, "Credo", "weg.jpg")
        File.WriteAllText(lsPlan, "jpg") : File.WriteAllText(lsNieuw, "jpg")
        Dim lsCri As String = Path.ChangeExtension(msCre, "CRI")
        ' Each .CRI line is path|status|. plan1.jpg exists with status 2; weg.jpg has status 1 but
        ' was never written to disk.
        File.WriteAllText(lsCri, lsPlan & "|2|" & vbCrLf & lsWeg & "|1|" & vbCrLf)
        Dim lsHot As String = Path.Combine(Root, "Credo", "plan2_#CRE#_LIFT-9.HOT")
        ' Path.GetFileName keeps everything after the last backslash, so each .CRI line comes back
        ' as name|status|, for example plan1.jpg|2|.
        Dim Status = Function() File.ReadAllLines(lsCri).Select(Function(r) Path.GetFileName(r)).ToArray
        Dim loKleuren As New List(Of String)

        frmHoofdmenu.ListBoxLiften.SelectedIndex = 0
        ' The click opens CredoTekeningen modally. The handler drives the whole window and records
        ' the node colours after each step in loKleuren.
        BijDialogen(Sub() Klik(frmHoofdmenu.btnCredoVoorbewerken),
            Function(f)
                If Not TypeOf f Is CredoTekeningen Then Return False
                Dim loVenster As CredoTekeningen = DirectCast(f, CredoTekeningen)
                ' Nodes show the full path, so Kies matches on it. Single throws unless exactly
                ' one node has that text.
                Dim Kies = Sub(lsFile As String) loVenster.treDrawings.SelectedNode = loVenster.treDrawings.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = lsFile)
                ' Kleuren gives each node as file name=colour name, in tree order.
                Dim Kleuren = Function() String.Join(",", loVenster.treDrawings.Nodes.Cast(Of TreeNode).Select(Function(n) Path.GetFileName(n.Text) & "=" & n.ForeColor.Name))
                loKleuren.Add(Kleuren())
                ' A drawing from a file, without hotspots yet: still to do.
                Klik(loVenster.btnAddDrawing)
                loKleuren.Add(Kleuren())
                ' Edited in the hotspot editor: done.
                Kies(lsNieuw)
                Klik(loVenster.btnEditDrawing)
                loKleuren.Add(Kleuren())
                Kies(lsNieuw)
                loVenster.mnListSetBlue.PerformClick()
                loKleuren.Add(Kleuren())
                loVenster.mnListSetBlack.PerformClick()
                loKleuren.Add(Kleuren())
                Kies(lsNieuw)
                Klik(loVenster.btnDeleteHotspots)
                loKleuren.Add(Kleuren())
                Kies(lsWeg)
                Klik(loVenster.btnDelete)
                loKleuren.Add(Kleuren())
                Klik(loVenster.btnOK)
                Return True
            End Function,
            Function(f) Bestand(f, lsNieuw),
            Function(f) Beantwoord(f, DialogResult.Yes) And False)

        ' Seven snapshots, one per step: start; added plan2 (Blue); edited (Black); set Blue; set
        ' Black; hotspots deleted (Blue); weg.jpg removed from the tree.
        Assert.Equal({"plan1.jpg=Black,weg.jpg=Red",
                      "plan1.jpg=Black,weg.jpg=Red,plan2.jpg=Blue",
                      "plan1.jpg=Black,weg.jpg=Red,plan2.jpg=Black",
                      "plan1.jpg=Black,weg.jpg=Red,plan2.jpg=Blue",
                      "plan1.jpg=Black,weg.jpg=Red,plan2.jpg=Black",
                      "plan1.jpg=Black,weg.jpg=Red,plan2.jpg=Blue",
                      "plan1.jpg=Black,plan2.jpg=Blue"}, loKleuren)
        ' After OK the .CRI keeps plan1 at status 2 and stores plan2 at status 3. weg.jpg is gone.
        Assert.Equal({"plan1.jpg|2|", "plan2.jpg|3|"}, Status())
        ' The editor was given the hotspot file it made; deleting them keeps one backup.
        Assert.False(File.Exists(lsHot))
        Assert.True(File.Exists(Path.ChangeExtension(lsHot, "BAKDEL")))
        Assert.False(File.Exists(lsHot & "_FINISH"))
        Assert.True(frmHoofdmenu.Visible)
    End Sub

    ''' <summary>Chooses lsFile in the program's open-file dialog, as a user would, once it has settled.</summary>
    Private Function Bestand(ByVal loForm As Form, ByVal lsFile As String) As Boolean
        ' The open-file dialog appears as a form whose type name is DialogForm. Any other form is
        ' left to the other answers.
        If loForm.GetType.Name <> "DialogForm" Then Return False
        ' Ten rounds of 50 ms with events pumped let the dialog finish building before its
        ' controls are touched.
        For liWacht As Integer = 1 To 10
            Application.DoEvents() : Threading.Thread.Sleep(50)
        Next
        Dim loDialoog As OpenFileDialog = Application.OpenForms.OfType(Of CredoTekeningen).Single.OpenFileDialog1
        Dim loVlaggen As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' fileNameComboBox and OnClickOpenSaveButton are non-public FileDialog members, reached by
        ' reflection: the name is typed, then Open is pressed.
        DirectCast(GetType(FileDialog).GetField("fileNameComboBox", loVlaggen).GetValue(loDialoog), ComboBox).Text = lsFile
        GetType(FileDialog).GetMethod("OnClickOpenSaveButton", loVlaggen).Invoke(loDialoog, {loDialoog, EventArgs.Empty})
        Return True
    End Function
End Class
