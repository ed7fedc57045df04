''' <summary>The main window's jobs through its own handlers.</summary>
Public Class HoofdmenuTests
    ''' <summary>
    ''' Each test starts from a fresh environment and main window.
    ''' </summary>
    Public Sub New()
        Omgeving.Start()
        Venster()
    End Sub

    <Fact>
    Public Sub ChoosingInspectorsPaintsOneOrTogglesSeveral()
        Dim loTree As TreeView = frmHoofdmenu.ListViewInspecteurs
        loTree.SelectedNode = loTree.Nodes(0)
        loTree.SelectedNode = loTree.Nodes(1)
        ' DefBackColor marks a chosen node and the tree's own BackColor an unchosen one. After
        ' picking node 1, only node 1 is marked.
        Assert.Equal({loTree.BackColor, DefBackColor}, loTree.Nodes.Cast(Of TreeNode).Select(Function(n) n.BackColor))

        ' With SelectieInspecteurs=1 each click toggles; the timer lets the same node be clicked again.
        gsInspecteursLijstMultiSelect = "1"
        loTree.SelectedNode = loTree.Nodes(0)
        ' The timer clears SelectedNode, with a limit of 3. Node 0 is now marked, and node 1 from
        ' before stays marked.
        WachtTot(Function() loTree.SelectedNode Is Nothing, 3)
        Assert.Equal({DefBackColor, DefBackColor}, loTree.Nodes.Cast(Of TreeNode).Select(Function(n) n.BackColor))
        loTree.SelectedNode = loTree.Nodes(1)
        ' Selecting node 1 again unmarks it.
        Assert.Equal(loTree.BackColor, loTree.Nodes(1).BackColor)
    End Sub

    <Fact>
    Public Sub RoundsArePickedOneAtATimeOnlyWhenTheyGoToChosenObjects()
        ' Database mode is global and is reset at the end. It is not in a Finally, so a failing
        ' assert would leave it at "1".
        gsModusDatabase = "1"
        frmHoofdmenu.SetListboxInspectierondenMultiExtended()
        Assert.Equal(SelectionMode.One, frmHoofdmenu.ListBoxInspectieronden.SelectionMode)
        frmHoofdmenu.chkAlleenDefinities.Checked = True
        Assert.Equal(SelectionMode.MultiExtended, frmHoofdmenu.ListBoxInspectieronden.SelectionMode)
        frmHoofdmenu.chkAlleenDefinities.Checked = False
        gsModusDatabase = "0"
    End Sub

    <Fact>
    Public Sub HistoryLinesChangeStatusAreDeletedAndCleanedUp()
        Dim lsMap As String = Path.Combine(Root, "Versturen", "JAN")
        ' The same dd-MM-yyyy HH:mm:ss format as the line texts, ten days back.
        Dim lsOud As String = Now.AddDays(-10).ToString("dd-MM-yyyy HH:mm:ss")
        ' Five pipe-separated lines. The last field is what mnVerzendenStatus3 sets, turning the
        ' first line's 1 into 3.
        File.WriteAllText(Path.Combine(lsMap, "History.dat"), String.Join(vbCrLf, {
            "ASEND|3|" & Now.ToString("dd-MM-yyyy HH:mm:ss") & " (BST): P1 (A.BST)|1",
            "ASEND|2|" & Now.AddMinutes(-1).ToString("dd-MM-yyyy HH:mm:ss") & " (Pocket LRS): R9 (R9.isp)|2",
            "ASEND|2|" & Now.AddMinutes(-1).ToString("dd-MM-yyyy HH:mm:ss") & " (Pocket LRS): R8 (R8.isp)|6",
            "ASEND|1|" & Now.AddMinutes(-2).ToString("dd-MM-yyyy HH:mm:ss") & " (BST): P3 (C.BST)|3",
            "ASEND|0|" & lsOud & " (BST): P4 (D.BST)|3"}))
        File.WriteAllText(Path.Combine(lsMap, "POCKETLRS", "R9.ISP"), "")
        frmHoofdmenu.LoadInspecteurs()
        ' Showing the first inspector's tab makes Geschiedenis(1, 0) the list that is driven.
        frmHoofdmenu.TabControl1.SelectedIndex = gsInspectorInfo(1).Tab
        Dim loLijst As ListView = Geschiedenis(1, 0)

        loLijst.Items(0).Selected = True
        frmHoofdmenu.mnVerzendenStatus3.PerformClick()
        Assert.EndsWith("(A.BST)|3", Split(File.ReadAllText(Path.Combine(lsMap, "History.dat")), vbCrLf)(0))

        ' A sent Pocket LRS round is also taken back from the handheld at its next session; one that
        ' the planning already took back is not.
        loLijst.Items(1).Selected = True
        loLijst.Items(2).Selected = True
        frmHoofdmenu.mnHistoryVerzendenVerwijder.PerformClick()
        ' The date-time takes 19 characters and " (BST): " 8 more, so Mid at 28 for 2 characters
        ' reads the project name.
        Assert.Equal({"P1", "P3", "P4"}, loLijst.Items.Cast(Of ListViewItem).Select(Function(i) Mid(i.Text, 28, 2)))
        Assert.Equal(gcKleurenHistory(3), loLijst.Items(0).ForeColor)
        Assert.False(File.Exists(Path.Combine(lsMap, "POCKETLRS", "R9.ISP")))
        ' Only R9.ISP is named. R8's line has 6 as its last field.
        Assert.Equal("R9.ISP", File.ReadAllText(Path.Combine(lsMap, "POCKETLRS", "DeleteProject.del")).Trim)

        ' Lines older than [History] OpschonenVerzonden (5) days go.
        frmHoofdmenu.mnOpschonenHistorie.PerformClick()
        ' Five lines minus the two deleted leaves three; P4, ten days old, goes, leaving two.
        Assert.Equal(2, loLijst.Items.Count)
        Assert.DoesNotContain(lsOud, File.ReadAllText(Path.Combine(lsMap, "History.dat")))
    End Sub

    <Fact>
    Public Sub ARoundShowsItsInformationAndIsDeleted()
        File.WriteAllText(Path.Combine(gsDirDataPocketLRS, "R5.ISP"), "1|R-5|Ronde vijf|" & vbCrLf)
        DeEncryptFile(Path.Combine(gsDirDataPocketLRS, "R5.ISP"), "ENCRYPT")
        frmHoofdmenu.LoadInspecties()
        frmHoofdmenu.ListBoxInspectieronden.SelectedIndex = 0
        ' The information message holds text 284 followed by the round's name.
        BijDialogen(Sub() frmHoofdmenu.InformatieToolStripMenuItem.PerformClick(), Function(f) Beantwoord(f, DialogResult.OK))
        Assert.Contains(TEKST(284) & " Ronde vijf", Melding)

        ' Tab 0 is selected before the round is deleted.
        frmHoofdmenu.TabControl1.SelectedIndex = 0
        BijDialogen(Sub() frmHoofdmenu.mnInspVerwijderen.PerformClick(), Function(f) Beantwoord(f, DialogResult.Yes))
        Assert.False(File.Exists(Path.Combine(gsDirDataPocketLRS, "R5.ISP")))
        Assert.Equal(0, frmHoofdmenu.ListBoxInspectieronden.Items.Count)
    End Sub

    <Fact>
    Public Sub InspectorDetailsComeFromTheTabMenu()
        ' Selects the second inspector's tab, whose details the menu item shows.
        frmHoofdmenu.TabControl1.SelectedIndex = gsInspectorInfo(2).Tab
        BijDialogen(Sub() frmHoofdmenu.mnTabbladInspecteursToonGegevens.PerformClick(), Function(f) Beantwoord(f, DialogResult.OK))
        Assert.Contains(TEKST(282) & " Piet Pietersen", Melding)
        Assert.Contains(TEKST(288) & " piet@ralvoria.nl", Melding)
    End Sub

    <Fact>
    Public Sub TheTimersReportTheConnectionProcessedResultsAndApexMail()
        ' Only a change of the internet connection is reported. Lines that other threads hand in
        ' while a check lets events run are not counted.
        Dim Meldingen = Function() frmHoofdmenu.ListBoxProgress.Items.Cast(Of Object).Count(Function(o) o.ToString.Contains(TEKST(275)) Or o.ToString.Contains(TEKST(276)))
        Dim liRegels As Integer = Meldingen()
        ' From "-1", the first tick's result differs and is reported. The second tick gives the
        ' same result and is not: two ticks, one line.
        gsMeldingInternetAfwezig = "-1"
        ' Ticked one after the other: a tick lets events run, so a fast timer would start the next
        ' check inside the first. A proxy that refuses keeps the answer the same for both checks.
        Dim loProxy As Net.IWebProxy = Net.WebRequest.DefaultWebProxy
        ' Loopback port 1 as proxy, restored in Finally.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:1")
        Try
            For liTick As Integer = 1 To 2
                Klik_Timer(frmHoofdmenu.tmrInternetVerbinding)
            Next
        Finally
            Net.WebRequest.DefaultWebProxy = loProxy
        End Try
        Assert.Equal(liRegels + 1, Meldingen())

        ' A Pocket LRS result turns "processed" once its .LDR has left ResultsPocketLRS.
        Dim loOntvangen As ListView = Geschiedenis(1, 1)
        loOntvangen.Items.Add(Now.ToString("dd-MM-yyyy HH:mm:ss") & " (Pocket LRS): R7 (R7.ISP)").ForeColor = gcKleurenHistory(4)
        File.WriteAllText(Path.Combine(gsDirResultsPocketLRS, "R7.LDR"), "")
        Klik_Timer(frmHoofdmenu.tmrCheckVerwerkenLRSManager)
        ' The line keeps colour 4 while R7.LDR is still there. Once the file is deleted, the next
        ' tick turns it to 5.
        Assert.Equal(gcKleurenHistory(4), loOntvangen.Items(0).ForeColor)
        File.Delete(Path.Combine(gsDirResultsPocketLRS, "R7.LDR"))
        Klik_Timer(frmHoofdmenu.tmrCheckVerwerkenLRSManager)
        Assert.Equal(gcKleurenHistory(5), loOntvangen.Items(0).ForeColor)

        ' An APEX report marker becomes a mail to its inspector.
        Using loSmtp As New SmtpOntvanger
            gsEmailSMTPPort = loSmtp.Poort.ToString
            ' The marker sits in the first inspector's APEX folder and carries number 4711. Its
            ' mail goes to that inspector and names the number.
            Dim lsMarker As String = Path.Combine(Root, "Versturen", "JAN", "APEXProjects_A", "APEX_O_4711.MAIL")
            File.WriteAllText(lsMarker, "")
            Klik_Timer(frmHoofdmenu.tmrCheckAPEXMailToSentService)
            Assert.False(File.Exists(lsMarker))
            Assert.Contains("4711", loSmtp.Berichten.Single())
            Assert.Contains("<jan@ralvoria.nl>", loSmtp.Berichten.Single())
        End Using
    End Sub

    <Fact>
    Public Sub ExitAsksFirstAndNoKeepsTheProgram()
        ' Answering No keeps the program running. Melding holds the question, text 16.
        BijDialogen(Sub() frmHoofdmenu.mnExit1.PerformClick(), Function(f) Beantwoord(f, DialogResult.No))
        Assert.Equal(TEKST(16), Melding)
    End Sub
End Class
