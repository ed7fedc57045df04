Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Class VelroVanService
    Inherits System.ServiceProcess.ServiceBase

    'UserService overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' The main entry point for the process
    <MTAThread()> _
    <System.Diagnostics.DebuggerNonUserCode()> _
    Shared Sub Main()

        EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: Start", EventLogEntryType.Information)

        Dim lsName As String = ""
        Try
            gbServiceLogging = False

            lsName = AppDomain.CurrentDomain.BaseDirectory

        Catch ex As Exception
            EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: Start2 " & ex.Message & ":: " & ex.InnerException.Message, EventLogEntryType.Information)
        End Try

        EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: AppName=" & lsName, EventLogEntryType.Information)

        gsDirProgram = System.IO.Path.GetDirectoryName(System.IO.Path.Combine(lsName, "."))
        EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: gsDirProgram=" & gsDirProgram, EventLogEntryType.Information)
        IniFile1 = New iniFile(gsDirProgram & "\RALVORIAService.ini")
        EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: IniFile1=" & IniFile1.FileName, EventLogEntryType.Information)

        If System.IO.File.Exists(IniFile1.FileName) Then
            EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: IniFile1 exists", EventLogEntryType.Information)
            gsProgramCommandLine = IniFile1.GetString("General", "CommandLine", "")
            EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: gsProgramCommandLine=" & gsProgramCommandLine, EventLogEntryType.Information)
            gsServiceModusActivePocketLRS = IniFile1.GetString("ModeActive", "PocketLRS", "1")
            gsServiceModusActiveBST = IniFile1.GetString("ModeActive", "BST", "0")
            gsServiceModusActiveAsbest = IniFile1.GetString("ModeActive", "Asbest", "0")
            If gsServiceModusActiveAsbest = "0" Then
                gsServiceModusActiveAsbest = IniFile1.GetString("ModeActive", "AsbestEindcontrole", "0")
            End If
            gsServiceModusActiveSyrilin = IniFile1.GetString("ModeActive", "XMLSyrilin", "0")
            gsServiceModusActiveAPEX = IniFile1.GetString("ModeActive", "APEX", "0")

            IniFile1.WriteString("ModeActive", "PocketLRS", gsServiceModusActivePocketLRS)
            IniFile1.WriteString("ModeActive", "BST", gsServiceModusActiveBST)
            IniFile1.WriteString("ModeActive", "Asbest", gsServiceModusActiveAsbest)
            IniFile1.WriteString("ModeActive", "AsbestEindcontrole", gsServiceModusActiveAsbest)
            IniFile1.WriteString("ModeActive", "XMLSyrilin", gsServiceModusActiveSyrilin)
            IniFile1.WriteString("ModeActive", "APEX", gsServiceModusActiveAPEX)

            gsServiceName = IniFile1.GetString("General", "ServiceName", "")
            gsServiceMachine = IniFile1.GetString("General", "ServiceMachine", ".")
        Else
            EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: IniFile1 does not exist", EventLogEntryType.Information)
        End If

        gbStartFromService = True

        Main2()

        Dim ServicesToRun() As System.ServiceProcess.ServiceBase
        ' More than one user Service may run within the same process. To add
        ' another service to this process, change the following line to
        ' create a second service object.
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New VelroVanService}

        Try
            System.ServiceProcess.ServiceBase.Run(ServicesToRun)

        Catch ex As Exception

        End Try

    End Sub

    'Required by the Service Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Service Designer
    ' It can be modified using the Service Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FileSystemWatcherRestart1 = New System.IO.FileSystemWatcher()
        CType(Me.FileSystemWatcherRestart1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'FileSystemWatcherRestart1
        '
        Me.FileSystemWatcherRestart1.EnableRaisingEvents = True
        Me.FileSystemWatcherRestart1.Filter = "restart.ralvoria"
        '
        'VelroVanService
        '
        Me.ServiceName = "VelroVanService"
        CType(Me.FileSystemWatcherRestart1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Public WithEvents FileSystemWatcherRestart1 As System.IO.FileSystemWatcher

    Public oTimer As System.Threading.Timer
    Public tDelegate As New System.Threading.TimerCallback(AddressOf NewClientTimerTemp)
    Public oTimerRunning As System.Threading.Timer
    Public tDelegateRunning As New System.Threading.TimerCallback(AddressOf tmrSetCheckStillRunningTemp)
    Public oTimerSyrilin As System.Threading.Timer
    Public tDelegateSyrilin As New System.Threading.TimerCallback(AddressOf NewTmrSyrilinImportVerwerken)
    Public oTimerCheckIPAddress As System.Threading.Timer
    Public tDelegateCheckIPAddress As New System.Threading.TimerCallback(AddressOf tmrCheckMyIPTemp)
    Public oTimerCheckAPEXMailToSentService As System.Threading.Timer
    Public tDelegateCheckAPEXMailToSentService As New System.Threading.TimerCallback(AddressOf tmrCheckAPEXMailToSentServiceTemp)
    Public oTimerRestart As System.Threading.Timer
    Public tDelegateRestart As New System.Threading.TimerCallback(AddressOf tmrRestart)

    Public EventLogService As New System.Diagnostics.EventLog

    Protected Overrides Sub OnStart(ByVal args() As String)

        oTimer = New System.Threading.Timer(tDelegate, Me, 0, 200)
        oTimerRunning = New System.Threading.Timer(tDelegateRunning, Me, 0, 300000)
        oTimerCheckIPAddress = New System.Threading.Timer(tDelegateCheckIPAddress, Me, 0, 60000)

        If gsServiceModusActiveAPEX = "1" Then
            oTimerCheckAPEXMailToSentService = New System.Threading.Timer(tDelegateCheckAPEXMailToSentService, Me, 0, 180000)
        End If

        If gsServiceModusActiveSyrilin = "1" Then

            oTimerSyrilin = New System.Threading.Timer(tDelegateSyrilin, Me, 0, 15000)
        End If
        oTimerRestart = New System.Threading.Timer(tDelegateRestart, Me, 0, 20000)

        'Simply create an application eventlog and you'll write to it using
        'the name of the application
        'You could also use Assembly info or have the System as something else
        'if you will be placing entries from multiple systems.
        Dim source As String
        source = Application.ProductName
        If Not EventLog.SourceExists(source) Then
            EventLog.CreateEventSource(source, "Application")
        End If

        EventLog.WriteEntry(Application.ProductName, Application.ProductName & " starting", EventLogEntryType.Information)

    End Sub

    Protected Overrides Sub OnStop()

        If giTelVoortgangTussenbestand > 100 Then
            giTelVoortgangTussenbestand = 0
        End If
        giTelVoortgangTussenbestand = giTelVoortgangTussenbestand + 1

        Dim stream As FileStream = New FileStream(gsDirVoortgangTussenbestand & Format(DateTime.Now, "yyyyMMddHHmmss") & "_" & giTelVoortgangTussenbestand.ToString() & ".VG", FileMode.CreateNew, FileAccess.Write)
        Dim writer As StreamWriter = New StreamWriter(stream) With {.NewLine = vbCrLf}

        writer.WriteLine(Format(DateTime.Now.Date, "dd/MM/yyyy") & " " & Format(DateTime.Now, "HH:mm:ss") & " > " & TEKST(1899))

        writer.Close()
        stream.Close()

        EventLog.WriteEntry(Application.ProductName, Application.ProductName & " stopping", EventLogEntryType.Information)

    End Sub


    Public Sub tmrSetCheckStillRunningTemp(ByVal sender As Object)

        Dim llTest As Integer = 0
        Dim liTelError As Integer = 0

        If gsDirStatusTussenbestand = "" Then Exit Sub

        On Error GoTo L0

        liTelError = 0
        Do

            llTest = 0

            liTelError = liTelError + 1
            System.IO.File.Delete(gsDirStatusTussenbestand & "RUNNING.RUN")

            If llTest = 0 Or liTelError = 3 Then Exit Do
        Loop

        liTelError = 0
        Do

            llTest = 0

            liTelError = liTelError + 1
            Dim stream As FileStream = New FileStream(gsDirStatusTussenbestand & "RUNNING.RUN", FileMode.CreateNew, FileAccess.Write)
            Dim writer As StreamWriter = New StreamWriter(stream) With {.NewLine = vbCrLf}

            Dim lsText As String = Now.ToString
            writer.WriteLine(lsText)

            writer.WriteLine(gsVersie)
            writer.WriteLine("gsDirConfig=" & gsDirConfig)
            writer.WriteLine("gsDirProgram=" & gsDirProgram)
            writer.WriteLine("gsDirLogFiles=" & gsDirLogFiles)

            writer.Close()
            stream.Close()

            If llTest = 0 Or liTelError = 3 Then Exit Do
        Loop

        Exit Sub

L0:

        llTest = 1
        Resume Next

    End Sub

    Public Sub tmrCheckMyIPTemp(ByVal sender As Object)

        If Not CheckMyIp() Then
        End If

    End Sub

    Public Sub NewClientTimerTemp(ByVal sender As Object)

        Dim llTest As Long = Hour(Now()) * 60 + Minute(Now())
        Dim lbOK As Boolean

        Try
            If Now.Subtract(gdateHeartbeat).Minutes >= 30 Then 'Alle 30 minuten Heartbeat in logfiles schrijven
                ToLog("Heartbeat")
                gdateHeartbeat = Now
            End If
        Catch ex As Exception

        End Try

        If objPPC.NewClient Is Nothing Then Exit Sub

        ToLog("NewClientTimerTemp: stop timer")
        oTimer.Dispose()

        If gbActiveNewClientTimerTemp = True Then

            'Reeds actief
            Dim lsIP As String = objPPC.NewClient.Client.RemoteEndPoint.ToString()
            Dim lsIpFull As String = lsIP
            lsIP = lsIP.Substring(0, lsIP.IndexOf(":"))
            ToLog("NewClientTimerTemp ACTIVE DUS OVERSLAAN!!!!!!!!!!!!!!!!!!!! " & lsIP & ", " & lsIpFull & "  " & llTest)
            System.Threading.Thread.Sleep(500)
            Exit Sub

        End If

        gbActiveNewClientTimerTemp = True

        Dim lsIPTemp As String = objPPC.NewClient.Client.RemoteEndPoint.ToString()
        ToLog("")
        ToLog("******************************************************************************")
        ToLog("NewClientTimerTemp verwerk: " & lsIPTemp & ", llTest=" & llTest)

        lbOK = True

        Dim liActiveIpArray As Integer = -1
        Try
            Dim liX As Integer

            'Kijken of dezelfde if reeds actief is
            For liX = 1 To 50
                If IsNothing(gsLastIP(liX)) Then
                    gsLastIP(liX) = ""
                End If

                If gsLastIP(liX) = lsIPTemp Then
                    ToLog("NewClientTimerTemp nog actief: liX=" & liX.ToString)
                    liActiveIpArray = liX
                    Exit For
                End If
            Next
            ToLog("NewClientTimerTemp verwerk: liActiveIpArray=" & liActiveIpArray.ToString)
            If liActiveIpArray > -1 Then
                ToLog("NewClientTimerTemp gsLastIP: " & gsLastIP(liActiveIpArray).ToString)
                ToLog("NewClientTimerTemp glLastIPTime: " & glLastIPTime(liActiveIpArray).ToString)
                ToLog("NewClientTimerTemp llTest - glLastIPTime: " & (llTest - glLastIPTime(liActiveIpArray)).ToString)

                If ((llTest - glLastIPTime(liActiveIpArray)) + 1440) Mod 1440 < 5 Then
                    ToLog("NewClientTimerTemp: is al actief dus OVERSLAAN!!!!!!!!!!!!!")
                    lbOK = False
                    objPPC.NewClient.Close()
                    objPPC.NewClient = Nothing
                End If
            End If

        Catch ex As Exception
            ToLog("NewClientTimerTemp error: " & ex.Message)
        End Try

        ToLog("NewClientTimerTemp A liActiveIpArray=" & liActiveIpArray.ToString)

        Dim liX2 As Integer
        If liActiveIpArray = -1 Then
            For liX2 = 1 To 50
                ToLog("gsLastIP(liX)=" & liX2.ToString & "  " & gsLastIP(liX2) & "   " & glLastIPTime(liX2).ToString)
                If gsLastIP(liX2) = "" Then
                    'Dit is een vrijplek in de array
                    liActiveIpArray = liX2
                    Exit For
                End If
            Next
        End If

        ToLog("NewClientTimerTemp B liActiveIpArray=" & liActiveIpArray.ToString)
        Try
            gsLastIP(liActiveIpArray) = lsIPTemp
            glLastIPTime(liActiveIpArray) = llTest
        Catch ex As Exception
            ToLog("Error A=" & ex.Message)
        End Try

        ToLog("NewClientTimerTemp lbOK: " & lbOK.ToString)
        If lbOK = True Then
            ToLog("NewClientTimerTemp Start new client")

            Try
                objPPCClient = New PPC_Client(objPPC.NewClient)
            Catch ex As Exception
                ToLog("NewClientTimerTemp Error 1: " & ex.Message)

            End Try

            ToLog("NewClientTimerTemp Start new client vervolg")

            objPPC.NewClient = Nothing

            ToLog("NewClientTimerTemp Start new client vervolg B")

        End If

        ToLog("NewClientTimerTemp ACTIVE UITZETTEN lsIP=" & lsIPTemp)
        gbActiveNewClientTimerTemp = False

        ToLog("NewClientTimerTemp: herstart timer lsIP=" & lsIPTemp)
        oTimer = New System.Threading.Timer(tDelegate, Me, 0, 200)

        Application.DoEvents()


    End Sub

    Public Sub TimerLogWebsite(ByVal sender As Object)

        'Zend logging
        Dim lsLogging As String
        Dim lsLogProduct As String, lsLogVersion As String, lsLogOSVersion As String, lsLogType As String, lsLogSeverity As String
        Dim lsLogComputer As String, lsLogUser As String, lsLogTitle As String, lsLogRemarks As String

        lsLogging = "http://www.vendor.example/log/logger.php?"

        lsLogging = lsLogging & "LOG_Product=" & lsLogProduct & "&"
        lsLogVersion = Application.ProductVersion.ToString
        lsLogging = lsLogging & "LOG_Version=" & lsLogVersion & "&"
        lsLogOSVersion = ""
        Try
            lsLogOSVersion = Environment.OSVersion.ToString.Trim
        Catch ex As Exception

        End Try
        If lsLogOSVersion <> "" Then
            lsLogging = lsLogging & "LOG_OSVersion=" & Uri.EscapeDataString(lsLogOSVersion) & "&"
        End If
        lsLogging = lsLogging & "LOG_Serial=" & gsSerialNumber & "&"
        lsLogging = lsLogging & "LOG_Type=" & lsLogType & "&"
        lsLogging = lsLogging & "LOG_Severity=" & lsLogSeverity & "&"
        lsLogging = lsLogging & "LOG_Company=" & Uri.EscapeDataString(If(gsCompany, "")) & "&"
        lsLogging = lsLogging & "LOG_BEDRID=" & gsCompanyRALVORIABedrijfID & "&"
        lsLogComputer = ""
        Try
            lsLogComputer = Environment.MachineName.ToString.Trim
        Catch ex As Exception

        End Try
        lsLogging = lsLogging & "LOG_Computer=" & lsLogComputer & "&"
        lsLogUser = ""
        Try
            lsLogUser = Environment.UserName.ToString.Trim
        Catch ex As Exception

        End Try
        lsLogging = lsLogging & "LOG_User=" & lsLogUser & "&"
        lsLogging = lsLogging & "LOG_Title=" & lsLogTitle & "&"
        lsLogging = lsLogging & "LOG_Remarks=" & Replace(lsLogRemarks, vbNewLine & vbNewLine, vbNewLine)

        ToLog("Zend naar website: " & lsLogging)
        Try
            'Load Web Browser Control & Then Use It To Open The Page In The Background
            Dim wbControl As New WebBrowser
            wbControl.Navigate(lsLogging)
            'The Open Page Will Run A PHP Script But We Are Not Going To Have To Wait Until The Scripts Completes.
            'In This Loop We Will Wait For A Little While And Then Dispose Of The Web Browser Control Which Should
            'Force It To Close The Page.
            For i = 1 To 10
                Threading.Thread.Sleep(50)
            Next
            wbControl.Dispose()
            wbControl = Nothing
        Catch ex As Exception
            ToLog("Verzenden pagina niet gelukt: " & ex.Message.ToString)
        End Try


    End Sub


    Public Shared Sub NewTmrSyrilinImportVerwerken(ByVal sender As Object)
        If giTimerSyrilinCount >= 20 Then
            ToLog("Timer Syrilin Import is running")
            giTimerSyrilinCount = 0
        End If
        giTimerSyrilinCount = giTimerSyrilinCount + 1

        If gbTimerSyrilinBusy = False Then

            gbTimerSyrilinBusy = True

            Dim di As New IO.DirectoryInfo(gsDirXMLSyrilinImport)
            Dim diar1 As IO.FileInfo() = di.GetFiles("*.XML")
            Dim dra As IO.FileInfo

            If diar1.Length > 0 Then
                For Each dra In diar1
                    Syrilin_Importeer(dra.FullName)
                Next
            End If
            gbTimerSyrilinBusy = False

        End If

    End Sub

    Private Sub FileSystemWatcherRestart1_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcherRestart1.Changed

    End Sub

    Private Sub FileSystemWatcherRestart1_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcherRestart1.Created

    End Sub

    Public Sub tmrCheckAPEXMailToSentServiceTemp(ByVal sender As Object)
        oTimerCheckAPEXMailToSentService.Dispose()

        'Kijken of svc actief is
        If IsNothing(gsServiceModusActiveAPEX) OrElse gsServiceModusActiveAPEX <> "1" Then Exit Sub

        VerstuurAPEXMails()

        oTimerCheckAPEXMailToSentService = New System.Threading.Timer(tDelegateCheckAPEXMailToSentService, Me, (60000 * 3), (60000 * 3))
        Application.DoEvents()

    End Sub

    ''' <summary>Mails each inspector whose APEX_O_*.MAIL marker lies in an APEXProjects folder, and removes the marker.</summary>
    Public Shared Sub VerstuurAPEXMails()
        'Kijken of emails actief zijn
        If IsNothing(gsEmailAlgActief) OrElse gsEmailAlgActief <> "1" OrElse
            IsNothing(gsEmailSMTP) OrElse gsEmailSMTP = "" OrElse
            IsNothing(gsEmailVan) OrElse gsEmailVan = "" OrElse
            IsNothing(gsEmailVanNaam) OrElse gsEmailVanNaam = "" OrElse
            IsNothing(gsEmailVanAntwoordAdres) OrElse gsEmailVanAntwoordAdres = "" OrElse
            IsNothing(gsEmailSMTPPort) OrElse gsEmailSMTPPort = "" Then
            Exit Sub
        End If

        Dim di As New IO.DirectoryInfo(gsDirDataSend)
        Dim fi As IO.FileInfo() = di.GetFiles("APEX_O_*.MAIL", IO.SearchOption.AllDirectories)
        Dim lsMailInspecteurDir As String = ""
        Dim lsMailReportID As String = ""
        Dim lsMailInspectorManier As String
        Dim lsEmailTo As String = ""
        Dim lsInspectionNumber As String = ""
        If fi.Length > 0 Then
            For Each dra In fi

                lsMailInspecteurDir = ""
                lsMailReportID = ""
                lsMailInspectorManier = ""
                lsEmailTo = ""
                lsInspectionNumber = ""

                Try
                    lsMailInspecteurDir = dra.FullName
                    lsMailInspecteurDir = lsMailInspecteurDir.Substring(gsDirDataSend.Length)
                    lsMailInspecteurDir = lsMailInspecteurDir.Substring(0, lsMailInspecteurDir.IndexOf(IO.Path.DirectorySeparatorChar))

                    If lsMailInspecteurDir <> "" Then
                        'Dit is het rapport id
                        lsMailReportID = dra.FullName
                        lsMailReportID = lsMailReportID.Substring(lsMailReportID.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
                        'APEX_O_                  3158200167892200302.MAIL
                        'APEX_O_Report.xml.Enc.Zip.MAIL
                        lsMailReportID = lsMailReportID.Substring("APEX_O_".Length)
                        lsMailReportID = lsMailReportID.Substring(0, lsMailReportID.Length - 5)
                    End If
                    If lsMailInspecteurDir <> "" Then

                        lsMailInspectorManier = dra.FullName
                        lsMailInspectorManier = lsMailInspectorManier.Substring(gsDirDataSend.Length)
                        lsMailInspectorManier = lsMailInspectorManier.Substring(lsMailInspecteurDir.Length + 1)
                        lsMailInspectorManier = lsMailInspectorManier.Substring(0, lsMailInspectorManier.IndexOf(IO.Path.DirectorySeparatorChar))
                        If lsMailInspectorManier.ToUpper <> "APEXProjects_A".ToUpper And lsMailInspectorManier.ToUpper <> "APEXProjects_B".ToUpper Then
                            lsMailInspectorManier = ""
                            lsMailInspecteurDir = ""
                        End If
                    End If

                    'Kijken of het echt een inspecteur manier is

                    If lsMailInspecteurDir <> "" Then

                        Dim lIniFileInspecteurs As New iniFile(getIniFileNameInspectors)
                        If Not System.IO.File.Exists(lIniFileInspecteurs.FileName) Then Exit Try
                        Dim lbOK As Boolean = False
                        Try
                            Dim liInspecteurX As Integer
                            Dim lsInspecteurNaam As String
                            For liInspecteurX = 1 To 999999
                                lsInspecteurNaam = lIniFileInspecteurs.GetString("Inspector" & liInspecteurX, "Nickname", "")
                                If lsInspecteurNaam = "" Then
                                    'Naam van de inspecteur is leeg dus uitstappen
                                    Exit For
                                End If
                                If lsInspecteurNaam <> "" Then
                                    If lsInspecteurNaam.ToUpper = lsMailInspecteurDir.ToUpper Then
                                        lsEmailTo = lIniFileInspecteurs.GetString("Inspector" & liInspecteurX, "Email", "")
                                        lsInspectionNumber = lIniFileInspecteurs.GetString("Inspector" & liInspecteurX, "Name", "")
                                        Exit For
                                    End If
                                End If

                            Next

                        Catch ex As Exception

                        End Try

                    End If

                Catch ex As Exception

                End Try

                If lsEmailTo <> "" And lsMailInspecteurDir <> "" And lsMailReportID <> "" Then

                    Dim lsBody As String = ""

                    lsBody = "<font size=""3"" face=""Calibri"" color=""Black"">"
                    lsBody = lsBody & TEKST(2065) & " "

                    Dim lsSubject As String
                    If lsMailInspectorManier.ToUpper = "APEXProjects_B".ToUpper Then
                        lsBody = lsBody & TEKST(2066) & ". "
                        lsBody = lsBody & Environment.NewLine & Environment.NewLine
                        lsBody = lsBody & TEKST(2067)
                        lsSubject = TEKST(2068) & " " & lsMailReportID & " " & TEKST(2069) & " " & TEKST(2070)
                    Else
                        lsBody = lsBody & TEKST(2071) & ". "
                        lsBody = lsBody & Environment.NewLine & Environment.NewLine
                        lsBody = lsBody & TEKST(2072)
                        lsSubject = TEKST(2068) & " " & lsMailReportID & " " & TEKST(2069) & " " & TEKST(2073)
                    End If
                    lsBody = lsBody & "</font>"
                    Dim lsResult As String
                    Dim liEmailSMTPPort As Integer = 25

                    Try
                        liEmailSMTPPort = CInt(gsEmailSMTPPort)
                    Catch ex As Exception

                    End Try
                    lsResult = SendMail(lsSubject, lsBody, lsEmailTo, lsInspectionNumber, "", gsEmailSMTP, liEmailSMTPPort,
                                        gsEmailVan, gsEmailVanNaam, gsEmailVanAntwoordAdres, "")
                    Select Case Mid(lsResult, 1, 1)
                        Case "1", "2", "3", "4"
                            ToLog("tmrCheckAPEXMailToSentService_Tick: fout bij verzenden mail Code=" & lsResult)
                        Case "5"
                            'File met exception
                            ToLog("tmrCheckAPEXMailToSentService_Tick: fout bij verzenden mail Code=" & lsResult)
                    End Select
                    If lsResult = "0" Then
                        If IO.File.Exists(dra.FullName) Then
                            IO.File.Delete(dra.FullName)
                        End If
                    End If
                End If
            Next

        End If

    End Sub


    Public Sub tmrRestart(ByVal sender As Object)
        Dim lPath As String = gsDirCommuncation

        If System.IO.Directory.Exists(lPath) Then
            Dim lPath2 As String = gsDirCommuncation & "\Semaphore"
            If System.IO.Directory.Exists(lPath2) Then
                Dim lPath3 As String = gsDirCommuncation & "\Semaphore\RESTART"
                If System.IO.File.Exists(lPath3) Then
                    ToLog("Restart Timer TOKEN gevonden")
                    System.IO.File.Delete(lPath3)
                    ToLog("Service RESTART")
                    LogToDBdirect("RALVORIA Server Service", "1", "1", "Restart Token gevonden, Service wordt herstart", "", gsLogPermission)
                    System.Environment.Exit(1)

                End If
            Else
                Try
                    System.IO.Directory.CreateDirectory(gsDirCommuncation & "\Semaphore")
                Catch ex As Exception

                End Try


            End If

        End If

    End Sub

End Class
