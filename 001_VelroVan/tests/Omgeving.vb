Imports System.Net
Imports System.Net.Sockets
Imports Mono.Data.Sqlite

''' <summary>
''' Test helpers: the sample configuration under a fresh temporary folder (its /tmp/ralvoria paths
''' moved there) with the program's own start steps, databases from the shipped schemas, a small
''' SMTP receiver and a way to act on a modal dialog once it is shown.
''' </summary>
Friend Module Omgeving
    Public ReadOnly Voorbeeld As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "config"))
    Public Root As String

    ''' <summary>Makes the folders and files of the configuration and runs Main2's steps up to the inspectors.</summary>
    Public Sub Start(Optional ByVal lbService As Boolean = False)
        Root = Path.Combine(Path.GetTempPath(), "ralvoria_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(Root, "config"))
        For Each lsFile As String In Directory.GetFiles(Voorbeeld)
            If lsFile.EndsWith(".ini") Or lsFile.EndsWith(".xsd") Then
                File.WriteAllText(Path.Combine(Root, "config", Path.GetFileName(lsFile)), File.ReadAllText(lsFile).Replace("/tmp/ralvoria", Root))
            End If
        Next
        For Each lsLine As String In File.ReadAllLines(Path.Combine(Root, "config", "VelroVan.ini"))
            Dim lsValue As String = Mid(lsLine, InStr(lsLine, "=") + 1)
            If lsValue.StartsWith(Root) And Path.GetExtension(lsValue) = "" Then Directory.CreateDirectory(lsValue)
        Next
        MaakDatabase(Path.Combine(Root, "db", "email.mdb"), "email.sql")
        gbStartFromService = lbService
        gbCommModus = False
        gsDirConfig = ProperPath(Path.Combine(Root, "config"))
        gsDirProgram = Path.GetDirectoryName(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "."))
        StelDefaultsIn()
        LAADTEKST(0)
        ' The modules as Main2 sets them after the licence check.
        gsModusPOCKETLRS = "1" : gsModusBSTCEPLUS = "1" : gsModusASBEST = "1" : gsModusAPEX = "1" : gsModusDatabase = "0"
        ReadIni("START")
        Assert.True(ControleerMappen("START"))
        gsDumpfile = gsDirLogFiles & Format(Now, "yyyyMMddHHmmss") & ".LOG"
        Algemeen.LoadInspecteurs()
    End Sub

    ''' <summary>Shows the main window as the start does (its Load runs once), with this configuration's inspectors.</summary>
    Public Sub Venster()
        If frmHoofdmenu.Visible Then
            frmHoofdmenu.LoadInspecteurs()
            frmHoofdmenu.LoadInspecties()
        Else
            frmHoofdmenu.Show()
        End If
        Application.DoEvents()
    End Sub

    Public Sub MaakDatabase(ByVal lsFile As String, ByVal lsSchema As String)
        Using loConnection As New SqliteConnection("Data Source=" & lsFile)
            loConnection.Open()
            Using loCommand As SqliteCommand = loConnection.CreateCommand()
                loCommand.CommandText = File.ReadAllText(Path.Combine(Voorbeeld, lsSchema))
                loCommand.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Function Vraag(ByVal lsFile As String, ByVal lsSql As String) As DataTable
        Using loAdapter As New SqliteDataAdapter(lsSql, "Data Source=" & lsFile)
            Dim loTable As New DataTable
            loAdapter.Fill(loTable)
            Return loTable
        End Using
    End Function

    ''' <summary>
    ''' Runs loStart; each action is offered every visible form until it returns True (it has
    ''' found and handled its dialog), so nested modal dialogs are answered in turn.
    ''' </summary>
    Public Sub BijDialogen(ByVal loStart As Action, ParamArray loActies() As Func(Of Form, Boolean))
        Dim loTimers As New List(Of Timer)
        For Each loActie As Func(Of Form, Boolean) In loActies
            Dim loTimer As New Timer With {.Interval = 300}
            AddHandler loTimer.Tick, Sub()
                                         For Each loForm As Form In Application.OpenForms.Cast(Of Form).ToArray
                                             If loForm.Visible AndAlso loTimer.Enabled Then
                                                 loTimer.Stop()
                                                 If Not loActie(loForm) Then loTimer.Start()
                                             End If
                                         Next
                                     End Sub
            loTimers.Add(loTimer)
            loTimer.Start()
        Next
        loStart()
        loTimers.ForEach(Sub(t) t.Stop())
    End Sub

    ''' <summary>Runs loActie on the dialog of type T that loOpen shows, then closes it.</summary>
    Public Sub InVenster(Of T As Form)(ByVal loOpen As Action, ByVal loActie As Action(Of T), ParamArray loAntwoorden() As Func(Of Form, Boolean))
        Dim loActies As New List(Of Func(Of Form, Boolean)) From {
            Function(f)
                If Not TypeOf f Is T Then Return False
                ' Mono shows a dialog while its Load still runs, and a Load that lets events run would
                ' get the action in its middle; it waits until the dialog has loaded.
                If Not CBool(GetType(Form).GetField("is_loaded", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)) Then Return False
                Try
                    loActie(DirectCast(f, T))
                Finally
                    If f.Visible Then f.Close()
                End Try
                Return True
            End Function}
        loActies.AddRange(loAntwoorden)
        BijDialogen(loOpen, loActies.ToArray)
    End Sub

    ''' <summary>Inspector liVolg's send list (liMode 0) or received list (liMode 1) in the main window.</summary>
    Public Function Geschiedenis(ByVal liVolg As Integer, ByVal liMode As Integer) As ListView
        Return DirectCast(frmHoofdmenu.TabControl1.TabPages(gsInspectorInfo(liVolg).Tab).Controls(0).Controls("SplitContainer1").Controls(liMode).Controls(0).Controls(0), ListView)
    End Function

    ''' <summary>Clicks a control as a user would; PerformClick ignores a button on a form not shown.</summary>
    Public Sub Klik(ByVal loControl As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(loControl, {EventArgs.Empty})
    End Sub

    ''' <summary>Lets a timer of the window tick once.</summary>
    Public Sub Klik_Timer(ByVal loTimer As Timer)
        GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(loTimer, {EventArgs.Empty})
    End Sub

    ''' <summary>The text of the last message box answered by Beantwoord.</summary>
    Public Melding As String

    ''' <summary>Answers a message box (Mono shows it as a form of its own) with loAntwoord.</summary>
    Public Function Beantwoord(ByVal loForm As Form, ByVal loAntwoord As DialogResult) As Boolean
        If loForm.GetType.Name <> "MessageBoxForm" Then Return False
        Melding = CStr(loForm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(loForm))
        loForm.DialogResult = loAntwoord
        Return True
    End Function
    ''' <summary>Runs the stand-in handheld against the listener while the window's timers run.</summary>
    Public Function Handheld(ByVal liPoort As Integer, ParamArray lsArgs() As String) As (Code As Integer, Uitvoer As String)
        Dim loProces As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Voorbeeld, "..", "..", "stubs", "Handheld", "bin", "Debug", "net48", "Handheld.exe") & """ -server 127.0.0.1:" & liPoort & " " & String.Join(" ", lsArgs)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim loUitvoer As New Text.StringBuilder
        AddHandler loProces.OutputDataReceived, Sub(s, e)
                                                    SyncLock loUitvoer
                                                        loUitvoer.AppendLine(e.Data)
                                                    End SyncLock
                                                End Sub
        loProces.BeginOutputReadLine()
        WachtTot(Function() loProces.HasExited, 60)
        loProces.WaitForExit()
        Return (loProces.ExitCode, loUitvoer.ToString)
    End Function

    ''' <summary>Lets the window's events and timers run until lbKlaar holds, at most liSeconden seconds.</summary>
    Public Sub WachtTot(ByVal lbKlaar As Func(Of Boolean), ByVal liSeconden As Integer)
        Dim ldTot As Date = Now.AddSeconds(liSeconden)
        Do Until lbKlaar() Or Now > ldTot
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Public Function VrijePoort() As Integer
        Dim loListener As New TcpListener(Net.IPAddress.Loopback, 0)
        loListener.Start()
        VrijePoort = DirectCast(loListener.LocalEndpoint, Net.IPEndPoint).Port
        loListener.Stop()
    End Function
End Module

''' <summary>Receives mail on 127.0.0.1 as an SMTP server would, one message per DATA.</summary>
Friend Class SmtpOntvanger
    Implements IDisposable
    Private ReadOnly moListener As TcpListener
    Public ReadOnly Berichten As New List(Of String)
    Public ReadOnly Property Poort As Integer

    Public Sub New()
        moListener = New TcpListener(IPAddress.Loopback, 0)
        moListener.Start()
        Poort = DirectCast(moListener.LocalEndpoint, IPEndPoint).Port
        Dim loThread As New Threading.Thread(AddressOf Luister) With {.IsBackground = True}
        loThread.Start()
    End Sub

    Private Sub Luister()
        Try
            Do
                Using loClient As TcpClient = moListener.AcceptTcpClient(), loStream As NetworkStream = loClient.GetStream()
                    Dim loReader As New StreamReader(loStream), loWriter As New StreamWriter(loStream) With {.AutoFlush = True, .NewLine = vbCrLf}
                    loWriter.WriteLine("220 ontvanger")
                    Do
                        Dim lsLine As String = loReader.ReadLine()
                        If lsLine Is Nothing Then Exit Do
                        If lsLine.ToUpper.StartsWith("DATA") Then
                            loWriter.WriteLine("354 verder")
                            Dim loBericht As New Text.StringBuilder
                            Do
                                lsLine = loReader.ReadLine()
                                If lsLine = "." Then Exit Do
                                loBericht.AppendLine(lsLine)
                            Loop
                            SyncLock Berichten
                                Berichten.Add(loBericht.ToString)
                            End SyncLock
                            loWriter.WriteLine("250 ok")
                        ElseIf lsLine.ToUpper.StartsWith("QUIT") Then
                            loWriter.WriteLine("221 dag")
                            Exit Do
                        Else
                            loWriter.WriteLine("250 ok")
                        End If
                    Loop
                End Using
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        moListener.Stop()
    End Sub
End Class
