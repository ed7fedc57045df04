''' <summary>
''' Checks the desktop start against the sample configuration, which Omgeving.Start copies to a
''' fresh folder before it runs Main2's steps. The globals read from VelroVan.ini are compared with
''' the sample's values, and the main window's inspector tree and tabs are built from them. The
''' comm-mode case runs the built program as its own process on a private X display with a window
''' manager. It waits for the log to show that Main returned, then has the handheld stub fetch a
''' round over TCP to show the listener still serves. Deleting a required folder makes the folder
''' check fail.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub TheSampleConfigurationStartsTheDesktopProgram()
        Omgeving.Start()
        Assert.Equal("127.0.0.1", gsMyIp)
        Assert.Equal(1130, gsPPCPort)
        Assert.Equal(2, giNrPoorten)
        ' gsPoorten counts from 0, so entry 1 is the second of the two ports, while
        ' gsInspectorInfo counts from 1: entry 1 is JAN and entry 2 is PIET.
        Assert.Equal(1123, gsPoorten(1).Number)
        Assert.Equal(ProperPath(Path.Combine(Root, "Versturen")), gsDirDataSend)
        Assert.Equal(2, giNrInspectorInfo)
        Assert.Equal("JAN", gsInspectorInfo(1).Nickname)
        Assert.Equal("Piet Pietersen", gsInspectorInfo(2).Name)
        ' The desktop start makes each inspector's send folders.
        Assert.True(Directory.Exists(Path.Combine(Root, "Versturen", "PIET", "POCKETLRS")))

        frmHoofdmenu.LoadInspecteurs()
        Assert.Equal({"JAN", "PIET"}, frmHoofdmenu.ListViewInspecteurs.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal("PIET", frmHoofdmenu.TabControl1.TabPages(gsInspectorInfo(2).Tab).Text)
    End Sub

    <Fact>
    Public Sub CommModeRunsOnAfterItsWindowHidesAndServesAHandheld()
        Omgeving.Start()
        Dim liPoort As Integer = VrijePoort()
        IniFile1.WriteString("TCP/IP", "PPC_port", liPoort.ToString)
        File.WriteAllText(Path.Combine(Root, "config", "VelroVan.log"), "")
        File.WriteAllText(Path.Combine(Root, "Versturen", "JAN", "POCKETLRS", "RONDE18.ISP"), "1|R-18|")
        ' A display of its own with a window manager, which activates the window as a desktop does,
        ' so that comm mode hides it and Main2 returns.
        Dim loXvfb As Process = Process.Start(New ProcessStartInfo("Xvfb", "-displayfd 1 -screen 0 1280x1024x24") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim loInfo As New ProcessStartInfo("openbox") With {.UseShellExecute = False}
        ' With -displayfd 1, Xvfb prints the number of the display it chose on its standard
        ' output, so a first line of 5 makes DISPLAY ":5".
        loInfo.EnvironmentVariables("DISPLAY") = ":" & loXvfb.StandardOutput.ReadLine()
        Dim loOpenbox As Process = Process.Start(loInfo)
        ' Reusing loInfo keeps the DISPLAY set for openbox, so the program's window appears where
        ' the window manager can activate it.
        loInfo.FileName = "mono"
        loInfo.Arguments = """" & Path.Combine(Voorbeeld, "..", "src", "bin", "Debug", "net48", "VelroVan.exe") & """ -CM -L " & Path.Combine(Root, "config")
        loInfo.RedirectStandardOutput = True
        Dim loProgram As Process = Process.Start(loInfo)
        Dim loConsole As New Text.StringBuilder
        AddHandler loProgram.OutputDataReceived, Sub(s, e) loConsole.AppendLine(e.Data)
        loProgram.BeginOutputReadLine()
        Try
            WachtTot(Function() Directory.GetFiles(gsDirLogFiles, "*.LOG").Any(Function(f) File.ReadAllText(f).Contains("Einde sub MAIN")), 60)
            ' The pause gives a program that stopped together with Main2 time to exit before the
            ' HasExited check.
            Threading.Thread.Sleep(3000)
            Assert.False(loProgram.HasExited, "comm mode ended with Main2")
            Dim loFetch = Handheld(liPoort, "JAN", "POCKETLRS", "fetch", Path.Combine(Root, "jan"))
            Assert.Equal(0, loFetch.Code)
            Assert.Contains("Unpacked RONDE18.ISP", loFetch.Uitvoer)
            Assert.Contains("Aangemeld: JAN", loConsole.ToString)
            Assert.True(File.Exists(Path.Combine(Root, "Tussen", "Status", "RUNNING.RUN")))
        Finally
            For Each loProces As Process In {loProgram, loOpenbox, loXvfb}
                If Not loProces.HasExited Then loProces.Kill()
            Next
        End Try
    End Sub

    <Fact>
    Public Sub AMissingFolderStopsTheStart()
        Omgeving.Start(lbService:=True)
        Directory.Delete(Path.Combine(Root, "DataPocketLRS"))
        Assert.False(ControleerMappen("START"))
    End Sub
End Class
