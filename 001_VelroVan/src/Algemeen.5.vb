' Writes the application's global settings to the ini file, shuts the application down, matches
' decimal separators to the current culture, shows two modal input dialogs and opens file streams
' with retries. WriteIni copies the globals into IniFile1 section by section, writing whatever
' they hold at that moment. It then applies the database and planning mode cascade and calls
' ReadIni. BepaalDigit sets CHIDigit and WrongDigit, and CorrigeerDecimaal depends on both. Both
' input boxes return their answer through the shared gsRetourInputBox, which the dialog forms fill
' in. OpenFileStream passes an exclusive FileStream back through its ByRef parameter.
Imports VelroVan.Server
Imports System.Data.OleDb
Imports System.Object
Imports System.Net.Mail
Imports System.IO

Partial Module Algemeen
    '= TCP/IP
    '= Database
    '= Algemeen
    '= Directory
    '= Geheugengedeelte PocketLRS
    '= Directory to send
    '= Inputbox
    '= Opmaak
    '= Work directories

    '= Import XML Syrilin
    '# Settings 2.3.3
    '# NORRATEC Planning

    '#Export naar DB LRS Manager

    '#
    '#
    '#
    '#
    '#
    '# Access
    '# RALVORIA Bedrijf
    '#
    '#
    Public Sub WriteIni()
        ' Every write is inside one Try, so the first write that fails skips all later keys. The
        ' error is shown only when gbShow is True. The mode cascade and the ReadIni call after End
        ' Try still run.
        Try
            '# LOG
            IniFile1.WriteString("Log", "Permission", gsLogPermission)


            '= Algemeen
            IniFile1.WriteString("General", "ModusDatabaseOverRule", gsOverruleModusDatabase)
            IniFile1.WriteString("General", "ShowInVoortgangToegewezen", gsShowInVoortgangToegewezen)
            IniFile1.WriteString("General", "ShowInVoortgangVerwijderd", gsShowInVoortgangVerwijderd)
            IniFile1.WriteString("General", "PlanningShowInVoortgangToegewezen", gsNORRATECPlanningShowInVoortgangToegewezen)
            IniFile1.WriteString("General", "PlanningShowInVoortgangVerwijder", gsNORRATECPlanningShowInVoortgangVerwijder) '#InVVIO#
            IniFile1.WriteString("General", "ModusDatabaseVraagOrdernummer", gsVraagOrdernummer)
            IniFile1.WriteString("General", "CheckIsInternetAvailable", gsCheckIsConnenctionAvailable)
            IniFile1.WriteString("General", "CommModusCheckRunning", gsCommModusCheckRunning)
            IniFile1.WriteString("General", "OverwriteUTVFromField", gsOverwriteUTVFromField)
            '#
            IniFile1.WriteString("General", "AccessConnection", gsAccessConnection)
            IniFile1.WriteString("General", "StartOnlyOnce", gsStartOnlyOnce)
            IniFile1.WriteString("General", "CreateDatabaseCopy", gsDBCopy)
            IniFile1.WriteString("General", "SelectieInspecteurs", gsInspecteursLijstMultiSelect)
            '#
            IniFile1.WriteString("Company", "Name", gsCompany)
            IniFile1.WriteString("Company", "RALVORIABedrijfID", gsCompanyRALVORIABedrijfID)


            '= Directory
            IniFile1.WriteString("Directories", "DbSource", gsDBSourceWerk)
            IniFile1.WriteString("Directories", "DbTabel", gsDbTabel)
            IniFile1.WriteString("Directories", "ConfigPocketLRS", gsDirConfigPocketLRS)
            IniFile1.WriteString("Directories", "DataToSend", gsDirDataSend)
            IniFile1.WriteString("Directories", "DataReceived", gsDirDataReceived)
            IniFile1.WriteString("Directories", "ResultsPocketLRS", gsDirResultsPocketLRS)
            IniFile1.WriteString("Directories", "ResultsBSTCEPlus", gsDirResultsBST)
            IniFile1.WriteString("Directories", "ResultsAsbest", gsDirResultsAsbest)
            IniFile1.WriteString("Directories", "APEXExports", gsDirAPEXDataReceived)
            IniFile1.WriteString("Directories", "ResultsEindcontrole", gsDirResultsAsbestEindcontrole)
            IniFile1.WriteString("Directories", "DataPocketLRS", gsDirDataPocketLRS)
            IniFile1.WriteString("Directories", "DataBSTCEPlus", gsDirDataBST)
            IniFile1.WriteString("Directories", "DataAsbest", gsDirDataAsbest)
            IniFile1.WriteString("Directories", "Log_files", gsDirLogFiles)
            IniFile1.WriteString("Directories", "Wijzigingen", gsDirWijzigingen)
            IniFile1.WriteString("Directories", "ExportDBLRSManager", gsDirExportDBLRSManager)
            IniFile1.WriteString("Directories", "DatabaseEmail", gsDatabaseEmail)
            IniFile1.WriteString("Directories", "DbSourceAlternatiefVelroVan", gsDBAlternatiefVelroVanMDB)
            IniFile1.WriteString("Directories", "DatabaseMachineInfo", gsDatabaseMachine)
            '#
            IniFile1.WriteString("Directories", "VoortgangTussenbestand", gsDirVoortgangTussenbestand)
            IniFile1.WriteString("Directories", "OpdrachtbonnenTussenbestand", gsDirOpdrachtbonnenTussenbestand)
            IniFile1.WriteString("Directories", "StatusTussenbestand", gsDirStatusTussenbestand)
            IniFile1.WriteString("Directories", "WijzigingenTussenbestand", gsDirWijzigingenTussenbestand)
            '#
            IniFile1.WriteString("Directories", "CredoEquipmentData", gsDirCredoEquipmentData)
            '#
            IniFile1.WriteString("Directories", "HotspotEditor", gsDirHotspotEditor)
            IniFile1.WriteString("Directories", "HotspotEditorConfig", gsDirHotspotEditorConfig)
            '# 2.9.5
            IniFile1.WriteString("Directories", "InspectorsINI", gsDirInspectorsINI)

            '= Import/Export [Syrilin XML]
            IniFile1.WriteString("SyrilinImExport", "SyrilinImport", gsDirXMLSyrilinImport)
            IniFile1.WriteString("SyrilinImExport", "SyrilinExport", gsDirXMLSyrilinExport)
            IniFile1.WriteString("SyrilinImExport", "SyrilinImportBackup", gsDirXMLSyrilinImportBackup)
            IniFile1.WriteString("SyrilinImExport", "EmailVerzendenAan", gsXMLSyrilinEmailAan)

            '# Settings 2.3.3

            '= Credo equipment

            IniFile1.WriteString("CredoEqp", "CredoMakeISD", gsCredoMakeISD)
            IniFile1.WriteString("CredoEqp", "CredoMakeISDNr", gsCredoMakeISDNr)
            IniFile1.WriteString("CredoEqp", "CredoConvBackgroundMaxSize", gsCredoConvBackgroundMaxSize)
            '=
            IniFile1.WriteString("TCP/IP", "FTP_port", CStr(gsFTPPort))
            IniFile1.WriteString("TCP/IP", "PPC_port", CStr(gsPPCPort))
            IniFile1.WriteString("TCP/IP", "PPC_Server_IP", gsMyIp)
            '= Delete
            Dim i As Integer
            ' PPCTIMEOUT doubles as the count here, so keys FTP_port_flex_0 to FTP_port_flex_20
            ' are removed before the rewrite.
            For i = 0 To PPCTIMEOUT
                IniFile1.INIDelete("TCP/IP", "FTP_port_flex_" & CStr(i))
            Next i
            '= rewite
            If giNrPoorten > 0 Then
                For i = 1 To giNrPoorten
                    IniFile1.WriteString("TCP/IP", "FTP_port_flex_" & CStr(i - 1), CStr(gsPoorten(i - 1).Number))
                Next i
            End If
            '= Opmaak
            IniFile1.WriteString("Opmaak", "DbOpmaak", gsDbOpmaak)
            IniFile1.WriteString("Opmaak", "DbInfo", gsDbInfo)
            IniFile1.WriteString("Opmaak", "BestandsnaamOpmaak", gsBestandsnaamOpmaak)
            ' The count is stored as UBound + 1 so a reader knows how many OpmaakRegel keys
            ' follow. With three lines this gives OpmaakRegelCnt = 3 and keys OpmaakRegel0 to
            ' OpmaakRegel2.
            IniFile1.WriteInteger("Opmaak", "OpmaakRegelCnt", UBound(gsOpmaakArray) + 1)
            Dim i2 As Integer
            For i2 = 0 To UBound(gsOpmaakArray)
                IniFile1.WriteString("Opmaak", "OpmaakRegel" & CStr(i2), gsOpmaakArray(i2))
            Next
            '#
            IniFile1.WriteInteger("Opmaak", "VerversenObjectenOverzicht", CInt(gsVerversenObjectenOverzicht))
            '#
            IniFile1.WriteInteger("TCP/IP", "SplitPauzeVoorSamenvoegen", giSplitPauzeVoorSamenvoegen.ToString)

            '= History
            IniFile1.WriteString("History", "VerzendenNietverzonden", gcKleurenHistory(1).ToArgb)
            IniFile1.WriteString("History", "VerzendenVerzondenGeenResultaten", gcKleurenHistory(2).ToArgb)
            IniFile1.WriteString("History", "VerzendenResultatenOntvangen", gcKleurenHistory(3).ToArgb)
            IniFile1.WriteString("History", "ResultatenOntvangenNietVerwerkt", gcKleurenHistory(4).ToArgb)
            IniFile1.WriteString("History", "ResultatenOntvangen", gcKleurenHistory(5).ToArgb)
            IniFile1.WriteString("History", "VerzendenISPVerwijderdPlanning", gcKleurenHistory(6).ToArgb)
            IniFile1.WriteString("History", "ResultatenISPVerwijderdPlanning", gcKleurenHistory(7).ToArgb)
            IniFile1.WriteInteger("History", "OpschonenVerzonden", gdHistorieOpschonenVerzonden)
            IniFile1.WriteInteger("History", "OpschonenOntvangen", gdHistorieOpschonenOntvangen)
            IniFile1.WriteString("History", "OpschonenStartup", gdHistorieOpschonenStartup)

            '= Planning
            IniFile1.WriteString("NORRATECPlanning", "Actief", gsModusPlanningViaConfig)
            IniFile1.WriteString("NORRATECPlanning", "Tijd_Verwerken", gsNorratecPlanningTijd)
            IniFile1.WriteString("NORRATECPlanning", "Dagen_Vooruit", gsNorratecPlanningDagenVooruit)
            IniFile1.WriteString("NORRATECPlanning", "Query", gsNorratecPlanningQuery)
            IniFile1.WriteString("NORRATECPlanning", "Controle_Flag_Forceren", gsNorratecPlanningControleFlag)
            IniFile1.WriteString("NORRATECPlanning", "Email_Fouten", gsNorratecPlanningEmailFouten)
            '= Planning NEW
            If liNrKoppelLiftInsp > 0 Then
                Dim i3, nr As Integer
                nr = 0
                For i3 = 1 To liNrKoppelLiftInsp
                    If lsKoppelLiftInsp(i3).Inspectie <> "" And lsKoppelLiftInsp(i3).NrCodering > 0 Then
                        nr = nr + 1
                        '= Inspecteur neerzetten
                        IniFile1.WriteString("NORRATECPlanningKoppelInsp_" & nr.ToString, "Inspectie", lsKoppelLiftInsp(i3).Inspectie)
                        '= Codes neerzetten
                        If lsKoppelLiftInsp(i3).NrCodering > 0 Then
                            Dim i4 As Integer
                            ' Codes are written one-based as Code_1 to Code_n, matching
                            ' Codering(1) to Codering(NrCodering).
                            For i4 = 1 To lsKoppelLiftInsp(i3).NrCodering
                                IniFile1.WriteString("NORRATECPlanningKoppelInsp_" & nr.ToString, "Code_" & i4.ToString, lsKoppelLiftInsp(i3).Codering(i4))
                            Next i4
                        End If
                    End If
                Next i3
            End If




            '= historie not sent with...
            If giNrHistNietMeeBij > 0 Then
                Dim nr As Integer
                nr = 0
                For i = 1 To giNrHistNietMeeBij
                    If gsHistNietMeeBij(i).Naam <> "" And gsHistNietMeeBij(i).ID <> "" Then
                        nr = nr + 1
                        IniFile1.WriteString("HistorieNietMeeBij_" & nr.ToString, "Inspectie", gsHistNietMeeBij(i).Naam)
                        IniFile1.WriteString("HistorieNietMeeBij_" & nr.ToString, "ID", gsHistNietMeeBij(i).ID)
                    End If
                Next i
            End If

            '= historie data from
            If giNrHistDataNietVan > 0 Then
                Dim nr As Integer
                nr = 0
                For i = 1 To giNrHistDataNietVan
                    If gsHistDataNietVan(i).Naam <> "" And gsHistDataNietVan(i).ID <> "" Then
                        nr = nr + 1
                        IniFile1.WriteString("HistorieDataNietVan_" & nr.ToString, "Inspectie", gsHistDataNietVan(i).Naam)
                        IniFile1.WriteString("HistorieDataNietVan_" & nr.ToString, "ID", gsHistDataNietVan(i).ID)
                    End If
                Next i
            End If

            '= Techniek
            IniFile1.WriteString("HistorieDataDiv", "Techniek", gsHistorischTechniek)
            IniFile1.WriteString("HistorieDataDiv", "AddAction", gsHistorischActieToevoegen)
            IniFile1.WriteString("HistorieDataDiv", "AddRemark", gsHistorischOpmerkingToevoegen)
            '# Settings 0.9.27
            IniFile1.WriteString("HistorieDataDiv", "ExportDBLRSManagerType", gsExportDBLRSManagerType)
            IniFile1.WriteString("HistorieDataDiv", "ExportDBLRSManagerSQLServer", gsExportDBLRSManagerSQLServer)
            IniFile1.WriteString("HistorieDataDiv", "ExportDBLRSManagerDatabase", gsExportDBLRSManagerDatabase)
            IniFile1.WriteString("HistorieDataDiv", "ExportDBLRSManagerSQLServerLoginType", gsExportDBLRSManagerSQLServerLoginType)
            IniFile1.WriteString("HistorieDataDiv", "ExportDBLRSManagerSQLServerLogin", gsExportDBLRSManagerSQLServerLogin)
            IniFile1.WriteString("HistorieDataDiv", "ExportDBLRSManagerSQLServerPassword", gsExportDBLRSManagerSQLServerPassword)

            IniFile1.WriteString("HistorieDataDiv", "HistorischAfwOpnemen", gsHistorischAfwOpnemen)
            IniFile1.WriteString("HistorieDataDiv", "HistorischAfwResultaten", gsHistorischAfwResultaten)
            IniFile1.WriteString("HistorieDataDiv", "HistorischAfwOpm", gsHistorischAfwOpm)
            IniFile1.WriteString("HistorieDataDiv", "HistorischAfwActie", gsHistorischAfwActie)
            IniFile1.WriteString("HistorieDataDiv", "HistorischAfwMeesturen", gsHistorischAfwMeesturen)

            '= Email
            IniFile1.WriteString("Email", "Actief", gsEmailAlgActief)
            IniFile1.WriteString("Email", "Algemeen_SMTP", gsEmailSMTP)
            IniFile1.WriteString("Email", "Algemeen_SMTPPoort", gsEmailSMTPPort)
            IniFile1.WriteString("Email", "Algemeen_Van", gsEmailVan)
            IniFile1.WriteString("Email", "Algemeen_VanNaam", gsEmailVanNaam)
            IniFile1.WriteString("Email", "Algemeen_ReplyTo", gsEmailVanAntwoordAdres)
            IniFile1.WriteString("Email", "WijzigFormModus", gsEmailWijzigformModus)
            IniFile1.WriteString("Email", "WijzigFormDelete", gsEmailWijzigformDelete)
            IniFile1.WriteString("Email", "WijzigFormAdres", gsEmailWijzigformAdres)
            IniFile1.WriteString("Email", "WijzigFormAdresNaam", gsEmailWijzigformAdresNaam)
            IniFile1.WriteString("Email", "DatabaseEmailType", gsDatabaseEmailType)
            IniFile1.WriteString("Email", "DatabaseSQLServer", gsDatabaseEmailSQLServer)
            IniFile1.WriteString("Email", "DatabaseSQLDatabase", gsDatabaseEmailSQLDatabase)
            IniFile1.WriteString("Email", "DatabaseSQLServerLoginType", gsDatabaseEmailSQLServerLoginType)
            IniFile1.WriteString("Email", "DatabaseSQLServerLogin", gsDatabaseEmailSQLServerLogin)
            IniFile1.WriteString("Email", "DatabaseSQLServerPassword", gsDatabaseEmailSQLServerPassword)
        Catch
            ' TEKST(5) is combined with the ini file name into the message, so the user sees which
            ' file was being written.
            If gbShow = True Then
                MessageBox.Show(TEKST(5) & " " & IniFile1.FileName, gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

        ' The cascade runs after the writes, so the ini keeps the NORRATECPlanning Actief value
        ' from before gsModusPlanningViaConfig may be forced to "0". Each step feeds the next: the
        ' overrule turns database mode "1" into "0", that forces planning definition "0", and that
        ' in turn forces planning via config "0".
        If gsModusDatabase = "1" And gsOverruleModusDatabase = "1" Then gsModusDatabase = "0"
        If gsModusDatabase = "0" Then gsModusPlanningDef = "0"
        If gsModusPlanningDef = "0" Then gsModusPlanningViaConfig = "0"

        ' ReadIni is called with an empty argument after every save, even when the Try above
        ' failed partway.
        ReadIni("")

    End Sub
    Public Sub EndApp()

        ' Errors from creating the licensing object or releasing the licence are ignored, so
        ' shutdown always continues to the form closes.
        On Error Resume Next
        Dim lic As New CryptoLicensingClass
        lic.ReleaseLicense()
        On Error GoTo 0


        'Disable all automatic processes
        gbNietReageren = True
        'Close all objects
        On Error Resume Next

        ' On Error Resume Next swallows errors from each Close, so a form that fails to close does
        ' not stop the others. The End statement then stops the process at once.
        frmSplash.Close()
        '# Splash screen
        frmHoofdmenu.Close()
        frmConfig.Close()
        frmInputbox.Close()
        On Error GoTo 0
        'End application
        End
    End Sub
    Public Sub BepaalDigit()
        Call ToLog("BepaalDigit Start")
        Dim sString As String = ""
        Try
            ' "4.4" is parsed with the current culture. Where "." is the decimal separator, the
            ' value prints back as "4.4". Where "." is a group separator, as in Dutch settings, it
            ' parses as 44 and prints "44". If parsing throws, sString stays empty.
            sString = Convert.ToDouble("4.4").ToString
        Catch ex As Exception
            Call ToLog("BepaalDigit error S=" & ex.Message)
        End Try
        Call ToLog("BepaalDigit S=" & sString)
        Dim x As String = InStr(sString, ".")
        Call ToLog("BepaalDigit X=" & x.ToString)

        ' A "." in the printed value means the culture writes decimals with "." so "," is treated
        ' as wrong. With no "." found, including after a failed parse, "," is taken as the correct
        ' separator.
        If x > 0 Then
            CHIDigit = "."
            WrongDigit = ","
        Else
            CHIDigit = ","
            WrongDigit = "."
        End If
        Call ToLog("BepaalDigit CHIDigit=" & CHIDigit)
    End Sub
    ''' <summary>
    ''' Only the first WrongDigit is replaced with CHIDigit, and BepaalDigit must have run first to
    ''' set both. With CHIDigit "," and WrongDigit ".", "12.5" gives liDecimaal 3 and returns
    ''' "12,5". "1.234.5" returns "1,234.5".
    ''' </summary>
    Public Function CorrigeerDecimaal(ByVal lsTemp As String) As String
        Dim liDecimaal As Integer = 0
        On Error Resume Next
        liDecimaal = InStr(lsTemp, WrongDigit)
        On Error GoTo 0
        If liDecimaal > 0 Then
            Dim lsTemp2 As String = Mid(lsTemp, 1, liDecimaal - 1) & CHIDigit
            ' When the wrong separator is the last character, nothing is appended, so "12."
            ' becomes "12,".
            If liDecimaal < Len(lsTemp) Then lsTemp2 = lsTemp2 & Mid(lsTemp, liDecimaal + 1)
            Return lsTemp2
        Else
            Return lsTemp
        End If
    End Function
    ''' <summary>
    ''' Reuses the default instance frmInputbox. gsRetourInputBox is not cleared first, so the value
    ''' returned is whatever it holds when the dialog closes.
    ''' </summary>
    Public Function RALVORIAInputbox(ByVal lsTitle As String, ByVal lsQuestion As String, ByVal lsDefault As String) As String
        Dim lsOldCursor As Cursor = Cursor.Current
        ' The default cursor is shown while the dialog is open, and DoEvents lets the change
        ' paint. The caller's cursor is put back after the dialog closes.
        Cursor.Current = Cursors.Default
        Application.DoEvents()

        Dim f As Inputb = frmInputbox
        f.Text = Trim(lsTitle)
        ' With the title set, the designed client area is kept under Mono (see Splash).
        f.ClientSize = f.ClientSize
        f.lblQuestion.Text = Trim(lsQuestion)
        f.txtAnswer.Text = Trim(lsDefault)
        f.ShowDialog()
        f.Hide()
        ' Only the local reference is dropped. The hidden default instance stays alive and is
        ' reused on the next call.
        f = Nothing

        Cursor.Current = lsOldCursor
        Application.DoEvents()
        Return gsRetourInputBox
    End Function
    ''' <summary>
    ''' Each call builds a fresh InputbList and disposes it afterwards. gsRetourInputBox is cleared
    ''' first, so the result is empty unless the dialog sets it.
    ''' </summary>
    Public Function RALVORIAInputboxList(ByVal lsTitle As String, ByVal lsQuestion As String, ByVal lsDefault As String, ByVal Data As String) As String
        Dim lsOldCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.Default
        Application.DoEvents()
        gsRetourInputBox = ""
        Dim f As New InputbList
        With f
            .Text = Trim(lsTitle)
            ' With the title set, the designed client area is kept under Mono (see Splash).
            .ClientSize = .ClientSize
            .lblQuestion.Text = Trim(lsQuestion)
            .BackColor = SystemColors.Control

            '# List
            Dim i As Integer = 0
            ' GetField is asked for field 1, 2, 3 and onward, and the first empty result ends the
            ' loop. An empty field in the middle of Data therefore cuts off every field after it.
            While True
                i = i + 1
                Dim s As String = GetField(Data, i)
                If s = "" Then Exit While
                .ListBox1.Items.Add(s)
            End While
            .BringToFront()
            .ShowDialog()
            .Hide()
            .Dispose()
        End With
        f = Nothing
        Cursor.Current = lsOldCursor
        Application.DoEvents()
        Return gsRetourInputBox
    End Function

    ''' <summary>
    ''' Returns True with fs opened exclusively (FileShare.None); otherwise returns False and leaves
    ''' fs unchanged. Failed opens are retried in a busy loop that calls DoEvents until the time
    ''' allowed by Prio has passed.
    ''' </summary>
    Public Function OpenFileStream(ByRef fs As System.IO.FileStream, ByVal Filename As String, ByVal ReadWrite As StreamMode, ByVal Prio As Priority) As Boolean

        'Voorbeeld van aanroep:  If RALVORIA.OpenFileStream(fs, lsFileNaamFileStream, Algemeen.StreamMode.Write, Algemeen.Priority.Normal) = True Then

        Dim lsFile, lsPath As String
        Dim liLoop As Integer
        Dim lsChar, lsString As String
        Dim liLength, k As Integer
        Dim tijdStart As DateTime = Now()
        Dim tijdEind As DateTime

        Dim liWaitTime As Integer
        ' High allows 5 seconds and every other priority allows 1. NoTimeout ignores the limit and
        ' retries until it succeeds, while OneTest gives up on the first failure.
        If Prio = Priority.High Then
            liWaitTime = 5
        Else
            liWaitTime = 1
        End If

        While True
            lsFile = Microsoft.VisualBasic.Mid(Filename, (Microsoft.VisualBasic.InStrRev(Filename, "\")) + 1)
            lsPath = Microsoft.VisualBasic.Left(Filename, Microsoft.VisualBasic.InStrRev(Filename, "\"))
            ' With no backslash at all lsPath is empty, and a name ending in "\" leaves lsFile
            ' empty. Both cases return False at once without retrying.
            If lsFile = "" Or lsPath = "" Then
                Return False
            Else
                ' The Like pattern matches a name containing any of ' / \ : * ? " < >. Every
                ' character of the pattern string is then removed from the name, which also strips
                ' "[" and "]". Filename is rebuilt, so later passes of the loop use the cleaned
                ' name.
                If lsFile Like "*['/\:*?""<>" & "]*" Then
                    lsString = "*['/\:*?""<>" & "]*"
                    liLength = Microsoft.VisualBasic.Len(lsString)
                    Dim myChar As String
                    For liLoop = 1 To liLength
                        myChar = Mid(lsString, liLoop, 1)
                        lsFile = Replace(lsFile, myChar, "", 1, , CompareMethod.Binary)
                    Next
                    Filename = lsPath & lsFile
                End If
                Try
                    If ReadWrite = StreamMode.Read Then
                        fs = New System.IO.FileStream(Filename, FileMode.Open, FileAccess.Read, FileShare.None)
                        Return True
                    ElseIf ReadWrite = StreamMode.Write Then
                        ' FileMode.Create truncates an existing file. FileMode.Append creates a
                        ' missing file and positions writes at its end.
                        fs = New System.IO.FileStream(Filename, FileMode.Create, FileAccess.Write, FileShare.None)
                        Return True
                    ElseIf ReadWrite = StreamMode.Append Then
                        fs = New System.IO.FileStream(Filename, FileMode.Append, FileAccess.Write, FileShare.None)
                        Return True
                    End If
                Catch ex As Exception
                    ' Only OneTest logs the exception and returns. Other priorities swallow it and
                    ' retry, for example while another process holds the file open.
                    If Prio = Priority.OneTest Then
                        ToLog("OpenFileStream: Ex=" & ex.Message)
                        ToLog("OpenFileStream: Filename=" & Filename)
                        Return False
                    End If
                End Try
                Application.DoEvents()
            End If
            tijdEind = Now()
            Dim tijdVerschil As TimeSpan = tijdEind.Subtract(tijdStart)
            ' CInt rounds TotalSeconds to the nearest whole number, with ties to even. With
            ' liWaitTime 1 the loop ends once more than 0.5 s have passed (0.51 rounds to 1); with
            ' 5 it ends after more than 4.5 s. A ReadWrite value outside the three modes never
            ' returns inside the Try, so it also ends here with False.
            If Not (CInt(tijdVerschil.TotalSeconds) < liWaitTime Or Prio = Priority.NoTimeout) Then
                Return False
            End If
        End While

    End Function

End Module
