Imports System.Net.Sockets

''' <summary>The handheld jobs through the program's listener, with the stand-in handheld as the device.</summary>
Public Class HandheldTests
    ''' <summary>
    ''' Ports come from VrijePoort for each test. gsPoorten(0) is the data port the server hands to
    ''' an accepted client, as the [ACCEPTED] answer shows.
    ''' </summary>
    Public Sub New()
        Omgeving.Start()
        gsPPCPort = VrijePoort()
        gsPoorten(0).Number = VrijePoort()
        gsPoorten(1).Number = VrijePoort()
        ' Reading Handle forces the main window's handle to exist before the listener starts.
        Dim loHandle As IntPtr = frmHoofdmenu.Handle
        frmHoofdmenu.LoadInspecteurs()
        frmHoofdmenu.LoadInspecties()
        ' NewClientTimer is enabled before StartPPC.
        frmHoofdmenu.NewClientTimer.Enabled = True
        objPPC.StartPPC()
    End Sub

    <Fact>
    Public Sub AKnownInspectorIsAcceptedAndAnUnknownOneRefused()
        ' Handheld returns the run's exit Code and its Uitvoer output, which the asserts search.
        Dim loJan = Handheld(gsPPCPort, "JAN", "POCKETLRS", "ping")
        Assert.Contains("[Pinged]", loJan.Uitvoer)
        ' KEES is not among the loaded inspectors, so the logon is refused and the run ends with
        ' code 1.
        Dim loKees = Handheld(gsPPCPort, "KEES", "POCKETLRS", "fetch", Path.Combine(Root, "kees"))
        Assert.Equal(1, loKees.Code)
        Assert.Contains("< [NOTACCEPTED]", loKees.Uitvoer)
        Dim loPiet = Handheld(gsPPCPort, "PIET", "BSTCEPLUS", "fetch", Path.Combine(Root, "piet"))
        Assert.Equal(0, loPiet.Code)
        ' The accepted answer carries the data port followed by |.
        Assert.Contains("< [ACCEPTED]" & gsPoorten(0).Number & "|", loPiet.Uitvoer)
        Assert.Contains("< [NODATA]", loPiet.Uitvoer)

        ' A restart is not taken from a client that never logged on: the server answers its ping.
        Using loVreemd As New TcpClient(New Net.IPEndPoint(Net.IPAddress.Parse("127.0.0.2"), 0))
            loVreemd.Connect("127.0.0.1", gsPPCPort)
            ' 15 is the byte length of "[Restart][Ping]".
            loVreemd.GetStream().Write(Text.Encoding.ASCII.GetBytes("[Restart][Ping]"), 0, 15)
            WachtTot(Function() loVreemd.Available > 0, 10)
            ' The upper bound is Available - 1, so the array holds exactly the bytes waiting.
            Dim laAntwoord(loVreemd.Available - 1) As Byte
            loVreemd.GetStream().Read(laAntwoord, 0, laAntwoord.Length)
            Assert.StartsWith("[Pinged]", Text.Encoding.ASCII.GetString(laAntwoord))
        End Using
    End Sub

    <Fact>
    Public Sub AnAsbestosProjectKeepsItsAttachmentsAndLocationInsideTheResultsFolder()
        Dim lsMap As String = Path.Combine(Root, "jan")
        Directory.CreateDirectory(lsMap)
        Dim lsAsb As String = Path.Combine(lsMap, "P7.ASB"), lsFoto As String = Path.Combine(lsMap, "foto1.jpg")
        ' A file beside the inspector's receive folder, and a location outside the results folder.
        Dim lsBuiten As String = Path.Combine(gsDirDataReceived, "buiten.txt"), lsElders As String = Path.Combine(Root, "elders")
        File.WriteAllText(lsBuiten, "server")
        File.WriteAllText(lsFoto, "jpg")
        ' The 78 line names a location outside the results folder. The 10|0| lines are
        ' attachments, the second climbing out of the folder with "..\".
        File.WriteAllText(lsAsb, "78|" & lsElders & "|" & vbCrLf & "10|0|foto1.jpg|" & vbCrLf & "10|0|..\buiten.txt|" & vbCrLf)
        Assert.Equal(0, Handheld(gsPPCPort, "JAN", "ASBESTCE", "push", lsAsb, lsFoto).Code)
        Dim lsProject As String = Path.Combine(gsDirResultsAsbest, "P7")
        Assert.True(File.Exists(Path.Combine(lsProject, "P7.ASB")))
        Assert.True(File.Exists(Path.Combine(lsProject, "foto1.jpg")))
        ' The file outside stays where it was and is not copied in. The outside location is not
        ' created.
        Assert.True(File.Exists(lsBuiten))
        Assert.False(File.Exists(Path.Combine(gsDirResultsAsbest, "buiten.txt")))
        Assert.False(Directory.Exists(lsElders))
    End Sub

    <Fact>
    Public Sub AnAssignedRoundIsFetchedConfirmedAndItsResultRouted()
        Dim lsRonde As String = Path.Combine(gsDirDataPocketLRS, "RONDE17.ISP")
        File.WriteAllText(lsRonde, "1|R-17|Ronde 17|" & vbCrLf)
        Assert.Equal("0", DeEncryptFile(lsRonde, "ENCRYPT"))
        ' A background with a hotspot file too short to hold a header goes as it is.
        File.WriteAllText(Path.Combine(gsDirDataPocketLRS, "plan.svg"), "<svg/>")
        ' The .hot file holds only a type line and a background name.
        File.WriteAllText(Path.Combine(gsDirDataPocketLRS, "RONDE17.hot"), "SVG" & vbCrLf & "plan.svg")
        frmHoofdmenu.LoadInspecties()
        frmHoofdmenu.ListViewInspecteurs.SelectedNode = frmHoofdmenu.ListViewInspecteurs.Nodes(0)
        frmHoofdmenu.ListBoxInspectieronden.SelectedIndex = 0
        Klik(frmHoofdmenu.btnSend)
        Dim lsVerzend As String = Path.Combine(Root, "Versturen", "JAN", "POCKETLRS", "RONDE17.ISP")
        Assert.True(File.Exists(lsVerzend))
        ' The hotspot file is copied unchanged beside the sent round.
        Assert.Equal("SVG" & vbCrLf & "plan.svg", File.ReadAllText(Path.ChangeExtension(lsVerzend, "hot")))
        ' gcKleurenHistory steps per stage: 1 after sending, 2 after the fetch, 3 after the result
        ' arrives. Received lines use 4.
        Assert.Equal(gcKleurenHistory(1), Geschiedenis(1, 0).Items(0).ForeColor)

        Dim loFetch = Handheld(gsPPCPort, "JAN", "POCKETLRS", "fetch", Path.Combine(Root, "jan"))
        Assert.Equal(0, loFetch.Code)
        Assert.Contains("1|R-17|Ronde 17|", loFetch.Uitvoer)
        ' The fetch removes the round from the send folder.
        Assert.False(File.Exists(lsVerzend))
        Assert.Equal(gcKleurenHistory(2), Geschiedenis(1, 0).Items(0).ForeColor)

        Dim lsLdr As String = Path.Combine(Root, "jan", "RONDE17.LDR")
        File.WriteAllText(lsLdr, "resultaat" & vbCrLf)
        Assert.Equal(0, Handheld(gsPPCPort, "JAN", "POCKETLRS", "push", lsLdr).Code)
        Assert.True(File.Exists(Path.Combine(gsDirResultsPocketLRS, "RONDE17.LDR")))
        ' The result's UTV is written from Inspectors.ini.
        Assert.Equal({"JAN", "Jan Jansen"}, File.ReadAllLines(Path.Combine(gsDirResultsPocketLRS, "RONDE17.UTV")).Take(2))
        Assert.Equal(gcKleurenHistory(3), Geschiedenis(1, 0).Items(0).ForeColor)
        Dim loOntvangen As ListView = Geschiedenis(1, 1)
        ' The received line shows the round with the .ISP extension, though a .LDR was pushed.
        Assert.EndsWith("(Pocket LRS): RONDE17 (RONDE17.ISP)", loOntvangen.Items(0).Text)
        Assert.Equal(gcKleurenHistory(4), loOntvangen.Items(0).ForeColor)
    End Sub
End Class
