Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions

Partial Module Algemeen



    ' Description:  Controleren of de folders bestaan, er kunnen rechten gecontroleerd worden, aanmaak van folders, foutmeldingen.
    Public Function ControleerMappen(ByVal lsModus As String) As Boolean
        ' Starts True and turns False at the first failed check; every later check tests it first,
        ' so only the first missing folder is shown and logged as an error.
        Dim lbReturn As Boolean
        Dim lsDir As String


        lbReturn = True
        ToLog("")
        ToLog("Controleermappen Start, modus=" & lsModus)


        ' ---------------------------------------------------------------------------------------
        ' Alleen algemeen. Wordt ook eenmalig voor aanmaak Folders aangeroepen. Gezien huidige
        ' structuur is dit juist.
        ' ---------------------------------------------------------------------------------------
        If lsModus = "START" Then

            ' Only in START mode are empty paths given defaults and created; in other modes the
            ' globals are checked as they already stand.
            ToLog("Voer controle voor algemene folders uit bij start")

            ToLog("  > gsDirProgram=" & gsDirProgram)
            Dim lsTempDir As String
            lsTempDir = gsDirProgram
            If VB.Right(lsTempDir, 1) = "\" Then lsTempDir = VB.Mid(lsTempDir, 1, Len(lsTempDir) - 1)
            ' The parent of the program folder is derived by cutting a trailing backslash and then
            ' everything from the last separator; e.g. "C:\App\Bin\" becomes "C:\App\Bin", then
            ' "C:\App", and ProperPath returns "C:\App\".
            lsTempDir = ProperPath((VB.Mid(lsTempDir, 1, InStrRev(lsTempDir, IO.Path.DirectorySeparatorChar) - 1)))

            ToLog("  > gsDirDataReceived=" & gsDirDataReceived)
            If gsDirDataReceived = "" Then
                ' Default sits beside the program folder, e.g. "C:\App\Ontvangen\"; a configured
                ' non-empty value is kept and is not created here.
                gsDirDataReceived = lsTempDir & "Ontvangen\"
                If Not System.IO.Directory.Exists(gsDirDataReceived) Then
                    System.IO.Directory.CreateDirectory(gsDirDataReceived)
                End If
            End If

            ToLog("  > gsDirDataSend=" & gsDirDataSend)
            If gsDirDataSend = "" Then
                gsDirDataSend = lsTempDir & "Versturen\"
                If Not System.IO.Directory.Exists(gsDirDataSend) Then
                    System.IO.Directory.CreateDirectory(gsDirDataSend)
                End If
            End If

            ToLog("  > gsDirLogFiles=" & gsDirLogFiles)
            If gsDirLogFiles = "" Then
                gsDirLogFiles = lsTempDir & "Log\"
                If Not System.IO.Directory.Exists(gsDirLogFiles) Then
                    System.IO.Directory.CreateDirectory(gsDirLogFiles)
                End If
            End If

            ToLog("  > gsDirWijzigingen=" & gsDirWijzigingen)
            If gsDirWijzigingen = "" Then
                gsDirWijzigingen = lsTempDir & "Wijzig\"
                If Not System.IO.Directory.Exists(gsDirWijzigingen) Then
                    System.IO.Directory.CreateDirectory(gsDirWijzigingen)
                End If
            End If
            ' The APEX receive folder only gets a default when the APEX mode flag is "1".
            If gsModusAPEX = "1" Then
                ToLog("  > gsDirAPEXDataReceived=" & gsDirAPEXDataReceived)
                If gsDirAPEXDataReceived = "" Then
                    gsDirAPEXDataReceived = lsTempDir & "APEX Results\"
                    If Not System.IO.Directory.Exists(gsDirAPEXDataReceived) Then
                        System.IO.Directory.CreateDirectory(gsDirAPEXDataReceived)
                    End If
                End If
            End If

            ' Matches a separator, one run of word characters and a closing backslash at the end
            ' of the path, i.e. the last folder segment.
            Dim myRegex As Regex = New Regex("[\\/]\w+\\$")
            Dim match As Match
            match = myRegex.Match(gsDirDataReceived)
            If match.Success Then
                ' Drops the last segment but keeps its leading separator; for "C:\App\Ontvangen\"
                ' the match "\Ontvangen\" has length 11, so the first 17 - 11 + 1 = 7 characters
                ' "C:\App\" remain. If that segment holds a space or other non-word character
                ' there is no match and gsDirCommuncation keeps its earlier value.
                gsDirCommuncation = gsDirDataReceived.Substring(0, gsDirDataReceived.Length - match.Value.Length + 1)
            End If
            ToLog("  > gsDirCommuncation=" & gsDirCommuncation)

        End If

        ' ---------------------------------------------------------------------------------------
        ToLog("gsModusPOCKETLRS=" & gsModusPOCKETLRS)
        ' These folders are only checked and never created, so for this mode they must already
        ' exist.
        If gsModusPOCKETLRS = "1" Then

            ToLog("Voer controle voor Pocket LRS modus uit")

            ToLog("  > gsDirResultsPocketLRS=" & gsDirResultsPocketLRS)
            If lbReturn And Not System.IO.Directory.Exists(gsDirResultsPocketLRS) Then
                ' Message boxes are left out when started from a service, where nobody could close
                ' them; the log line is still written.
                If Not gbStartFromService Then MessageBox.Show(TEKST(264) & " '" & gsDirResultsPocketLRS & "' " & TEKST(147), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                ToLog("     Error: " & (TEKST(264) & " '" & gsDirResultsPocketLRS & "' " & TEKST(147)).Replace(vbCrLf, " "))
                lbReturn = False
            End If

            ToLog("  > gsDirDataPocketLRS=" & gsDirDataPocketLRS)
            If lbReturn And Not System.IO.Directory.Exists(gsDirDataPocketLRS) Then
                If Not gbStartFromService Then MessageBox.Show(TEKST(265) & " '" & gsDirDataPocketLRS & "' " & TEKST(147), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                ToLog("     Error: " & TEKST(265) & " '" & gsDirDataPocketLRS & "' " & TEKST(147).Replace(vbCrLf, " "))
                lbReturn = False
            End If

            ToLog("  > gsDirConfigPocketLRS=" & gsDirConfigPocketLRS)
            ' The config folder is optional: an empty value skips the check, while a non-empty but
            ' missing folder counts as an error.
            If gsDirConfigPocketLRS <> "" Then
                If lbReturn And Not System.IO.Directory.Exists(gsDirConfigPocketLRS) Then
                    If Not gbStartFromService Then MessageBox.Show(TEKST(146) & " '" & gsDirConfigPocketLRS & "' " & TEKST(147), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    ToLog("     Error: " & TEKST(146) & " '" & gsDirConfigPocketLRS & "' " & TEKST(147).Replace(vbCrLf, " "))
                    lbReturn = False
                End If
            End If

        End If

        ' ---------------------------------------------------------------------------------------
        ToLog("gsModusDatabase=" & gsModusDatabase)
        ' The database file check needs both the Pocket LRS flag and the database flag set to "1".
        If gsModusPOCKETLRS = "1" And gsModusDatabase = "1" Then

            ToLog("Voer controle voor Pocket LRS modus en Databasemodus uit")

            ToLog("  > gsDBSourceWerk=" & gsDBSourceWerk)
            ' File.Exists is used here because gsDBSourceWerk names a file, not a folder.
            If lbReturn And Not System.IO.File.Exists(gsDBSourceWerk) Then
                If Not gbStartFromService Then MessageBox.Show(TEKST(266) & " '" & gsDBSourceWerk & "' " & TEKST(147), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                ToLog("     Error: " & TEKST(266) & " '" & gsDBSourceWerk & "' " & TEKST(147).Replace(vbCrLf, " "))
                lbReturn = False
            End If

        End If

        ' ---------------------------------------------------------------------------------------
        ToLog("gsModusBSTCEPLUS=" & gsModusBSTCEPLUS)
        If gsModusBSTCEPLUS = "1" Then

            ToLog("Voer controle voor BSTCEPlus modus uit")

            ToLog("  > gsDirResultsBST=" & gsDirResultsBST)
            If lbReturn And Not System.IO.Directory.Exists(gsDirResultsBST) Then
                If Not gbStartFromService Then MessageBox.Show(TEKST(267) & " '" & gsDirResultsBST & "' " & TEKST(147), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                ToLog("     Error: " & TEKST(267) & " '" & gsDirResultsBST & "' " & TEKST(147).Replace(vbCrLf, " "))
                lbReturn = False
            End If

            ToLog("  > gsDirDataBST=" & gsDirDataBST)
            If lbReturn And Not System.IO.Directory.Exists(gsDirDataBST) Then
                If Not gbStartFromService Then MessageBox.Show(TEKST(268) & " '" & gsDirDataBST & "' " & TEKST(147), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                ToLog("     Error: " & TEKST(268) & " '" & gsDirDataBST & "' " & TEKST(147).Replace(vbCrLf, " "))
                lbReturn = False
            End If

        End If

        ' ---------------------------------------------------------------------------------------
        ToLog("gsModusASBEST=" & gsModusASBEST)
        If gsModusASBEST = "1" Then

            ToLog("Voer controle voor Asbest modus uit")

            ToLog("  > gsDirResultsAsbest=" & gsDirResultsAsbest)
            TestSub()

            ToLog("  > gsDirResultsAsbest B=" & gsDirResultsAsbest)
            ' A leftover test.txt in the results folder is removed when present.
            If System.IO.File.Exists(gsDirResultsAsbest & "test.txt") Then
                ToLog("  > Bestaat!")
                System.IO.File.Delete(gsDirResultsAsbest & "test.txt")
            End If

            If lbReturn And Not System.IO.Directory.Exists(gsDirResultsAsbest) Then
                If Not gbStartFromService Then MessageBox.Show(TEKST(269) & " '" & gsDirResultsAsbest & "' " & TEKST(147), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                ToLog("     Error: " & TEKST(269) & " '" & gsDirResultsAsbest & "' " & TEKST(147).Replace(vbCrLf, " "))
                lbReturn = False
            End If

            ToLog("  > gsDirDataAsbest=" & gsDirDataAsbest)
            If lbReturn And Not System.IO.Directory.Exists(gsDirDataAsbest) Then
                If Not gbStartFromService Then MessageBox.Show(TEKST(270) & " '" & gsDirDataAsbest & "' " & TEKST(147), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                ToLog("     Error: " & TEKST(270) & " '" & gsDirDataAsbest & "' " & TEKST(147).Replace(vbCrLf, " "))
                lbReturn = False
            End If

            '-----------------------------------------------------------------------------------------
            ' Eindcontrole
            '-----------------------------------------------------------------------------------------
            ToLog("Voer controle voor Asbest Eindcontrole modus uit")

            ' With no separate path configured, the final check results share the Asbest results
            ' folder.
            If gsDirResultsAsbestEindcontrole = "" Then
                gsDirResultsAsbestEindcontrole = gsDirResultsAsbest
            End If

            ToLog("  > gsDirResultsAsbestEindcontrole=" & gsDirResultsAsbestEindcontrole)
            ' Unlike most checked folders this one is created when missing, and that happens even
            ' when an earlier check already failed.
            If Not System.IO.Directory.Exists(gsDirResultsAsbestEindcontrole) Then

                System.IO.Directory.CreateDirectory(gsDirResultsAsbestEindcontrole)

            End If

            ToLog("  > gsDirResultsAsbestEindcontrole B=" & gsDirResultsAsbestEindcontrole)
            If System.IO.File.Exists(gsDirResultsAsbestEindcontrole & "test.txt") Then
                ToLog("  > Bestaat!")
            End If
            System.IO.File.Delete(gsDirResultsAsbestEindcontrole & "test.txt")

            ' Still checked after creation so a failed CreateDirectory is reported as an error.
            If lbReturn And Not System.IO.Directory.Exists(gsDirResultsAsbestEindcontrole) Then
                If Not gbStartFromService Then MessageBox.Show(TEKST(2075) & " '" & gsDirResultsAsbestEindcontrole & "' " & TEKST(147), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                ToLog("     Error: " & TEKST(2075) & " '" & gsDirResultsAsbestEindcontrole & "' " & TEKST(147).Replace(vbCrLf, " "))
                lbReturn = False
            End If

        End If

        ' ---------------------------------------------------------------------------------------
        ' Algemeen
        ' ---------------------------------------------------------------------------------------
        ToLog("Voer controle voor algemene folders uit")

        ToLog("  > gsDirDataReceived=" & gsDirDataReceived)
        ' These general checks run in every mode, after the mode-specific ones, and use the same
        ' first-failure-only rule.
        If lbReturn And Not System.IO.Directory.Exists(gsDirDataReceived) Then
            If Not gbStartFromService Then MessageBox.Show(TEKST(150) & " '" & gsDirDataReceived & "' " & TEKST(147), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ToLog("     Error: " & TEKST(150) & " '" & gsDirDataReceived & "' " & TEKST(147).Replace(vbCrLf, " "))
            lbReturn = False
        End If
        ' Controleer ook subfolder "Archief" van "gsDirDataReceived"
        lsDir = gsDirDataReceived & "Archief\"
        ToLog("  > lsMap=" & lsDir)
        ' The Archief subfolder is created quietly; any creation error is dropped by On Error
        ' Resume Next and the folder is not checked afterwards.
        If Not System.IO.Directory.Exists(lsDir) Then
            On Error Resume Next
            System.IO.Directory.CreateDirectory(lsDir)
            On Error GoTo 0
        End If

        ToLog("  > gsDirDataSend=" & gsDirDataSend)
        If lbReturn And Not System.IO.Directory.Exists(gsDirDataSend) Then
            If Not gbStartFromService Then MessageBox.Show(TEKST(148) & " '" & gsDirDataSend & "' " & TEKST(147), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ToLog("     Error: " & TEKST(148) & " '" & gsDirDataSend & "' " & TEKST(147).Replace(vbCrLf, " "))
            lbReturn = False
        End If
        ' Controleer ook subfolder "Send" van "gsDirDataSend"
        gsDirSendWerk = gsDirDataSend & "Send\"
        ToLog("  > gsDirSendWerk=" & gsDirSendWerk)
        ' The Send subfolder is created quietly, and its result is then verified just below, so a
        ' failed creation still shows up as an error.
        If Not System.IO.Directory.Exists(gsDirSendWerk) Then
            On Error Resume Next
            System.IO.Directory.CreateDirectory(gsDirSendWerk)
            On Error GoTo 0
        End If
        If lbReturn And Not System.IO.Directory.Exists(gsDirSendWerk) Then
            If Not gbStartFromService Then MessageBox.Show(TEKST(162) & " '" & gsDirSendWerk & "' " & TEKST(147), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ToLog("     Error: " & TEKST(162) & " '" & gsDirSendWerk & "' " & TEKST(147).Replace(vbCrLf, " "))
            lbReturn = False
        End If

        ToLog("  > gsDirLogFiles=" & gsDirLogFiles)
        ' The log and change folders are only checked here; they are created only in START mode,
        ' and only when their path was empty.
        If lbReturn And Not System.IO.Directory.Exists(gsDirLogFiles) Then
            If Not gbStartFromService Then MessageBox.Show(TEKST(259) & " '" & gsDirLogFiles & "' " & TEKST(147), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ToLog("     Error: " & TEKST(259) & " '" & gsDirLogFiles & "' " & TEKST(147).Replace(vbCrLf, " "))
            lbReturn = False
        End If

        ToLog("  > gsDirWijzigingen=" & gsDirWijzigingen)
        If lbReturn And Not System.IO.Directory.Exists(gsDirWijzigingen) Then
            If Not gbStartFromService Then MessageBox.Show(TEKST(354) & " '" & gsDirWijzigingen & "' " & TEKST(147), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ToLog("     Error: " & TEKST(354) & " '" & gsDirWijzigingen & "' " & TEKST(147).Replace(vbCrLf, " "))
            lbReturn = False
        End If

        If gsModusAPEX = "1" Then
            ToLog("  > gsDirAPEXDataReceived=" & gsDirAPEXDataReceived)
            ' When the APEX folder is missing it gets one creation attempt, and an error follows
            ' only if it still does not exist after that.
            If lbReturn And Not System.IO.Directory.Exists(gsDirAPEXDataReceived) Then
                If Not System.IO.Directory.Exists(gsDirAPEXDataReceived) Then
                    System.IO.Directory.CreateDirectory(gsDirAPEXDataReceived)
                End If
                If Not System.IO.Directory.Exists(gsDirAPEXDataReceived) Then
                    If Not gbStartFromService Then MessageBox.Show(TEKST(2061) & " '" & gsDirAPEXDataReceived & "' " & TEKST(147), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    ToLog("     Error: " & TEKST(2061) & " '" & gsDirAPEXDataReceived & "' " & TEKST(147).Replace(vbCrLf, " "))
                    lbReturn = False
                End If
            End If
        End If

        ToLog("Controleermappen Eind = " & lbReturn)
        ToLog("")
        ' True only when no check failed; callers get no detail beyond the log and any message box
        ' shown.
        ControleerMappen = lbReturn
    End Function


    ' Description:  Om te voorkomen dat er een eind \ teveel wordt op geplaats.
    Public Function ProperPath(ByVal sPath As String) As String
        ' Collapses doubled backslashes and ensures exactly one closing backslash; an empty or
        ' blank input stays "".
        Dim sReturn As String
        sReturn = VB.Trim(sPath)
        If sReturn <> "" Then
            ' Replace with start position 2 returns the text from character 2 on, so the first
            ' character is added back untouched. A leading UNC "\\" pair survives this way:
            ' "\\srv\\a" becomes "\" & "\srv\a" = "\\srv\a", and then "\\srv\a\".
            sReturn = VB.Left(sReturn, 1) & Replace(sReturn, "\\", "\", 2, -1, CompareMethod.Text)
            If VB.Right(sReturn, 1) <> "\" Then sReturn = sReturn & "\"
        End If

        ProperPath = sReturn
    End Function


    ' Description:  De mogeijkheid om de file te encrypt of te decrypten.
    Function DeEncryptFile(ByVal lsInputFile As String, ByVal lsModus As String) As String
        ' Returns "0" on success and "1" when an error was trapped before the point where it is
        ' checked.
        Dim en As CryptoText.Encoder
        Dim myKey As String
        Dim liError As Integer
        Dim lsOutputFile As String
        Dim lsReturn2 As String

        ' The default is set first so that an early Exit Function still returns "0".
        DeEncryptFile = "0"

        ' Maak een nieuwe Encoder aan
        en = New CryptoText.EncoderClass

        ' Gebruik we het algoritme RC4-based?
        en.HighEncryption = False

        ' With HighEncryption False the Algorithm setting below has no effect, according to the
        ' comment on it.
        en.HighEncryption = False

        ' Welk algoritme wordt gebruikt?
        ' (Maakt alleen verschil als HighEncryption = True)
        ' Let op dat de Encoder en Decoder hetzelfde algoritme gebruiken.
        en.Algorithm = CryptoText.AlgorithmEnum.enAES_V2

        ' Neem een welgekozen 24 karakter string voor de sleutel
        myKey = "<ENCRYPTION_KEY>"

        ' Geen fouten
        liError = 0

        ' Every runtime error from here on jumps to the handler, which sets liError to 1 and
        ' resumes at the next statement, so later steps still run after a failure.
        On Error GoTo geenLLU_OpenDB_Err

        ' The temporary name swaps the last three characters for "TMP", e.g. "data.XML" becomes
        ' "data.TMP". This assumes a three-letter extension, and any existing file with that name
        ' is used as the target.
        lsOutputFile = Left(lsInputFile, Len(lsInputFile) - 3) & "TMP"
        If lsModus = "ENCRYPT" Then
            ' For encryption the original is copied aside first, and the encrypted output is then
            ' written back under the original name, so the file is encrypted in place.
            FileCopy(lsInputFile, lsOutputFile)
            If liError = 1 Then
                DeEncryptFile = "1"
                Exit Function
            End If
            lsReturn2 = en.EncryptFile(myKey, lsOutputFile, lsInputFile)
            ' The temporary copy is deleted only when no error was trapped, which leaves it as a
            ' backup after a failure.
            If liError = 0 Then Kill(lsOutputFile)
        Else
            ' Decryption leaves the input untouched and writes the plain result to the .TMP file
            ' beside it.
            lsReturn2 = en.DecryptFile(myKey, lsInputFile, lsOutputFile)
        End If

        On Error GoTo 0
        ' The error flag is checked after both branches so that a failure during encryption or
        ' decryption also returns "1".
        If liError = 1 Then
            DeEncryptFile = "1"
            Exit Function
        End If

        Exit Function


' Error handler: records the failure and resumes at the statement after the one that failed.
geenLLU_OpenDB_Err:
        liError = 1
        Resume Next

    End Function

    ' Description:  De Onthouden IP adressen worden uit de string vewijderd.
    Public Sub RemoveIpOnthoud(ByVal lsIP As String)
        Dim i As Integer
        ' Entries in gsActiveIPs are separated by "|", so searching for "|ip|" matches whole
        ' addresses only.
        i = InStr(gsActiveIPs, "|" & lsIP & "|")
        If i > 0 Then
            ' Keeps the left "|" and skips the rest of the match; for "|a|b|" and "a", i = 1, so
            ' "|" & Mid(from 4) = "|" & "b|" = "|b|". Only the first occurrence is removed.
            gsActiveIPs = Left(gsActiveIPs, i) & Mid(gsActiveIPs, i + Len("|" & lsIP & "|"))
        End If
    End Sub


    ' Description:  Aan de hand van de benaming het retour-type bepalen.
    Function GetFileType(ByVal lsType As String) As String
        Dim lsReturn As String

        lsReturn = ""

        ' The comparison ignores case because both sides are upper-cased; the first matching Case
        ' wins, and an unknown name returns "".
        Select Case lsType.ToUpper
            Case gsNameBST.ToUpper
                lsReturn = "BST"
            Case gsNameLRS.ToUpper
                lsReturn = "ISP"
            Case gsNameAsbest.ToUpper
                lsReturn = "ASB"
            Case gsNameAsbestEindcontrole.ToUpper
                lsReturn = "ECB"
                ' Side effect: the shared Eindcontrole flag is set here and never cleared in this
                ' function.
                gbFlagEindcontrole = True
            Case "APEXProjects_A".ToUpper
                lsReturn = "XML"
            Case "APEXProjects_B".ToUpper
                lsReturn = "XML"
        End Select

        GetFileType = lsReturn
    End Function


    ' Description:  In overgangsarchitectuur de inifile verkrijgen
    Function getIniFileNameInspectors() As String
        Dim sFile As String

        sFile = ""
        ' The Pocket LRS config folder takes precedence over the general config folder; when
        ' neither holds Inspectors.ini, the result is "".
        If File.Exists(gsDirConfigPocketLRS & "Inspectors.ini") Then
            sFile = gsDirConfigPocketLRS & "Inspectors.ini"
        Else
            If File.Exists(gsDirConfig & "Inspectors.ini") Then
                sFile = gsDirConfig & "Inspectors.ini"
            End If
        End If
        ToLog("Used Inspectorsfile: " & sFile)

        getIniFileNameInspectors = sFile

    End Function


    ' Description:  De lijst met al de inspecteurs vullen.
    Public Sub LoadInspecteurs()
        Dim lsNickName As String
        Dim lsFolder As String
        Dim i As Integer
        Dim liCount As Integer
        Dim ini As iniFile

        ' The ini file name comes from getIniFileNameInspectors and may be "" when no
        ' Inspectors.ini is found.
        ini = New iniFile(getIniFileNameInspectors())

        i = 0
        giNrInspectorInfo = 0
        ' The array is 1-based for inspector data; index 0 stays as an empty slot, so
        ' giNrInspectorInfo equals the number of inspectors loaded.
        ReDim gsInspectorInfo(giNrInspectorInfo)

        Do
            i = i + 1
            ' Sections are read as Inspector1, Inspector2 and so on; the first section without a
            ' NickName ends the list, so entries after a gap are never loaded.
            lsNickName = ini.GetString("Inspector" & i, "NickName", "")

            If lsNickName = "" Then Exit Do
            ToLog("   - " & i.ToString & ": " & lsNickName)
            giNrInspectorInfo = giNrInspectorInfo + 1
            ' The array grows by one element per inspector while keeping the entries loaded so
            ' far.
            ReDim Preserve gsInspectorInfo(giNrInspectorInfo)

            gsInspectorInfo(giNrInspectorInfo).Nickname = lsNickName
            gsInspectorInfo(giNrInspectorInfo).Description = ini.GetString("Inspector" & i, "Description", "")
            gsInspectorInfo(giNrInspectorInfo).Name = ini.GetString("Inspector" & i, "Name", "")
            gsInspectorInfo(giNrInspectorInfo).Adress = ini.GetString("Inspector" & i, "Adress", "")
            gsInspectorInfo(giNrInspectorInfo).Zip = ini.GetString("Inspector" & i, "Zip", "")
            gsInspectorInfo(giNrInspectorInfo).Place = ini.GetString("Inspector" & i, "Place", "")
            gsInspectorInfo(giNrInspectorInfo).Email = ini.GetString("Inspector" & i, "Email", "")
            gsInspectorInfo(giNrInspectorInfo).Tel = ini.GetString("Inspector" & i, "Tel", "")
            gsInspectorInfo(giNrInspectorInfo).Fax = ini.GetString("Inspector" & i, "Fax", "")
            gsInspectorInfo(giNrInspectorInfo).Group = ini.GetString("Inspector" & i, "Group", "")
            ' The three module flags default to "1" when the key is missing, while every other
            ' field defaults to "".
            gsInspectorInfo(giNrInspectorInfo).PocketLRS = ini.GetString("Inspector" & i, "PocketLRS", "1")
            gsInspectorInfo(giNrInspectorInfo).BST = ini.GetString("Inspector" & i, "BST", "1")
            gsInspectorInfo(giNrInspectorInfo).Asbest = ini.GetString("Inspector" & i, "Asbest", "1")
            gsInspectorInfo(giNrInspectorInfo).ID = ini.GetString("Inspector" & i, "ID", "")
            gsInspectorInfo(giNrInspectorInfo).Password = ini.GetString("Inspector" & i, "Password", "")

        Loop

        ' This array is sized to the inspector count here but filled elsewhere.
        ReDim gsTekstRetourGetName(giNrInspectorInfo)

        ' Guard to verify the presence of any inspector information
        If giNrInspectorInfo = 0 Then Exit Sub

        ' Do not create any folders if the program is being started via a service
        If gbStartFromService = True Then Exit Sub

        ' Each inspector gets a send folder with a subfolder per configured type name plus the two
        ' APEX subfolders, and a receive folder of its own. All creation errors are ignored.
        For i = 1 To giNrInspectorInfo
            ' Store inspector Name
            lsNickName = gsInspectorInfo(i).Nickname
            If (lsNickName <> "") Then
                ' The path relies on gsDirDataSend ending in a backslash, as the defaults set in
                ' ControleerMappen do.
                lsFolder = gsDirDataSend & lsNickName & "\"
                If Not Directory.Exists(lsFolder) Then
                    On Error Resume Next
                    System.IO.Directory.CreateDirectory(lsFolder)
                    On Error GoTo 0
                End If
                lsFolder = gsDirDataSend & lsNickName & "\" & gsNameBST & "\"
                If Not Directory.Exists(lsFolder) Then
                    On Error Resume Next
                    System.IO.Directory.CreateDirectory(lsFolder)
                    On Error GoTo 0
                End If
                lsFolder = gsDirDataSend & lsNickName & "\" & gsNameLRS & "\"
                If Not Directory.Exists(lsFolder) Then
                    On Error Resume Next
                    System.IO.Directory.CreateDirectory(lsFolder)
                    On Error GoTo 0
                End If
                lsFolder = gsDirDataSend & lsNickName & "\" & gsNameAsbest & "\"
                If Not Directory.Exists(lsFolder) Then
                    On Error Resume Next
                    System.IO.Directory.CreateDirectory(lsFolder)
                    On Error GoTo 0
                End If
                lsFolder = gsDirDataSend & lsNickName & "\" & gsNameAsbestEindcontrole & "\"
                If Not Directory.Exists(lsFolder) Then
                    On Error Resume Next
                    System.IO.Directory.CreateDirectory(lsFolder)
                    On Error GoTo 0
                End If
                Dim lsAPEX As String
                lsAPEX = ""
                ' The loop creates the two fixed APEX folders, using the same names GetFileType
                ' maps to "XML".
                For liCount = 1 To 2
                    Select Case liCount
                        Case 1
                            lsAPEX = "APEXProjects_A"
                        Case 2
                            lsAPEX = "APEXProjects_B"
                    End Select
                    lsFolder = gsDirDataSend & lsNickName & "\" & lsAPEX & "\"
                    If Not Directory.Exists(lsFolder) Then
                        On Error Resume Next
                        System.IO.Directory.CreateDirectory(lsFolder)
                        On Error GoTo 0
                    End If
                Next liCount

                ' De inspecteur die de resultaten teruggeeft aan Pocket LRS
                lsFolder = gsDirDataReceived & lsNickName & "\"
                If Not Directory.Exists(lsFolder) Then
                    On Error Resume Next
                    System.IO.Directory.CreateDirectory(lsFolder)
                    On Error GoTo 0
                End If
            End If
        Next i
    End Sub

    ' Description:  Connectivity testen
    Public Function IsConnectionAvailable(ByRef lsError As String) As Boolean
        ' Uses the URI class to determine if a connection to 
        ' http://www.google.com is available.
        ' Passes back error message in the byRef string variable

        ' The site to test
        Dim uriSite As New Uri("http://www.google.com/")

        lsError = ""

        ' The wait cursor plus DoEvents makes the form repaint before the blocking request begins.
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()


        ' Create a request for the URL.         
        Dim wrWebRequest As WebRequest = WebRequest.Create(uriSite)
        ' The timeout is in milliseconds, so the call waits at most ten seconds for a response.
        wrWebRequest.Timeout = 10000 'milliseconds

        Try
            ' Get the response.
            Dim wrWebResponse As WebResponse = wrWebRequest.GetResponse()
            ' Close the response.
            wrWebResponse.Close()
            ' Success only means a response came back; its content is not read.
            wrWebRequest = Nothing
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            Return True

        Catch e As Exception

            ' Any failure, such as a timeout, a name lookup error or an HTTP error status, ends up
            ' here and returns False with the message text.
            lsError = e.Message.ToString()

            wrWebRequest = Nothing
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            Return False
        End Try

    End Function

End Module
