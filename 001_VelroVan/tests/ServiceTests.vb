Public Class ServiceTests
    <Fact>
    Public Sub MonoServiceStartsTheServiceAndARestartTokenEndsIt()
        Omgeving.Start(lbService:=True)
        ' The service program reads RALVORIAService.ini beside itself, so it runs from a copy.
        Dim lsProgram As String = Path.Combine(Root, "program")
        Directory.CreateDirectory(lsProgram)
        For Each lsFile As String In Directory.GetFiles(Path.Combine(Voorbeeld, "..", "src", "bin", "Debug", "net48"))
            File.Copy(lsFile, Path.Combine(lsProgram, Path.GetFileName(lsFile)))
        Next
        File.WriteAllText(Path.Combine(lsProgram, "RALVORIAService.ini"), "[General]" & vbCrLf & "CommandLine=" & Path.Combine(Root, "config") & vbCrLf & "[ModeActive]" & vbCrLf & "XMLSyrilin=1" & vbCrLf)
        Dim liPoort As Integer = VrijePoort()
        IniFile1.WriteString("TCP/IP", "PPC_port", liPoort.ToString)

        Dim loService As Process = Process.Start(New ProcessStartInfo("mono-service", "--no-daemon -l:" & Path.Combine(Root, "service.lock") & " VelroVanService.exe") With {.WorkingDirectory = lsProgram, .UseShellExecute = False})
        Try
            Dim lsRunning As String = Path.Combine(Root, "Tussen", "Status", "RUNNING.RUN")
            WachtTot(Function() File.Exists(lsRunning) AndAlso File.ReadAllText(lsRunning).Contains("gsDirConfig="), 30)
            Assert.True(File.Exists(lsRunning), "OnStart did not start the heartbeat")
            Assert.Contains("gsDirConfig=" & gsDirConfig, File.ReadAllText(lsRunning))
            ' A handheld fetches its round through the service, which leaves the status for the window.
            Directory.CreateDirectory(Path.Combine(Root, "Versturen", "JAN", "POCKETLRS"))
            File.WriteAllText(Path.Combine(Root, "Versturen", "JAN", "POCKETLRS", "RONDE18.ISP"), "1|R-18|")
            Assert.Equal(0, Handheld(liPoort, "JAN", "POCKETLRS", "fetch", Path.Combine(Root, "jan")).Code)
            ' The server removes the sent file and writes the status on its own thread after the fetch.
            Dim lsRonde As String = Path.Combine(Root, "Versturen", "JAN", "POCKETLRS", "RONDE18.ISP")
            Dim loStatus As Func(Of IEnumerable(Of String)) = Function() Directory.GetFiles(Path.Combine(Root, "Tussen", "Status"), "*.ST").Select(Function(f) File.ReadAllText(f))
            WachtTot(Function() Not File.Exists(lsRonde) AndAlso loStatus().Contains("SEND|JAN|RONDE18.ISP|POCKETLRS||" & vbCrLf), 30)
            Assert.False(File.Exists(lsRonde))
            Assert.Contains("SEND|JAN|RONDE18.ISP|POCKETLRS||" & vbCrLf, loStatus())

            ' With XMLSyrilin=1 the service imports what Syrilin drops in the import folder.
            File.WriteAllText(Path.Combine(Root, "Syrilin", "Import", "A1.XML"), SyrilinTests.SyrilinXml("JAN", "P-1"))
            ' The import copies the file to the backup folder first and then deletes it.
            WachtTot(Function() File.Exists(Path.Combine(Root, "Syrilin", "Backup", "A1.XML")) AndAlso Not File.Exists(Path.Combine(Root, "Syrilin", "Import", "A1.XML")), 30)
            Assert.True(File.Exists(Path.Combine(Root, "Versturen", "JAN", "ASBESTCE", "P-1.ASB")))
            Assert.False(File.Exists(Path.Combine(Root, "Syrilin", "Import", "A1.XML")))

            ' The restart timer made the Semaphore folder; a token there ends the service with 1.
            File.WriteAllText(Path.Combine(Root, "Semaphore", "RESTART"), "")
            Assert.True(loService.WaitForExit(30000), "the restart token did not end the service")
            Assert.Equal(1, loService.ExitCode)
            Assert.False(File.Exists(Path.Combine(Root, "Semaphore", "RESTART")))
        Finally
            If Not loService.HasExited Then loService.Kill()
        End Try
    End Sub
End Class
