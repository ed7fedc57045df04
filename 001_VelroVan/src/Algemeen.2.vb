' Starts the server program, either from the desktop through Main or with gbStartFromService set,
' and fills the global state that the rest of the program reads. Main2 reads the command line for
' a mode flag and a logging flag and treats what is left as the configuration folder. It then
' opens the log, loads defaults and texts, checks for other running copies and settles which
' processing modes are active. After that it reads the ini file, checks the folders, loads the
' inspectors, starts listening for handhelds and opens the database. A failed check either ends
' the application or opens the configuration form, and then Main2 returns early. StelDefaultsIn
' builds the ini file objects from gsDirConfig, so it must run after the configuration folder has
' been worked out.
Imports VelroVan.Database

Imports MySql.Data.Types

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports System.Math
Imports System.Text
Imports System.Threading.Thread
Imports System.ServiceProcess
Imports System.Configuration.Install

Partial Module Algemeen

    ''' <summary>Desktop start: Main2 outside the service.</summary>
    <STAThread()>
    Public Sub Main()
        ' On the desktop, Main2 returns only when the main menu's ShowDialog ends or when an early
        ' exit is taken after a failed start check.
        Main2()
        ' Comm mode hides the main window, which ends its ShowDialog; its timers run on in this loop
        ' until EndApp or Ctrl+C ends the program. Mono destroys the window's handle when ShowDialog
        ' ends, and the handheld sessions invoke on it, so it is made again first.
        If gbCommModus Then
            Dim loHandle As IntPtr = frmHoofdmenu.Handle
            Application.Run()
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole start sequence. When gbStartFromService is set, the command line is read from
    ''' gsProgramCommandLine, so that value must be filled before this call. Each early Exit Sub
    ''' skips every later step, so globals set further down stay at their previous values.
    ''' </summary>
    Public Sub Main2()

        Dim lDummy As String
        Dim lbInit As Boolean
        lbInit = False
        lDummy = ""
        Dim lsTmp As String
        Dim liResult As Integer
        ' Slots 1 to 50 of both tables are reset, and -1 marks "no time yet". Index 0 is not
        ' touched, so both arrays need an upper bound of at least 50.
        For liFirstPPC As Integer = 1 To 50
            gsLastIP(liFirstPPC) = ""
            glLastIPTime(liFirstPPC) = -1
        Next

        gdateHeartbeat = Now

        lsTmp = ""
        ' As a service the text comes ready-made in gsProgramCommandLine. On the desktop it is
        ' rebuilt from the process arguments.
        If gbStartFromService Then
            lsTmp = gsProgramCommandLine
        Else
            Application.EnableVisualStyles()
            'Eerste command line parameter bevat de Service geef gebruiker
            Dim lsArgs As String() = System.Environment.GetCommandLineArgs()

            'm.b.v. lsArgs(1) is op te vragen met welk argument het programma is gestart.
            If UBound(lsArgs) > 1 Then
                ' Element 0 is the executable, so the joining starts at 1. Single spaces rejoin a
                ' folder path that contained spaces. The outer test requires at least two
                ' arguments; with only one, lsTmp stays empty.
                For liOpdr As Integer = 1 To UBound(lsArgs)
                    lsTmp = lsTmp & lsArgs(liOpdr) & " "
                Next
                lsTmp = Trim(lsTmp)
            End If
        End If

        ' Holds the text after the flags have been stripped, and that text is used as the
        ' configuration folder. It is only reassigned below when lsTmp is not empty.
        Dim lsConfigTemp As String = lsTmp

        If lsTmp <> "" Then

            ' Flags are matched at the start without regard to case, in a fixed order: at most one
            ' of -S, -CM or -PL, then at most one of -L2 or -L. Substring(length + 1) removes the
            ' flag and the space after it. For example, "-CM -L2 D:\Cfg" becomes "-L2 D:\Cfg" and
            ' then "D:\Cfg". Each flag therefore has to be followed by a space and more text.
            If lsTmp.ToUpper.StartsWith("-S") = True Then
                gbShow = True
                lsTmp = lsTmp.Substring("-S".Length + 1)
            ElseIf lsTmp.ToUpper.StartsWith("-CM") = True Then
                gbCommModus = True
                lsTmp = lsTmp.Substring("-CM".Length + 1)
            ElseIf lsTmp.ToUpper.StartsWith("-PL") = True Then
                gbPlanningModus = True
                lsTmp = lsTmp.Substring("-PL".Length + 1)
            End If

            ' -L2 is tested before -L because "-L2" also starts with "-L". Testing them the other
            ' way round would leave "2 D:\Cfg" as the folder.
            If lsTmp.ToUpper.StartsWith("-L2") = True Then
                gbWriteConsole = True
                gbWriteConsoleLog = True
                lsTmp = lsTmp.Substring("-L2".Length + 1)
            ElseIf lsTmp.ToUpper.StartsWith("-L") = True Then
                gbWriteConsole = True
                lsTmp = lsTmp.Substring("-L".Length + 1)
            End If

            ' Console output is kept only in comm mode, and never when running as a service,
            ' whatever logging flag was given.
            If gbCommModus = False Then
                gbWriteConsole = False
                gbWriteConsoleLog = False
            End If

            If gbStartFromService Then
                gbWriteConsole = False
                gbWriteConsoleLog = False
            End If

            lsConfigTemp = lsTmp

        End If

        gbShow = True
        If gbStartFromService Then gbShow = False

        gsDirConfig = ""
        If gbStartFromService = True Then
            ' The log file is only opened further down, so before that point the event log is the
            ' only place a service start can report progress.
            System.Diagnostics.EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: lsConfigTemp=" & lsConfigTemp, EventLogEntryType.Information)
        End If
        If lsConfigTemp <> "" Then
            If IO.Directory.Exists(lsConfigTemp) = True Then
                If gbStartFromService = True Then
                    System.Diagnostics.EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: lsConfigTemp does exist", EventLogEntryType.Information)
                End If
                ' The trailing backslash matters because StelDefaultsIn builds ini file names by
                ' appending them straight onto gsDirConfig.
                gsDirConfig = ProperPath(lsConfigTemp)
                If gsDirConfig.EndsWith("\") = False Then gsDirConfig = gsDirConfig & "\"
            Else
                If gbStartFromService = True Then
                    ' Geen directory opgegeven
                    System.Diagnostics.EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: lsConfigTemp does NOT exist", EventLogEntryType.Error)
                End If
            End If
        End If

        ' This also covers a folder that was given but does not exist, because gsDirConfig then
        ' stays empty. The service reports to the event log, since no window can be shown.
        If gsDirConfig = "" Or IO.Directory.Exists(gsDirConfig) = False Then
            If gbStartFromService = True Then
                System.Diagnostics.EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: gsProgramCommandLine=" & gsProgramCommandLine, EventLogEntryType.Error)
                System.Diagnostics.EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: gsDirConfig=" & gsDirConfig, EventLogEntryType.Error)
                System.Diagnostics.EventLog.WriteEntry(Application.ProductName, "Error in the shortcut of the program! There should be at least one command line parameter added to the shortcut and a reference to the folder containing the configuration files. See FAQ0093 for more information.", EventLogEntryType.Error)
            Else
                MessageBox.Show("Error in the shortcut of the program!" & Environment.NewLine & Environment.NewLine & "There should be at least one command line parameter added to the shortcut and a reference to the folder containing the configuration files. See FAQ0093 for more information.", gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            EndApp()
            ' Exit Sub makes sure no later step runs even if EndApp returns.
            Exit Sub
        End If

        If gbStartFromService = True Then
            System.Diagnostics.EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: Vervolg A", EventLogEntryType.Information)
        End If

        ' *********************************************************************************************************
        ' Programmadirectory bepalen
        ' *********************************************************************************************************
        Dim sDirProgram As String = AppDomain.CurrentDomain.BaseDirectory
        ' Combining with "." and then taking the directory name strips the trailing separator. For
        ' example, "C:\App\bin\" becomes "C:\App\bin\." and then "C:\App\bin". gsDirProgram
        ' therefore has no trailing backslash.
        gsDirProgram = System.IO.Path.GetDirectoryName(System.IO.Path.Combine(sDirProgram, "."))

        If gbStartFromService = True Then System.Diagnostics.EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: Program=" & gsDirProgram, EventLogEntryType.Information)

        If gbShow = True Then Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the slow start steps that follow.
        Application.DoEvents()

        If gbStartFromService = True Then
            System.Diagnostics.EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: Start LOG file", EventLogEntryType.Information)
        End If
        ' Open logfile
        gsDumpfile = ""
        ' gsDumpfile is emptied beforehand. The dated dump file name is only set once the log
        ' folder has been verified further down.
        OpenLogFile()
        If gbStartFromService = True Then
            System.Diagnostics.EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: LOG File started", EventLogEntryType.Information)
        End If
        ToLog("Start program: " & Date.Now)

        ToLog("gbStartFromService=" & gbStartFromService)

        ToLog("StelDefaultsIn")
        ' StelDefaultsIn creates IniFile1 from gsDirConfig, which is why it can only run after the
        ' folder check above. LAADTEKST sets liResult to 1 to stop the start, and in that case
        ' Main2 leaves without calling EndApp.
        StelDefaultsIn()
        LAADTEKST(liResult)
        If liResult = 1 Then Exit Sub

        ' Replaces the name set in StelDefaultsIn, which differs only in letter case.
        gsSoftwareNaam = "RALVORIA Server"

        ToLog("Check of applicatie al draait")

        ' Stays "0" when the ini file does not exist yet. GetString also falls back to "0" when
        ' the key is missing.
        gsStartOnlyOnce = "0"
        If IO.File.Exists(IniFile1.FileName) Then
            gsStartOnlyOnce = IniFile1.GetString("General", "StartOnlyOnce", "0")
        End If

        Dim lProc As Process = Process.GetCurrentProcess
        Dim sProcessName As String = lProc.ProcessName
        ' The list includes this process, so a length above 1 means another copy with the same
        ' process name is already running.
        Dim lProcs As Process() = Process.GetProcessesByName(sProcessName)

        Dim bMeerdereOpgestart As Boolean = False
        If gbStartFromService = False Then
            If lProcs.Length > 1 Then
                ' "1" refuses a second copy outright. Any other value asks the user whether to go
                ' on, and remembers the answer in bMeerdereOpgestart so the main menu can show it
                ' later.
                If gsStartOnlyOnce = "1" Then
                    MessageBox.Show(TEKST(1972), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    EndApp()
                    Exit Sub
                Else
                    bMeerdereOpgestart = True
                    Dim liAntwoord As Integer = MessageBox.Show(TEKST(343), gsSoftwareNaam, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If liAntwoord = vbNo Then EndApp()
                End If
            End If
        End If

        ' *********************************************************************************************************
        ' **** Licentie **** Licentie ***** Licentie ***** Licentie ***** Licentie ***** Licentie ***** Licentie ***
        ' *********************************************************************************************************

        ' Start splashvenster
        If gbStartFromService = False Then
            ' The splash screen and start time are desktop only. The service never shows a window.
            gdDateStart = Now
            frmSplash.Show()
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()
        End If


        ' These are defaults set before the licence check. The later block overwrites several of
        ' them.
        gsModusDatabase = "1"

        gsModusPOCKETLRS = "0"
        gsModusBSTCEPLUS = "0"
        gsModusASBEST = "0"

        gsModusPlanningDef = "0"
        gsModusCredo = "0"
        gsModusUpdatesFieldSoftware = "0"

        gsModusSyrilin = "0"

        gbOntwikkelomgeving = False

        ' The comparison ignores case. Because gsDirProgram never ends with a backslash, only the
        ' first comparison can match.
        If gsDirProgram.ToLower() = "C:\sources\RALVORIA Server\bin".ToLower() Or gsDirProgram.ToLower = "C:\sources\RALVORIA Server\bin\".ToLower() Then gbOntwikkelomgeving = True

        ToLog("Licentie controle")

        ToLog("gbStartFromService=" & gbStartFromService.ToString)

        If gbStartFromService = False Then
            Dim lbFout As Boolean = False
            ' lbFout is set by the call. False leads to licence type CRYPTO and True to BBI. As a
            ' service the check is skipped and gsLicentieType keeps its earlier value.
            BBI(False, lbFout)
            If lbFout = False Then
                ToLog("Check Cryptolicense")
                gsLicentieType = "CRYPTO"
                If gbErrorLog = True Then
                    ToLog("Licentie Crypto OK: " & gsCopyProtectionUser)
                End If
            Else
                gsLicentieType = "BBI"
                If gbErrorLog = True Then
                    ToLog("Licentie BBI OK: " & gsCopyProtectionUser)
                End If
            End If
        End If


        ' *********************************************************************************************************
        ' **** Licentie **** Licentie ***** Licentie ***** Licentie ***** Licentie ***** Licentie ***** Licentie ***
        ' *********************************************************************************************************

        gsModusPOCKETLRS = "1"
        ' From here POCKETLRS, BSTCEPLUS, ASBEST and APEX are on and the database mode is off. The
        ' rules below then adjust this combination.
        gsModusBSTCEPLUS = "1"
        gsModusASBEST = "1"
        gsModusAPEX = "1"
        gsModusDatabase = "0"

        ' POCKETLRS is the fallback, so at least one of the three main modes is always active.
        If gsModusPOCKETLRS = "0" And gsModusBSTCEPLUS = "0" And gsModusASBEST = "0" Then
            gsModusPOCKETLRS = "1"
        End If

        If gsModusPOCKETLRS = "0" Then
            gsModusDatabase = "0"
        End If

        ' Credo mode keeps only POCKETLRS and turns the other modes off.
        If gsModusCredo = "1" Then
            gsModusPOCKETLRS = "1"
            gsModusDatabase = "0"
            gsModusPlanningDef = "0"
            gsModusBSTCEPLUS = "0"
            gsModusASBEST = "0"
        End If

        ' The planning mode depends on database mode and is switched off without it.
        If gsModusDatabase = "0" Then gsModusPlanningDef = "0"

        ' In comm mode there is no database or planning work at all.
        If gbCommModus = True Then
            gsModusDatabase = "0"
            gsModusPlanningDef = "0"
        End If

        If gbStartFromService = True Then

            ' As a service, the active modes come from the service settings and replace the values
            ' above. POCKETLRS is the fallback when all three are off, but Syrilin and APEX are
            ' copied without a fallback.
            If gsServiceModusActivePocketLRS = "0" And gsServiceModusActiveBST = "0" And gsServiceModusActiveAsbest = "0" Then
                gsServiceModusActivePocketLRS = "1"
            End If
            ToLog("Instellingen actieve modi via RALVORIA Service.ini")
            ToLog("      > gsServiceModusActivePocketLRS=" & gsServiceModusActivePocketLRS)
            ToLog("      > gsServiceModusActiveBST=" & gsServiceModusActiveBST)
            ToLog("      > gsServiceModusActiveAsbest=" & gsServiceModusActiveAsbest)
            ToLog("      > gsServiceModusActiveSyrilin=" & gsServiceModusActiveSyrilin)
            ToLog("      > gsServiceModusActiveAPEX=" & gsServiceModusActiveAPEX)

            gsModusPOCKETLRS = gsServiceModusActivePocketLRS
            gsModusBSTCEPLUS = gsServiceModusActiveBST
            gsModusASBEST = gsServiceModusActiveAsbest
            gsModusSyrilin = gsServiceModusActiveSyrilin
            gsModusAPEX = gsServiceModusActiveAPEX

        End If

        ' Digit bepalen
        ' *********************************************************************************************************
        ToLog("BepaalDigit")
        ' Runs after the modes are final, so it sees the mode values that the later steps use.
        BepaalDigit()
        ToLog("BepaalDigit Uit")

        ' Without the ini file the service only logs and ends. The desktop creates default folders
        ' and opens the configuration form instead.
        If IO.File.Exists(IniFile1.FileName) = False Then
            ToLog("IniFile bestaat niet=" & IniFile1.FileName)

            If gbStartFromService = True Then
                ToLog(TEKST(143) & " '" & IniFile1.FileName & "' " & TEKST(144))
                EndApp()
            Else
                MessageBox.Show(TEKST(143) & " '" & IniFile1.FileName & "' " & TEKST(144), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)

                gbConfigFromStart = True
                ' On Error Resume Next ignores a failure to close the splash screen, so the
                ' configuration form still opens.
                On Error Resume Next
                frmSplash.Close()
                On Error GoTo 0

                Dim sMap As String = gsDirProgram
                If Right(sMap, 1) = "\" Then
                    sMap = Mid(sMap, 1, Len(sMap) - 1)
                End If

                ' Takes the parent of the program folder, so the default folders are created next
                ' to it. For example, "C:\App\bin" gives "C:\App".
                sMap = ProperPath(Mid(sMap, 1, InStrRev(sMap, "\") - 1))

                If gsDirDataReceived = "" Then
                    ' Each folder is only set, and created if missing, when it is still empty, so
                    ' values that are already filled are kept.
                    gsDirDataReceived = sMap & "" & "Ontvangen" & "\"
                    If IO.Directory.Exists(gsDirDataReceived) = False Then IO.Directory.CreateDirectory(gsDirDataReceived)
                End If

                If gsDirDataSend = "" Then
                    gsDirDataSend = sMap & "" & "Versturen" & "\"
                    If IO.Directory.Exists(gsDirDataSend) = False Then IO.Directory.CreateDirectory(gsDirDataSend)
                End If

                If gsDirLogFiles = "" Then
                    gsDirLogFiles = sMap & "" & "Log" & "\"
                    If IO.Directory.Exists(gsDirLogFiles) = False Then IO.Directory.CreateDirectory(gsDirLogFiles)
                End If

                If gsDirWijzigingen = "" Then
                    gsDirWijzigingen = sMap & "" & "Wijzig" & "\"
                    If IO.Directory.Exists(gsDirWijzigingen) = False Then IO.Directory.CreateDirectory(gsDirWijzigingen)
                End If


                If gsModusAPEX = "1" Then

                    If gsDirAPEXDataReceived = "" Then
                        gsDirAPEXDataReceived = sMap & "" & "APEX Results" & "\"
                        If IO.Directory.Exists(gsDirAPEXDataReceived) = False Then IO.Directory.CreateDirectory(gsDirAPEXDataReceived)
                    End If

                End If

                frmConfig.ShowDialog()
            End If


            ' The start stops here on both paths. On the desktop, Main then returns once the
            ' configuration form closes.
            Exit Sub
        End If

        ' *********************************************************************************************************
        ' .Inifile inladen
        ' *********************************************************************************************************
        ToLog("ReadIni")
        ReadIni("START")

        gsLogPermission = "OK"
        ' Permission defaults to "OK". Only the value "notok", in any letter case and with spaces
        ' trimmed, switches it to "NOTOK". The IsNothing test guards against GetAppSetting
        ' returning Nothing.
        Dim lsPermisionString As String = IniFile1.GetAppSetting("Log", "Permission", "")
        If Not IsNothing(lsPermisionString) Then
            If lsPermisionString.ToLower.Trim = "NOTOK".ToLower Then
                gsLogPermission = "NOTOK"
            End If
        End If

        ' Writing the value back ensures the key exists in the ini file after the first start.
        IniFile1.WriteString("Log", "Permission", gsLogPermission)

        ToLog("gsLogPermission=" & gsLogPermission)

        ' Copy protectie
        '------------------------------------------------------------------------------------------------------------------------------
        ToLog("Userstring instellen")
        ' Rebuilt from scratch, this replaces any value set during the licence check. Each active
        ' mode adds one line starting with "-", and the lines are separated by newlines. For
        ' example, POCKETLRS and BSTCEPLUS give "-" plus TEKST(261), a newline, then "-" plus
        ' TEKST(262).
        gsCopyProtectionUser = ""
        If gsModusPOCKETLRS = "1" Then
            If gsCopyProtectionUser <> "" Then gsCopyProtectionUser = gsCopyProtectionUser & Environment.NewLine
            gsCopyProtectionUser = gsCopyProtectionUser & "-" & TEKST(261)
        End If

        If gsModusDatabase = "1" Then
            If gsCopyProtectionUser <> "" Then gsCopyProtectionUser = gsCopyProtectionUser & Environment.NewLine
            gsCopyProtectionUser = gsCopyProtectionUser & "-" & TEKST(1713)
        End If

        If gsModusBSTCEPLUS = "1" Then
            If gsCopyProtectionUser <> "" Then gsCopyProtectionUser = gsCopyProtectionUser & Environment.NewLine
            gsCopyProtectionUser = gsCopyProtectionUser & "-" & TEKST(262)
        End If

        If gsModusASBEST = "1" Then
            If gsCopyProtectionUser <> "" Then gsCopyProtectionUser = gsCopyProtectionUser & Environment.NewLine
            gsCopyProtectionUser = gsCopyProtectionUser & "-" & TEKST(2077)
        End If

        If gsModusPlanningDef = "1" Then
            If gsCopyProtectionUser <> "" Then gsCopyProtectionUser = gsCopyProtectionUser & Environment.NewLine
            gsCopyProtectionUser = gsCopyProtectionUser & "-" & TEKST(1722)
        End If

        If gsModusCredo = "1" Then
            If gsCopyProtectionUser <> "" Then gsCopyProtectionUser = gsCopyProtectionUser & Environment.NewLine
            gsCopyProtectionUser = gsCopyProtectionUser & "-" & TEKST(1903)
        End If

        If gsModusUpdatesFieldSoftware = "1" Then
            If gsCopyProtectionUser <> "" Then gsCopyProtectionUser = gsCopyProtectionUser & Environment.NewLine
            gsCopyProtectionUser = gsCopyProtectionUser & "-" & TEKST(2035)
        End If

        If gsModusSyrilin = "1" Then
            If gsCopyProtectionUser <> "" Then gsCopyProtectionUser = gsCopyProtectionUser & Environment.NewLine
            gsCopyProtectionUser = gsCopyProtectionUser & "-" & "Im/Export van XML bestanden voor Syrilin"
        End If

        '*************************************************************************************************************************
        ' Directories controleren
        '*************************************************************************************************************************
        ToLog("Check folders")
        ' When the folders fail the check, the user must fix them in the configuration form, and
        ' the start does not continue.
        If ControleerMappen("START") = False Then
            ToLog("ControleerMappen=False")
            gbConfigFromStart = True
            On Error Resume Next
            frmSplash.Close()
            On Error GoTo 0

            frmConfig.ShowDialog()
            Exit Sub
        End If

        ToLog("IniFile1.FileName " & IniFile1.FileName)
        ToLog("Check folders DONE")

        Dim sDumpfile As String = gsDirLogFiles & Format(Now, "yyyyMMddHHmmss") & ".LOG"
        ToLog("Dumpfile=" & sDumpfile)

        ' The name is the log folder plus a 14-digit timestamp of the current second and ".LOG".
        ' It can only be built now, because gsDirLogFiles has just been checked.
        gsDumpfile = gsDirLogFiles & Format(Now, "yyyyMMddHHmmss") & ".LOG"

        ' Verstuur onderbroken bestanden opnieuw..
        If gbStartFromService = True Then
            ' Transfers that were interrupted are resent at start in service and comm mode only.
            ' The normal desktop mode just shows a status text.
            VerstuurVoorgang()
        Else
            If gbCommModus = True Then
                frmHoofdmenu.StatusText(TEKST(1864), True)
                VerstuurVoorgang()
            Else
                frmHoofdmenu.StatusText(TEKST(175))
            End If

        End If

        ToLog("Version=" & gsVersie & ", " & Application.ProductVersion.ToString)
        ' Reports the earlier answer to the running-copy question in the main menu's status bar.
        If bMeerdereOpgestart Then
            frmHoofdmenu.StatusText(TEKST(342))
        End If

        If gbOpenLogFileMsg = True Then frmHoofdmenu.StatusText(TEKST(93))
        If gbBepaalDirectoriesMsg = True Then frmHoofdmenu.StatusText(TEKST(92))
        ' Log text kept from before the log file was ready is written once and then cleared, so it
        ' is not repeated.
        If gsBewaarLogInfo <> "" Then
            ToLog("Eerdere logging:" & vbNewLine & gsBewaarLogInfo)
            gsBewaarLogInfo = ""
        End If

        ' Datumformaat bepalen
        ToLog("Validate dates")

        ' Today's date is passed in to work out gsDateFormat. The other two arguments start as an
        ' empty string and False.
        VALDATES(Now.Date.ToString, lDummy, lbInit)
        ToLog("DateFormat=" & gsDateFormat)
        '*********************************************************************************************************
        ' Alle inspecteurs laden
        '*********************************************************************************************************
        ToLog("Load Inspectors")

        LoadInspecteurs()
        ToLog("Nr. inspectors=" & giNrInspectorInfo)

        ' With no inspectors loaded, the server cannot run. The service ends, and the desktop
        ' sends the user to the configuration form.
        If giNrInspectorInfo = 0 Then
            If gbStartFromService = True Then
                ToLog(TEKST(197))

                EndApp()
            Else
                MessageBox.Show(TEKST(197), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
                gbConfigFromStart = True
                On Error Resume Next
                frmSplash.Close()
                On Error GoTo 0

                frmConfig.ShowDialog()
            End If

            Exit Sub
        End If
        '&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&
        ' Handheld controleren of er gegevens van een handheld inkomen
        '&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&

        If gbPlanningModus = False Then
            ' Listening for handhelds only starts outside planning mode.
            ToLog("Start uitluisteren PPC's gsMyIp=" & gsMyIp & ", gsPPCPort=" & gsPPCPort)
            If giNrPoorten > 0 Then
                ToLog("Start uitluisteren PPC's FTPPoorten:")
                For liFirst As Integer = 1 To giNrPoorten
                    ' gsPoorten is zero-based, so the 1-based counter is reduced by one.
                    ToLog("     - " & gsPoorten(liFirst - 1).Number)
                Next
            End If

            ' gbAtStartUp is true only for the duration of StartPPC, so code inside it can tell a
            ' start-up call from a later one.
            gbAtStartUp = True
            objPPC.StartPPC()
            gbAtStartUp = False
        End If

        '-------------------------------------------------------------------------------------------------------------------
        ' De connectie met de database openen
        '-------------------------------------------------------------------------------------------------------------------
        ToLog("Open connectie met database: " & gsDBSourceWerk & ",  " & gsModusPOCKETLRS & ", " & gsModusDatabase)
        gsDBSource = ""

        ' The database is opened only when a path is set, both POCKETLRS and database mode are on,
        ' and the file exists. Otherwise gsDBSource stays empty.
        If gsDBSourceWerk.Trim <> "" And gsModusPOCKETLRS = "1" And gsModusDatabase = "1" Then
            If IO.File.Exists(gsDBSourceWerk) = True Then
                ' The splash screen is only updated when it is visible. As a service it is never
                ' shown.
                If frmSplash.Visible = True Then
                    frmSplash.StatusText(TEKST(189))
                    Application.DoEvents()
                End If
                dbSetConnection(gsDBSourceWerk)
            End If
        End If

        If gbStartFromService = False Then

            ToLog("Start als Form application")
            LogToDBdirect("RALVORIA Server", "80", "90", "RALVORIA Server Form applicatie opgestart", "RALVORIA Server Form applicatie is opgestart. " & Now().ToString & ", versie=" & gsVersie & ", IP=" & gsMyIp, gsLogPermission)

            ToLog("Toon het scherm Hoofdmenu")

            ' On the desktop this call blocks until the main menu dialog ends. Only then does
            ' Main2 finish.
            frmHoofdmenu.ShowDialog()

            Application.DoEvents()

        Else
            ' As a service, nothing here blocks. Main2 logs the start and returns straight away.
            ToLog("Start als Service")
            LogToDBdirect("RALVORIA Server Service", "80", "90", "RALVORIA Server Service opgestart", "RALVORIA Server Service is opgestart. " & Now().ToString & ", versie=" & gsVersie & ", IP=" & gsMyIp, gsLogPermission)
            ToLog("Start Service")
            System.Diagnostics.EventLog.WriteEntry(Application.ProductName, Application.ProductName & " started", EventLogEntryType.Information)


        End If

        ToLog("Einde sub MAIN")

    End Sub

    ''' <summary>
    ''' Fills defaults that do not depend on the ini file's contents and creates both ini file
    ''' objects. gsDirConfig must already end with a backslash, because the file names are appended
    ''' directly to it.
    ''' </summary>
    Public Sub StelDefaultsIn()

        gsSoftwareNaam = "RALVORIA server"
        gsVersie = Application.ProductVersion.ToString
        gsVersie = gsVersie.Substring(0, gsVersie.LastIndexOf("."))

        gsDBSource = ""
        gbNietReageren = False
        gsFTPPort = 1121
        gsPPCPort = 1130
        ' Takes whatever address the resolver lists first for this host, which can be IPv4 or
        ' IPv6. It can be replaced later, for example by settings from the ini file.
        gsMyIp = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList(0).ToString()
        ToLog("Default IP adres bepaalt via HostEntry=" & gsMyIp)
        '*********************************************************************************************************
        ' Velden in de log-table opmaken (gsDbTabel, gsDbOpmaak)
        '*********************************************************************************************************
        gsDbTabel = "Q_Groome_Server"
        gsDbOpmaak = "tekst [kolomnaam1], [kolomnaam2]"
        gsDbInfo = "[kolomnaam1][kolomnaam2]"
        gsBestandsnaamOpmaak = "tekst [kolomnaam1], [kolomnaam2]"

        ' Only creates the objects. Whether the files exist is checked later in Main2 through
        ' IniFile1.FileName.
        IniFile1 = New iniFile(gsDirConfig & "VelroVan.ini")
        IniFileUpdField = New iniFile(gsDirConfig & "UpdateFieldApp.ini")
        gsNameBST = "BSTCEPLUS"
        gsNameLRS = "POCKETLRS"
        gsNameAsbest = "ASBESTCE"
        gsNameAsbestEindcontrole = "ASBESTEINDCONTROLE"

    End Sub

End Module
