Imports System.Net.Sockets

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
        File.WriteAllText(Path.Combine(lsProgram, "RALVORIAService.ini"), "[General]" & vbCrLf & "CommandLine=" & Path.Combine(Root, "config") & vbCrLf)
        Dim liPoort As Integer = VrijePoort()
        IniFile1.WriteString("TCP/IP", "PPC_port", liPoort.ToString)

        Dim loService As Process = Process.Start(New ProcessStartInfo("mono-service", "--no-daemon -l:" & Path.Combine(Root, "service.lock") & " VelroVanService.exe") With {.WorkingDirectory = lsProgram, .UseShellExecute = False})
        Try
            Dim lsRunning As String = Path.Combine(Root, "Tussen", "Status", "RUNNING.RUN")
            Dim ldTot As Date = Now.AddSeconds(30)
            Do Until File.Exists(lsRunning) Or Now > ldTot
                Threading.Thread.Sleep(200)
            Loop
            Assert.True(File.Exists(lsRunning), "OnStart did not start the heartbeat")
            Assert.Contains("gsDirConfig=" & gsDirConfig, File.ReadAllText(lsRunning))
            Using loClient As New TcpClient("127.0.0.1", liPoort)
                Assert.True(loClient.Connected)
            End Using

            ' The restart timer made the Semaphore folder; a token there ends the service with 1.
            File.WriteAllText(Path.Combine(Root, "Semaphore", "RESTART"), "")
            Assert.True(loService.WaitForExit(30000), "the restart token did not end the service")
            Assert.Equal(1, loService.ExitCode)
            Assert.False(File.Exists(Path.Combine(Root, "Semaphore", "RESTART")))
        Finally
            If Not loService.HasExited Then loService.Kill()
        End Try
    End Sub

    Private Function VrijePoort() As Integer
        Dim loListener As New TcpListener(Net.IPAddress.Loopback, 0)
        loListener.Start()
        VrijePoort = DirectCast(loListener.LocalEndpoint, Net.IPEndPoint).Port
        loListener.Stop()
    End Function
End Class
