Partial Module Algemeen

    ''' <summary>
    ''' Returns entry TEKSTID of TEKSTEN with every "[CRLF]" marker replaced by Environment.NewLine.
    ''' Example: "A[CRLF]B" gives iPos = 2, so the result is Left(1) = "A", then a newline, then Mid
    ''' from position 8 = "B".
    ''' </summary>
    Function TEKST(ByVal TEKSTID As Integer) As String
        Dim sTekst As String
        Dim iPos As Integer

        sTekst = TEKSTEN(TEKSTID)
        ' Each pass searches again from the start and replaces only the first marker. The loop
        ' ends because the inserted newline never contains "[CRLF]".
        Do
            iPos = InStr(sTekst, "[CRLF]")
            If iPos > 0 Then
                ' The offset 6 is the length of "[CRLF]", so the marker itself is dropped and the
                ' text after it is kept.
                sTekst = Left(sTekst, iPos - 1) & Environment.NewLine & Mid(sTekst, iPos + 6)
            Else
                Exit Do
            End If
        Loop
        TEKST = sTekst
    End Function
    ''' <summary>
    ''' Fills the configuration globals from IniFile1. lsModus matters only when it equals "START":
    ''' only then is the port table rebuilt. On any other call, the existing ports keep their Used
    ''' and TimeUsed state.
    ''' </summary>
    Public Sub ReadIni(ByVal lsModus As String)
        Dim iCounter As Integer
        Dim lnVoor, liLoop, liPos As Integer
        Dim lsItem, lsLine As String
        Dim aLines() As String
        Dim sr As IO.StreamReader

        ' When the INI file is missing, the method returns before logging anything, and every
        ' global keeps its current value.
        If Not IO.File.Exists(IniFile1.FileName) Then Exit Sub
        ToLog("ReadIni A")
        ' Any exception inside this block is logged and skips the rest of it. Settings after
        ' the failing line keep their previous values, and reading resumes at step E.
        Try
            gsOverruleModusDatabase = IniFile1.GetString("General", "ModusDatabaseOverRule", "0")
            gsShowInVoortgangToegewezen = IniFile1.GetString("General", "ShowInVoortgangToegewezen", "0")
            gsShowInVoortgangVerwijderd = IniFile1.GetString("General", "ShowInVoortgangVerwijderd", "0")
            gsNORRATECPlanningShowInVoortgangToegewezen = IniFile1.GetString("General", "PlanningShowInVoortgangToegewezen", "1")
            gsNORRATECPlanningShowInVoortgangVerwijder = IniFile1.GetString("General", "PlanningShowInVoortgangVerwijder", "1")
            gsVraagOrdernummer = IniFile1.GetString("General", "ModusDatabaseVraagOrdernummer", "0")
            gsCheckIsConnenctionAvailable = IniFile1.GetString("General", "CheckIsInternetAvailable", "1")
            gsCommModusCheckRunning = IniFile1.GetString("General", "CommModusCheckRunning", "0")
            gsOverwriteUTVFromField = IniFile1.GetString("General", "OverwriteUTVFromField", "0")
            gsAccessConnection = IniFile1.GetString("General", "AccessConnection", "0")
            gsStartOnlyOnce = IniFile1.GetString("General", "StartOnlyOnce", "0")
            gsDBCopy = IniFile1.GetString("General", "CreateDatabaseCopy", "1")
            ' Normalises the flag: any value other than "0", including an empty string, becomes
            ' "1".
            If gsDBCopy <> "0" Then gsDBCopy = "1"
            gsInspecteursLijstMultiSelect = IniFile1.GetString("General", "SelectieInspecteurs", "0")

            gsCompany = IniFile1.GetString("Company", "Name", "nb")
            gsCompanyRALVORIABedrijfID = IniFile1.GetString("Company", "RALVORIABedrijfID", "")

            gsDBSourceWerk = IniFile1.GetString("Directories", "DbSource", "")
            ' The current value of gsDbTabel is passed as the default, so an absent key leaves the
            ' existing setting in place. The same pattern is used for the ports, the IP and the
            ' Opmaak names below.
            gsDbTabel = IniFile1.GetString("Directories", "DbTabel", gsDbTabel)
            gsDirConfigPocketLRS = ProperPath(IniFile1.GetString("Directories", "ConfigPocketLRS", ""))
            gsDirDataSend = ProperPath(IniFile1.GetString("Directories", "DataToSend", ""))
            gsDirDataReceived = ProperPath(IniFile1.GetString("Directories", "DataReceived", ""))
            gsDirResultsPocketLRS = ProperPath(IniFile1.GetString("Directories", "ResultsPocketLRS", ""))
            gsDirResultsBST = ProperPath(IniFile1.GetString("Directories", "ResultsBSTCEPlus", ""))
            gsDirResultsAsbest = ProperPath(IniFile1.GetString("Directories", "ResultsAsbest", ""))
            gsDirAPEXDataReceived = ProperPath(IniFile1.GetString("Directories", "APEXExports", ""))
            gsDirResultsAsbestEindcontrole = ProperPath(IniFile1.GetString("Directories", "ResultsEindcontrole", ""))
            ' An empty ResultsEindcontrole falls back to ResultsAsbest. The fallback is written
            ' back into the INI file, so later reads find it stored.
            If gsDirResultsAsbestEindcontrole = "" Then
                gsDirResultsAsbestEindcontrole = gsDirResultsAsbest
                IniFile1.WriteString("Directories", "ResultsEindcontrole", gsDirResultsAsbestEindcontrole)
            End If

            gsDirDataAsbest = ProperPath(IniFile1.GetString("Directories", "DataAsbest", ""))
            gsDirDataBST = ProperPath(IniFile1.GetString("Directories", "DataBSTCEPlus", ""))
            gsDirDataPocketLRS = ProperPath(IniFile1.GetString("Directories", "DataPocketLRS", ""))
            gsDirLogFiles = ProperPath(IniFile1.GetString("Directories", "Log_files", ""))
            gsDirWijzigingen = ProperPath(IniFile1.GetString("Directories", "Wijzigingen", ""))
            gsDirExportDBLRSManager = IniFile1.GetString("Directories", "ExportDBLRSManager", "")
            gsDatabaseEmail = ProperPath(IniFile1.GetString("Directories", "DatabaseEmail", ""))
            gsDBAlternatiefVelroVanMDB = IniFile1.GetString("Directories", "DbSourceAlternatiefVelroVan", "")
            gsDatabaseMachine = IniFile1.GetString("Directories", "DatabaseMachineInfo", "")
            gsDirVoortgangTussenbestand = ProperPath(IniFile1.GetString("Directories", "VoortgangTussenbestand", ""))
            gsDirOpdrachtbonnenTussenbestand = ProperPath(IniFile1.GetString("Directories", "OpdrachtbonnenTussenbestand", ""))
            gsDirStatusTussenbestand = ProperPath(IniFile1.GetString("Directories", "StatusTussenbestand", ""))
            gsDirWijzigingenTussenbestand = ProperPath(IniFile1.GetString("Directories", "WijzigingenTussenbestand", ""))
            gsDirCredoEquipmentData = ProperPath(IniFile1.GetString("Directories", "CredoEquipmentData", ""))
            gsDirHotspotEditor = IniFile1.GetString("Directories", "HotspotEditor", "")
            gsDirHotspotEditorConfig = ProperPath(IniFile1.GetString("Directories", "HotspotEditorConfig", ""))
            gsDirInspectorsINI = ProperPath(IniFile1.GetString("Directories", "InspectorsINI", ""))

            gsDirXMLSyrilinImport = ProperPath(IniFile1.GetString("SyrilinImExport", "SyrilinImport", ""))
            gsDirXMLSyrilinExport = ProperPath(IniFile1.GetString("SyrilinImExport", "SyrilinExport", ""))
            gsDirXMLSyrilinImportBackup = ProperPath(IniFile1.GetString("SyrilinImExport", "SyrilinImportBackup", ""))
            gsXMLSyrilinEmailAan = IniFile1.GetString("SyrilinImExport", "EmailVerzendenAan", "")

            ToLog("ReadIni B")

            gsCredoMakeISD = IniFile1.GetString("CredoEqp", "CredoMakeISD", "0")
            gsCredoMakeISDNr = IniFile1.GetString("CredoEqp", "CredoMakeISDNr", "1")
            gsCredoConvBackgroundMaxSize = IniFile1.GetString("CredoEqp", "CredoConvBackgroundMaxSize", "1000")

            gsFTPPort = IniFile1.GetString("TCP/IP", "FTP_port", gsFTPPort)
            gsPPCPort = IniFile1.GetString("TCP/IP", "PPC_port", gsPPCPort)
            gsMyIp = IniFile1.GetString("TCP/IP", "PPC_Server_IP", gsMyIp)
            ToLog("Default IP adres uit INI file=" + gsMyIp)
            Dim liPort As Integer
            ' The port list is read from FTP_port_flex_0, FTP_port_flex_1, ... and stops at the
            ' first key that is missing or empty. Because of ReDim to giNrPoorten, the array
            ' always has one spare slot beyond the counted ports.
            If lsModus = "START" Then
                giNrPoorten = 0
                ReDim gsPoorten(giNrPoorten)

                liLoop = -1
                Do
                    liLoop = liLoop + 1
                    lsItem = IniFile1.GetString("TCP/IP", "FTP_port_flex_" & liLoop, "")
                    If lsItem = "" Then Exit Do
                    liPort = -1
                    ' lsItem is converted implicitly. Text that is not a number throws, the
                    ' exception is swallowed, and liPort stays -1, so that entry is not added.
                    Try
                        liPort = lsItem
                    Catch ex As Exception

                    End Try
                    ' Zero and negative values are rejected too. A valid entry sets the count to
                    ' its own index plus one. Example: flex_0=2121, flex_1=abc, flex_2=2123 fills
                    ' indexes 0 and 2, gives giNrPoorten = 3, and leaves index 1 with default
                    ' fields.
                    If liPort > 0 Then
                        giNrPoorten = liLoop + 1
                        ReDim Preserve gsPoorten(giNrPoorten)
                        gsPoorten(liLoop).Number = liPort
                        gsPoorten(liLoop).Used = "0"
                        gsPoorten(liLoop).TimeUsed = Now()
                        gsPoorten(liLoop).IP = ""
                    End If
                Loop
                ' When no flex port is usable, a single entry at index 0 is built from gsFTPPort.
                ' That string is converted implicitly, so a non-numeric value throws into the
                ' outer Catch.
                If giNrPoorten = 0 Then
                    giNrPoorten = 1
                    ReDim Preserve gsPoorten(giNrPoorten)
                    gsPoorten(giNrPoorten - 1).Number = gsFTPPort
                    gsPoorten(giNrPoorten - 1).Used = "0"
                    gsPoorten(giNrPoorten - 1).TimeUsed = Now()
                    gsPoorten(giNrPoorten - 1).IP = ""
                End If
            End If

            gsDbOpmaak = Trim(IniFile1.GetString("Opmaak", "DbOpmaak", gsDbOpmaak))
            gsDbInfo = Trim(IniFile1.GetString("Opmaak", "DbInfo", gsDbInfo))
            gsBestandsnaamOpmaak = Trim(IniFile1.GetString("Opmaak", "BestandsnaamOpmaak", gsBestandsnaamOpmaak))
            ' OpmaakRegelCnt gives the number of OpmaakRegel0..OpmaakRegel(n-1) keys to read. With
            ' a count of 0, ReDim to -1 produces an empty array and the loop does not run.
            Dim liCntOpmaak As Integer = IniFile1.GetInteger("Opmaak", "OpmaakRegelCnt", 0)
            ReDim gsOpmaakArray(liCntOpmaak - 1)
            For lnVoor = 0 To liCntOpmaak - 1
                gsOpmaakArray(lnVoor) = IniFile1.GetString("Opmaak", "OpmaakRegel" & lnVoor, "")
            Next
            gsVerversenObjectenOverzicht = IniFile1.GetString("Opmaak", "VerversenObjectenOverzicht", "10")
            ToLog("ReadIni C")

            ' The current pause is the default. A value that cannot be converted to Integer throws
            ' and sets the pause to 1000.
            lsItem = IniFile1.GetString("TCP/IP", "SplitPauzeVoorSamenvoegen", giSplitPauzeVoorSamenvoegen.ToString)
            Try
                giSplitPauzeVoorSamenvoegen = 1000
                giSplitPauzeVoorSamenvoegen = lsItem
            Catch ex As Exception
                giSplitPauzeVoorSamenvoegen = 1000
            End Try

            ' Each colour string is converted implicitly to Integer and read as a packed ARGB
            ' value. Text that is not a number throws into the outer Catch, which skips every
            ' later setting up to step E. Index 0 of gcKleurenHistory is not set here.
            gcKleurenHistory(1) = System.Drawing.Color.FromArgb(IniFile1.GetString("History", "VerzendenNietverzonden", "-65536"))
            gcKleurenHistory(2) = System.Drawing.Color.FromArgb(IniFile1.GetString("History", "VerzendenVerzondenGeenResultaten", "-16744193"))
            gcKleurenHistory(3) = System.Drawing.Color.FromArgb(IniFile1.GetString("History", "VerzendenResultatenOntvangen", "-16777216"))
            gcKleurenHistory(4) = System.Drawing.Color.FromArgb(IniFile1.GetString("History", "ResultatenOntvangenNietVerwerkt", "-65536"))
            gcKleurenHistory(5) = System.Drawing.Color.FromArgb(IniFile1.GetString("History", "ResultatenOntvangen", "-16777216"))
            gcKleurenHistory(6) = System.Drawing.Color.FromArgb(IniFile1.GetString("History", "VerzendenISPVerwijderdPlanning", "-65281"))
            gcKleurenHistory(7) = System.Drawing.Color.FromArgb(IniFile1.GetString("History", "ResultatenISPVerwijderdPlanning", "-65408"))
            gdHistorieOpschonenVerzonden = IniFile1.GetInteger("History", "OpschonenVerzonden", 5)
            gdHistorieOpschonenOntvangen = IniFile1.GetInteger("History", "OpschonenOntvangen", 5)
            gdHistorieOpschonenStartup = IniFile1.GetString("History", "OpschonenStartup", "1")

            gsModusPlanningViaConfig = IniFile1.GetString("NORRATECPlanning", "Actief", "0")
            gsNorratecPlanningTijd = IniFile1.GetString("NORRATECPlanning", "Tijd_Verwerken", "06:00")
            gsNorratecPlanningDagenVooruit = IniFile1.GetString("NORRATECPlanning", "Dagen_Vooruit", "2")
            gsNorratecPlanningControleFlag = IniFile1.GetString("NORRATECPlanning", "Controle_Flag_Forceren", "10")
            gsNorratecPlanningEmailFouten = IniFile1.GetString("NORRATECPlanning", "Email_Fouten", "")
            ToLog("ReadIni D")
            iCounter = 0
            ' lsKoppelLiftInsp is 1-based and index 0 stays empty. Sections
            ' NORRATECPlanningKoppelInsp_1, _2, ... are read until the first one without Inspectie.
            ' Within a section, Code_1, Code_2, ... are read until the first empty one. NrCodering
            ' equals the upper bound of Codering.
            liNrKoppelLiftInsp = 0
            ' Starts the array with only the unused index 0, so a previous call's mappings are
            ' discarded before rereading.
            ReDim lsKoppelLiftInsp(liNrKoppelLiftInsp)
            Do
                iCounter += 1
                lsItem = IniFile1.GetString("NORRATECPlanningKoppelInsp_" & iCounter.ToString, "Inspectie", "")
                If lsItem = "" Then Exit Do
                liNrKoppelLiftInsp += 1
                ReDim Preserve lsKoppelLiftInsp(liNrKoppelLiftInsp)
                lsKoppelLiftInsp(liNrKoppelLiftInsp).Inspectie = lsItem
                lsKoppelLiftInsp(liNrKoppelLiftInsp).NrCodering = 0
                ' Codering also starts at index 0 only, and index 0 stays empty because codes are
                ' stored from index 1 on.
                ReDim lsKoppelLiftInsp(liNrKoppelLiftInsp).Codering(lsKoppelLiftInsp(liNrKoppelLiftInsp).NrCodering)
                Dim liTeller As Integer = 0
                Do
                    liTeller += 1
                    lsItem = IniFile1.GetString("NORRATECPlanningKoppelInsp_" & iCounter.ToString, "Code_" & liTeller.ToString, "")
                    If lsItem = "" Then Exit Do
                    lsKoppelLiftInsp(liNrKoppelLiftInsp).NrCodering += 1
                    ReDim Preserve lsKoppelLiftInsp(liNrKoppelLiftInsp).Codering(lsKoppelLiftInsp(liNrKoppelLiftInsp).NrCodering)
                    lsKoppelLiftInsp(liNrKoppelLiftInsp).Codering(lsKoppelLiftInsp(liNrKoppelLiftInsp).NrCodering) = lsItem
                Loop
            Loop
            ' When no KoppelInsp section exists, five built-in mappings fill indexes 1 to 5. For
            ' each one, Codering is sized to NrCodering, so its upper bound again equals the
            ' count.
            If liNrKoppelLiftInsp = 0 Then
                liNrKoppelLiftInsp = 5
                ReDim Preserve lsKoppelLiftInsp(liNrKoppelLiftInsp)

                lsKoppelLiftInsp(1).Inspectie = "eindcontrole KONE MRL.isp"
                lsKoppelLiftInsp(1).NrCodering = 7
                ReDim Preserve lsKoppelLiftInsp(1).Codering(lsKoppelLiftInsp(1).NrCodering)
                lsKoppelLiftInsp(1).Codering(1) = "[SOORT_KEURING]=EINDCONTROLE"
                lsKoppelLiftInsp(1).Codering(2) = "[SOORT_KEURING]=verlengdebouwkeuring"
                lsKoppelLiftInsp(1).Codering(3) = "[SOORT_KEURING]=bouwkeuring/(eindcontrole)"
                lsKoppelLiftInsp(1).Codering(4) = "[SOORT_KEURING]=eenheidskeuring"
                lsKoppelLiftInsp(1).Codering(5) = "[SOORT_KEURING]=Herkeuring na Bouwkeuring"
                lsKoppelLiftInsp(1).Codering(6) = "[SOORT_KEURING]=Herkeuring na Eenheidskeuring"
                lsKoppelLiftInsp(1).Codering(7) = "[SOORT_KEURING]=Herkeuring na Eindcontrole"

                lsKoppelLiftInsp(2).Inspectie = "MODIFICATIEKEURING.ISP"
                lsKoppelLiftInsp(2).NrCodering = 2
                ReDim Preserve lsKoppelLiftInsp(2).Codering(lsKoppelLiftInsp(2).NrCodering)
                lsKoppelLiftInsp(2).Codering(1) = "[SOORT_KEURING]=MODIFICATIE"
                lsKoppelLiftInsp(2).Codering(2) = "[SOORT_KEURING]=Herkeuring na Modificatiekeuring"


                lsKoppelLiftInsp(3).Inspectie = "VERVOLGKEURING ELECTRISCH.ISP"
                lsKoppelLiftInsp(3).NrCodering = 4
                ReDim Preserve lsKoppelLiftInsp(3).Codering(lsKoppelLiftInsp(3).NrCodering)
                lsKoppelLiftInsp(3).Codering(1) = "[SOORT_KEURING]=vervolgkeuring[lift-id_aanvulling]=lt"
                lsKoppelLiftInsp(3).Codering(2) = "[SOORT_KEURING]=vervolgkeuring[lift-id_aanvulling]=EMPTY"
                lsKoppelLiftInsp(3).Codering(3) = "[SOORT_KEURING]=Herkeuring na Vervolgkeuring LT"
                lsKoppelLiftInsp(3).Codering(4) = "[SOORT_KEURING]=vervolgkeuring[lift-id_aanvulling]=lk[norm]=NEN 3585"

                lsKoppelLiftInsp(4).Inspectie = "VERVOLGKEURING HYDRAULISCH.ISP"
                lsKoppelLiftInsp(4).NrCodering = 4
                ReDim Preserve lsKoppelLiftInsp(4).Codering(lsKoppelLiftInsp(4).NrCodering)
                lsKoppelLiftInsp(4).Codering(1) = "[SOORT_KEURING]=vervolgkeuring[lift-id_aanvulling]=lh"
                lsKoppelLiftInsp(4).Codering(2) = "[SOORT_KEURING]=vervolgkeuring[lift-id_aanvulling]=lv"
                lsKoppelLiftInsp(4).Codering(3) = "[SOORT_KEURING]=herkeuring[lift-id_aanvulling]=lh"
                lsKoppelLiftInsp(4).Codering(4) = "[SOORT_KEURING]=Herkeuring na Vervolgkeuring LH"

                lsKoppelLiftInsp(5).Inspectie = "VERVOLGKEURING PERSONENBOUWLIFT + TLBG.ISP"
                lsKoppelLiftInsp(5).NrCodering = 5
                ReDim Preserve lsKoppelLiftInsp(5).Codering(lsKoppelLiftInsp(5).NrCodering)
                lsKoppelLiftInsp(5).Codering(1) = "[SOORT_KEURING]=vervolgkeuring[lift-id_aanvulling]=lp"
                lsKoppelLiftInsp(5).Codering(2) = "[SOORT_KEURING]=vervolgkeuring[lift-id_aanvulling]=ls"
                lsKoppelLiftInsp(5).Codering(3) = "[SOORT_KEURING]=Herkeuring[lift-id_aanvulling]=lp[Norm]=NEN-EN 12159"
                lsKoppelLiftInsp(5).Codering(4) = "[SOORT_KEURING]=Opstellingskeuring[lift-id_aanvulling]=lp[Norm]=Machinerichtlijn 98/37/EG"
                lsKoppelLiftInsp(5).Codering(5) = "[SOORT_KEURING]=Vervolgkeuring[lift-id_aanvulling]=lb[Norm]=Machinerichtlijn 98/37/EG"
            End If

        Catch ex As Exception
            ToLog("ReadIni fout: " & ex.Message)
        End Try
        ToLog("ReadIni E")

        ' Query is taken from the raw file lines instead of through IniFile1. The section header
        ' must equal "[NORRATECPlanning]" exactly, case-insensitive and without surrounding spaces.
        ' Lines are split on CR+LF only, and the file is read in the system ANSI code page.
        gsNorratecPlanningQuery = ""
        ' The whole file is read in one go before scanning. If opening or reading fails, the
        ' exception leaves ReadIni, because this code is outside the Try.
        sr = New IO.StreamReader(IniFile1.FileName, System.Text.Encoding.Default)
        aLines = Split(sr.ReadToEnd, vbCrLf)
        sr.Close()
        If aLines.Length > 0 Then
            ' liPos is a 1-based line number over the 0-based array, hence the "- 1" on every
            ' access.
            For liPos = 1 To aLines.Length
                If aLines(liPos - 1).ToLower = "[NORRATECPlanning]".ToLower Then
                    ' The scan starts at the line after the header, converted to the same 1-based
                    ' numbering.
                    lnVoor = liPos + 1
                    For liLoop = lnVoor To aLines.Length
                        ' A line starting with "[" marks the next section. The search stops there,
                        ' so a Query key is taken only from inside the header's own section.
                        If aLines(liLoop - 1).ToLower.StartsWith("[") Then
                            Exit For
                        End If
                        ' The key match is case-insensitive, but the line must start with "Query="
                        ' itself, so leading spaces prevent a match.
                        If aLines(liLoop - 1).ToLower.StartsWith("Query=".ToLower) Then
                            ' Mid from position 7 skips the six characters of "Query=". Example:
                            ' "query= SELECT x" becomes "SELECT x" after Trim.
                            gsNorratecPlanningQuery = Mid(aLines(liLoop - 1), 7).Trim
                            Exit For
                        End If
                    Next
                End If
                ' The first [NORRATECPlanning] section that yields a non-empty query wins. Without one,
                ' an empty string is passed on.
                If gsNorratecPlanningQuery <> "" Then Exit For
            Next
        End If
        ' The raw text, empty or not, is passed through SetQueryNorratecPlanning, and its result
        ' replaces the stored query.
        gsNorratecPlanningQuery = SetQueryNorratecPlanning(gsNorratecPlanningQuery)

        ToLog("ReadIni F")
        ' Everything from here on runs outside a Try except the IP check, so a failing read
        ' propagates to the caller. Both history lists are 1-based and read from sections _1, _2,
        ' ... until the first one whose Inspectie is empty.
        iCounter = 0
        giNrHistNietMeeBij = 0
        ReDim gsHistNietMeeBij(giNrHistNietMeeBij)
        Do
            iCounter += 1
            lsItem = IniFile1.GetString("HistorieNietMeeBij_" & iCounter.ToString, "Inspectie", "")
            If lsItem = "" Then Exit Do
            giNrHistNietMeeBij += 1
            ReDim Preserve gsHistNietMeeBij(giNrHistNietMeeBij)
            gsHistNietMeeBij(giNrHistNietMeeBij).Naam = lsItem
            ' An absent ID key is stored as an empty string. It does not end the loop; only
            ' Inspectie does.
            gsHistNietMeeBij(giNrHistNietMeeBij).ID = IniFile1.GetString("HistorieNietMeeBij_" & iCounter.ToString, "ID", "")
        Loop
        iCounter = 0
        giNrHistDataNietVan = 0
        ReDim gsHistDataNietVan(giNrHistDataNietVan)
        Do
            iCounter += 1
            lsItem = IniFile1.GetString("HistorieDataNietVan_" & iCounter.ToString, "Inspectie", "")
            If lsItem = "" Then Exit Do
            giNrHistDataNietVan += 1
            ReDim Preserve gsHistDataNietVan(giNrHistDataNietVan)
            gsHistDataNietVan(giNrHistDataNietVan).Naam = lsItem
            gsHistDataNietVan(giNrHistDataNietVan).ID = IniFile1.GetString("HistorieDataNietVan_" & iCounter.ToString, "ID", "")
        Loop
        gsHistorischTechniek = IniFile1.GetString("HistorieDataDiv", "Techniek", "")
        gsHistorischActieToevoegen = IniFile1.GetString("HistorieDataDiv", "AddAction", "0")
        gsHistorischOpmerkingToevoegen = IniFile1.GetString("HistorieDataDiv", "AddRemark", "0")
        gsExportDBLRSManagerType = IniFile1.GetString("HistorieDataDiv", "ExportDBLRSManagerType", "0")
        gsExportDBLRSManagerSQLServer = IniFile1.GetString("HistorieDataDiv", "ExportDBLRSManagerSQLServer", "")
        gsExportDBLRSManagerDatabase = IniFile1.GetString("HistorieDataDiv", "ExportDBLRSManagerDatabase", "")
        gsExportDBLRSManagerSQLServerLoginType = IniFile1.GetString("HistorieDataDiv", "ExportDBLRSManagerSQLServerLoginType", "0")
        gsExportDBLRSManagerSQLServerLogin = IniFile1.GetString("HistorieDataDiv", "ExportDBLRSManagerSQLServerLogin", "")
        gsExportDBLRSManagerSQLServerPassword = IniFile1.GetString("HistorieDataDiv", "ExportDBLRSManagerSQLServerPassword", "")
        gsHistorischAfwOpnemen = IniFile1.GetString("HistorieDataDiv", "HistorischAfwOpnemen", "0")
        gsHistorischAfwResultaten = IniFile1.GetString("HistorieDataDiv", "HistorischAfwResultaten", "0")
        gsHistorischAfwOpm = IniFile1.GetString("HistorieDataDiv", "HistorischAfwOpm", "0")
        gsHistorischAfwActie = IniFile1.GetString("HistorieDataDiv", "HistorischAfwActie", "0")
        gsHistorischAfwMeesturen = IniFile1.GetString("HistorieDataDiv", "HistorischAfwMeesturen", "0")

        ToLog("ReadIni G")
        gsEmailAlgActief = IniFile1.GetString("Email", "Actief", "0")
        gsEmailSMTP = IniFile1.GetString("Email", "Algemeen_SMTP", "")
        gsEmailSMTPPort = IniFile1.GetString("Email", "Algemeen_SMTPPoort", "")
        gsEmailVan = IniFile1.GetString("Email", "Algemeen_Van", "")
        gsEmailVanNaam = IniFile1.GetString("Email", "Algemeen_VanNaam", "")
        gsEmailVanAntwoordAdres = IniFile1.GetString("Email", "Algemeen_ReplyTo", "")
        gsEmailWijzigformModus = IniFile1.GetString("Email", "WijzigFormModus", "0")
        gsEmailWijzigformDelete = IniFile1.GetString("Email", "WijzigFormDelete", "0")
        gsEmailWijzigformAdres = IniFile1.GetString("Email", "WijzigFormAdres", "")
        gsEmailWijzigformAdresNaam = IniFile1.GetString("Email", "WijzigFormAdresNaam", "")
        gsDatabaseEmailType = IniFile1.GetString("Email", "DatabaseEmailType", "0")
        gsDatabaseEmailSQLServer = IniFile1.GetString("Email", "DatabaseSQLServer", "")
        gsDatabaseEmailSQLDatabase = IniFile1.GetString("Email", "DatabaseSQLDatabase", "")
        gsDatabaseEmailSQLServerLoginType = IniFile1.GetString("Email", "DatabaseSQLServerLoginType", "0")
        gsDatabaseEmailSQLServerLogin = IniFile1.GetString("Email", "DatabaseSQLServerLogin", "")
        gsDatabaseEmailSQLServerPassword = IniFile1.GetString("Email", "DatabaseSQLServerPassword", "")


        ToLog("Controleer IP adres uit INI file=" + gsMyIp)
        Try
            ' Looks up the addresses of the local host and compares each one as text with gsMyIp.
            ' A match leaves the Try without logging anything.
            Dim arrIPs As System.Net.IPAddress() = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList
            For Each IP As System.Net.IPAddress In arrIPs
                If gsMyIp = IP.ToString Then Exit Try
            Next
            ' On a mismatch only this log line is written, and gsMyIp keeps its configured value.
            ' DNS failures end up in the empty Catch and leave no log entry at all.
            ToLog("Geconfigureerde IP is niet correct! Bepaal de actuele")
        Catch
        End Try
        ToLog("ReadIni H")

        ' The three checks must run in this order so that one override cascades. gsModusDatabase
        ' "1" with the override set to "1" becomes "0". That forces gsModusPlanningDef to "0",
        ' which in turn forces gsModusPlanningViaConfig, read earlier from the planning section,
        ' to "0".
        If gsModusDatabase = "1" And gsOverruleModusDatabase = "1" Then gsModusDatabase = "0"
        If gsModusDatabase = "0" Then gsModusPlanningDef = "0"
        If gsModusPlanningDef = "0" Then gsModusPlanningViaConfig = "0"
        ToLog("ReadIni I")


    End Sub

End Module
