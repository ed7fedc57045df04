' Turns each line of an incoming order file into answer files for one scanner nickname. Each line
' yields an .OPD answer under the nickname's type folder and, when a database lookup yields a
' name, an .ISD data file beside it. The matching Pocket LRS .ISP set is then forwarded once per
' client. Paths built from line fields are checked by PadBinnenMap before use. The .OPD is written
' before the .ISD and is rewritten with NIETBEKEND when the .ISD cannot be opened.
' SendEmailWijzigingen separately builds a change report from a text file and mails it when the
' mail settings allow.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports System.Math
Imports System.Text
Imports System.Threading.Thread
Imports Microsoft.Win32
Imports System.Environment
Imports System.Net.Mail

Partial Module Algemeen

#Region "Algemene variabelen"
    '-- Procesedure
    '-- In deze procedure worden de opdrachtbonnen uit de Email geconverteerd naar
    '-- bestanden tbv de Pocket LRS.
    '-- Als de Pocket nog niet klaar is om te worden geupdate dan worden de opdrachtbonnen tijdelijk\
    '-- in 1 bestand opgeslagen.

    '--- Opdrahten verwerken welke in een file worden aangeboden via een NickName
    Public Sub VerwerkOpdrachtbonOpd(ByVal lsFile As String, ByVal NickName As String, ByVal Type As String)
        ' Fields are read by position through Email.GetField. Fields 1 to 3 form the .OPD name
        ' joined with "#". Field 3 is the key and field 4 the sub key, which is also the .ISP base
        ' name. Field 5 is compared with the nickname stored in the .ISP, field 6 is a machine
        ' barcode, and field 7 set to "1" selects the TYPE 2 layout.
        Dim lnX As Integer
        Dim lsRegel As String
        Dim lsBarcodeMachine As String = ""
        Call ToLog("VerwerkOpdrachtbonOpd Start lsFile=" & lsFile & " Nickname=" & NickName & " Type=" & Type)
        Dim lsFullName As String
        Dim Fs As System.IO.FileStream
        Dim FileCont As New System.IO.StreamReader(lsFile)
        ' The file is read at once and split on CR+LF, so bare LF endings leave everything on one
        ' line; a trailing line break gives a last empty entry, which the blank-line test skips.
        Dim lsFileContent() As String = Split(FileCont.ReadToEnd(), vbNewLine)
        FileCont.Close()
        Call ToLog("VerwerkOpdrachtbonOpd Start lsFileContent.Length=" & lsFileContent.Length)
        ' lnX is 1-based to match the line numbers written to the log, hence the lnX - 1 index.
        For lnX = 1 To lsFileContent.Length
            ' Reset per line so a barcode found on the previous line never reaches this line's
            ' files.
            lsBarcodeMachine = ""
            lsRegel = lsFileContent(lnX - 1).ToString.Trim
            Call ToLog("VerwerkOpdrachtbonOpd lees regel" & lnX.ToString & " " & lsRegel)
            ' Blank lines are passed over silently; the next branch drops a line whose .OPD name
            ' from fields 1 to 3 would resolve outside the type folder, and only logs it, so no
            ' file is written for it.
            If (lsRegel = "") Then
            ElseIf Not PadBinnenMap(gsDirDataSend & NickName & "\" & Type & "\", Email.GetField(lsRegel, 1) & "#" & Email.GetField(lsRegel, 2) & "#" & Email.GetField(lsRegel, 3) & ".OPD") Then
                Call ToLog("VerwerkOpdrachtbonOpd ongeldige bestandsnaam regel" & lnX.ToString)
            Else
                Dim lbDoor As Boolean = True
                ' A barcode is looked up only when field 7 is "1" and field 6 is filled; if
                ' CheckMachineBarcode gives nothing after trimming, an .OPD starting with
                ' BARCODEMACHINENIETBEKEND is written and lbDoor stops all further work for this
                ' line, so no .ISD is made.
                If Email.GetField(lsRegel, 7) = "1" And Email.GetField(lsRegel, 6) <> "" Then
                    lsBarcodeMachine = CheckMachineBarcode(Email.GetField(lsRegel, 6)).Trim
                    If lsBarcodeMachine = "" Then
                        Dim lsPathOPD As String
                        lsPathOPD = Email.GetField(lsRegel, 1) & "#" & Email.GetField(lsRegel, 2) & "#" & Email.GetField(lsRegel, 3)
                        ' FileMode.Create replaces an existing .OPD of the same name, so a
                        ' repeated line overwrites the earlier answer.
                        Dim FsOPD As New System.IO.FileStream(gsDirDataSend & NickName & "\" & Type & "\" & lsPathOPD & ".OPD", System.IO.FileMode.Create)
                        Dim FsOPDWrite As New System.IO.StreamWriter(FsOPD, System.Text.Encoding.Default)
                        FsOPDWrite.WriteLine("BARCODEMACHINENIETBEKEND")
                        FsOPDWrite.WriteLine(Email.GetField(lsRegel, 3))
                        FsOPDWrite.WriteLine(Email.GetField(lsRegel, 4))
                        FsOPDWrite.WriteLine(Email.GetField(lsRegel, 6))
                        FsOPDWrite.Close()
                        lbDoor = False
                    End If
                End If
                Call ToLog("VerwerkOpdrachtbonOpd lbDoor=" & lbDoor.ToString)
                If lbDoor = True Then
                    Dim lsResult As String = ""
                    ' The name is only looked up when field 3 passes TestInteger; otherwise
                    ' lsResult stays empty and the line ends in the NIETBEKEND branch below.
                    If TestInteger(Email.GetField(lsRegel, 3)) Then lsResult = DbGetInfo("TUVPLAN", Email.GetField(lsRegel, 3), gsBestandsnaamOpmaak, OutputOption.ForFileName, Email.GetField(lsRegel, 4) & ".ISP")
                    Call ToLog("VerwerkOpdrachtbonOpd lsResult=" & lsResult)
                    If Not lsResult = "" Then
                        If Not lsBarcodeMachine = "" Then
                            ' The barcode is joined with a space before cleaning, so it is cleaned
                            ' too and becomes part of the .ISD name; result "Plan 12" with barcode
                            ' "M7" gives "Plan 12 M7".
                            lsResult = lsResult & " " & lsBarcodeMachine
                        End If
                        ' Like matches when any of / \ : * ? " < > occurs. The loop then removes
                        ' each character of the pattern text itself, brackets included, so
                        ' "A:B[1]" becomes "AB1" while "AB[1]" without a listed character is kept
                        ' as it is.
                        If lsResult Like "*[/\:*?""<>]*" Then
                            Const LIST_BAD_CHARS = "*[/\:*?""<>]*"
                            Dim lnI As Integer
                            Dim lnLen As Integer
                            Dim strChar As String
                            lnLen = Len(LIST_BAD_CHARS)
                            For lnI = 1 To lnLen
                                strChar = Mid(LIST_BAD_CHARS, lnI, 1)
                                lsResult = Replace(lsResult, strChar, "")
                            Next lnI
                        End If
                        ' Tabs and line breaks are removed after the character list; a name made
                        ' only of such characters ends empty and falls to the NIETBEKEND branch.
                        If InStr(lsResult, vbTab) > 0 Then lsResult = Replace(lsResult, vbTab, "")
                        If InStr(lsResult, vbNewLine) > 0 Then lsResult = Replace(lsResult, vbNewLine, "")
                    End If
                    Call ToLog("VerwerkOpdrachtbonOpd lsResult 2=" & lsResult)
                    ' An empty value here means either a non-integer key or a lookup that left
                    ' nothing usable.
                    If Not lsResult = "" Then
                        Call ToLog("VerwerkOpdrachtbonOpd Bon aanmaken!")
                        Dim lsPathOPD As String
                        lsPathOPD = Email.GetField(lsRegel, 1) & "#" & Email.GetField(lsRegel, 2) & "#" & Email.GetField(lsRegel, 3)
                        ' The .OPD holds the cleaned name first, then key, sub key and barcode;
                        ' the .ISD written next uses the same cleaned name as its base.
                        Dim FsOPD As New System.IO.FileStream(gsDirDataSend & NickName & "\" & Type & "\" & lsPathOPD & ".OPD", System.IO.FileMode.Create)
                        Dim FsOPDWrite As New System.IO.StreamWriter(FsOPD, System.Text.Encoding.Default)
                        FsOPDWrite.WriteLine(lsResult) 'nickname Scanner
                        FsOPDWrite.WriteLine(Email.GetField(lsRegel, 3)) 'Tkey;
                        FsOPDWrite.WriteLine(Email.GetField(lsRegel, 4)) 'TKeySub;
                        FsOPDWrite.WriteLine(lsBarcodeMachine) 'BarcodeMachine;
                        FsOPDWrite.Close()
                        Call ToLog("VerwerkOpdrachtbonOpd bestand aangemaakt=" & gsDirDataSend & NickName & "\" & Type & "\" & lsPathOPD & ".OPD")
                        Dim strFullName As String = gsDirDataSend & NickName & "\" & Type & "\" & lsResult & ".ISD"
                        If File.Exists(strFullName) Then
                            File.Delete(strFullName)
                        End If
                        '130217 aangepast 
                        Call ToLog("VerwerkOpdrachtbonOpd: lsFullName=" & strFullName)
                        ' If OpenFileStream fails, the .OPD written above is replaced by one
                        ' starting with NIETBEKEND that holds only key and sub key, the status bar
                        ' shows TEKST(1817) with the key, and nothing more is done for this line.
                        If Not OpenFileStream(Fs, strFullName, StreamMode.Write, Priority.OneTest) Then
                            'FOUT bij openen file
                            Call ToLog("VerwerkOpdrachtbonOpd: OpenFilestream=False")
                            File.Delete(gsDirDataSend & NickName & "\" & Type & "\" & lsPathOPD & ".OPD")
                            Dim FsOPDclose As New System.IO.FileStream(gsDirDataSend & NickName & "\" & Type & "\" & lsPathOPD & ".OPD", System.IO.FileMode.Create)
                            Dim FsOPDWritecl As New System.IO.StreamWriter(FsOPDclose, System.Text.Encoding.Default)
                            FsOPDWritecl.WriteLine("NIETBEKEND")
                            FsOPDWritecl.WriteLine(Email.GetField(lsRegel, 3))
                            FsOPDWritecl.WriteLine(Email.GetField(lsRegel, 4))
                            FsOPDWritecl.Close()
                            frmHoofdmenu.StatusText(NickName & ": " & TEKST(1817) & "=" & Email.GetField(lsRegel, 3), True, True)
                            Call ToLog("VerwerkOpdrachtbonOpd: OPD met foutmelding aangemaakt!")
                        Else
                            Call ToLog("VerwerkOpdrachtbonOpd: OpenFilestream=True")
                            Dim FswriteF As New StreamWriter(Fs)
                            ' Field 7 chooses the layout again: "1" gives a TYPE 2 header and one
                            ' value per gsOpmaakArray entry, any other value gives three lines per
                            ' entry: prefix, value and a ##### separator.
                            If Email.GetField(lsRegel, 7) = "1" Then
                                FswriteF.WriteLine("TYPE 2")
                                For l = 0 To UBound(gsOpmaakArray)
                                    ' Each gsOpmaakArray entry is read as "prefix fieldname" and
                                    ' the text after the first space is the field passed to
                                    ' DbGetInfo; "NAAM Klantnaam" has its space at index 4 and
                                    ' length 14, so Right takes 9 characters, "Klantnaam".
                                    Dim F1 As String = Microsoft.VisualBasic.Right(gsOpmaakArray(l), gsOpmaakArray(l).Length - gsOpmaakArray(l).IndexOf(" ") - 1)
                                    Dim F2 As String = DbGetInfo("TUVPLAN", Email.GetField(lsRegel, 3), F1, OutputOption.ForISD, Email.GetField(lsRegel, 4))
                                    ' One Replace pass shortens runs of spaces rather than
                                    ' collapsing them: three or four spaces both become two.
                                    F2 = F2.Replace("  ", " ")
                                    FswriteF.WriteLine(F2)
                                Next
                                'Email (Bijlage) aangemaakt
                                'Barcode aanwezig info naar KlantSpecifiek apart bestand
                                If Not lsBarcodeMachine = "" Then
                                    ' Machine data is only written when DbGetMachineInfo returns
                                    ' more than one line; the lines are matched as key=value.
                                    Dim lsMemoInfo() As String = DbGetMachineInfo(lsBarcodeMachine)
                                    If lsMemoInfo.Length > 1 Then
                                        FswriteF.WriteLine("CODE=BARCODE " & lsBarcodeMachine)
                                        Dim F1 As String
                                        Dim F20 As String , F21 As String
                                        ' For each of the 11 fixed keys the first memo line whose
                                        ' trimmed, upper-cased text starts with the key and "=" is
                                        ' written as CODE=<tag> plus everything after the first
                                        ' "="; a key with no matching line writes nothing, so
                                        ' "Model=X200" gives "CODE=MODEL X200".
                                        For lnT = 1 To 11
                                            Select Case lnT
                                                Case 1
                                                    F1 = "FABRIKAAT"
                                                    F20 = "FABRIKAAT"
                                                Case 2
                                                    F1 = "MODEL"
                                                    F20 = "MODEL"
                                                Case 3
                                                    F1 = "SERIENUMMER"
                                                    F20 = "SERIENUMMER"
                                                Case 4
                                                    F1 = "BEDRIJFSNUMMER"
                                                    F20 = "BEDRIJFSNUMMER"
                                                Case 5
                                                    F1 = "BOUWJAAR"
                                                    F20 = "BOUWJAAR"
                                                Case 6
                                                    F1 = "URENSTAND"
                                                    F20 = "URENSTAND"
                                                Case 7
                                                    F1 = "Eigenaar_Naam"
                                                    F20 = "EIG_NAAM"
                                                Case 8
                                                    F1 = "Eigenaar_Adres"
                                                    F20 = "EIG_ADRES"
                                                Case 9
                                                    F1 = "Eigenaar_Plaats"
                                                    F20 = "EIG_PLAATS"
                                                Case 10
                                                    F1 = "Eigenaar_Telefoon"
                                                    F20 = "EIG_TELEFOON"
                                                Case 11
                                                    F1 = "Eigenaar_Email"
                                                    F20 = "EIG_Email"

                                            End Select
                                            For lnY = 0 To lsMemoInfo.Length - 1
                                                F21 = lsMemoInfo(lnY)
                                                If F21.Trim.ToUpper.StartsWith(F1.ToUpper & "=") Then
                                                    ' The value is cut from the untrimmed line, so
                                                    ' spaces after the "=" stay in the output.
                                                    FswriteF.WriteLine("CODE=" & F20 & " " & F21.Substring(F21.IndexOf("=") + 1))
                                                    Exit For
                                                End If
                                            Next
                                        Next
                                    End If
                                End If
                            Else
                                For l = 0 To UBound(gsOpmaakArray)
                                    Dim F1 As String = Microsoft.VisualBasic.Right(gsOpmaakArray(l), gsOpmaakArray(l).Length - gsOpmaakArray(l).IndexOf(" ") - 1)
                                    Dim F2 As String = DbGetInfo("TUVPLAN", Email.GetField(lsRegel, 3), F1, OutputOption.ForISD, Email.GetField(lsRegel, 4))
                                    ' Each entry must contain a space here: without one IndexOf
                                    ' gives -1 and Left throws on the negative length, ending the
                                    ' whole run.
                                    FswriteF.WriteLine(Microsoft.VisualBasic.Left(gsOpmaakArray(l), gsOpmaakArray(l).IndexOf(" ")))
                                    FswriteF.WriteLine(F2)
                                    FswriteF.WriteLine("#####")
                                Next

                            End If
                            FswriteF.Close()
                            Fs.Close()
                            Dim lsStatusNew As String
                            ' Called only for its effect; the cleaned name is passed both as file
                            ' name and as second name argument, together with the type folder and
                            ' field 2.
                            If frmHoofdmenu.MaakHistorischeWaarden(Email.GetField(lsRegel, 3), lsResult, gsDirDataSend & NickName & "\" & Type & "\", lsResult, Email.GetField(lsRegel, 2)) Then
                            End If
                            Dim laPresent As String = Email.GetField(lsRegel, 5)
                            Dim lbPresent As Boolean = False
                            Dim Entry As DictionaryEntry
                            ' Takes the first client whose trimmed nickname matches without regard
                            ' to case; Entry keeps that item after Exit For, and when nothing
                            ' matches it holds the last item instead, which is why each later use
                            ' of Entry is guarded by lbPresent.
                            For Each Entry In PPCClients
                                If DirectCast(Entry.Value, PPC_Client).NickName.ToUpper.Trim = NickName.ToUpper.Trim Then
                                    lbPresent = True
                                    Exit For
                                End If
                            Next
                            Dim lsPPCBestandenData As String
                            Dim lsPPCBestanden As String = ""
                            lsPPCBestanden = ""
                            If lbPresent Then lsPPCBestanden = DirectCast(Entry.Value, PPC_Client).GedaanTestNieuwKlaarzetten
                            ' The client's list has the form "|a.ISP|b.ISP|"; searching with the
                            ' bars on both sides keeps "1.ISP" from matching inside "11.ISP".
                            If InStr(lsPPCBestanden, "|" & Email.GetField(lsRegel, 4) & ".ISP" & "|") = 0 Then
                                ' The .ISP set is only handled when its name stays inside both the
                                ' Pocket LRS folder and the nickname's LRS folder and
                                ' DeEncryptFile returns "0"; the decrypted text is then read from
                                ' a .TMP with the same base name, which is deleted straight after
                                ' reading.
                                If PadBinnenMap(gsDirDataPocketLRS, Email.GetField(lsRegel, 4) & ".ISP") AndAlso PadBinnenMap(gsDirDataSend & NickName & "\" & gsNameLRS & "\", Email.GetField(lsRegel, 4) & ".ISP") AndAlso DeEncryptFile(gsDirDataPocketLRS & Email.GetField(lsRegel, 4) & ".ISP", "DECRYPT") = "0" Then
                                    Dim lsFName As String = gsDirDataPocketLRS & Email.GetField(lsRegel, 4) & ".TMP"
                                    Dim FileContTMP As New System.IO.StreamReader(gsDirDataPocketLRS & Email.GetField(lsRegel, 4) & ".TMP")
                                    Dim FileContentTMP() As String = Split(FileContTMP.ReadToEnd(), vbNewLine)
                                    FileContTMP.Close()
                                    System.IO.File.Delete(gsDirDataPocketLRS & Email.GetField(lsRegel, 4) & ".TMP")
                                    ' Field 14 of the first .TMP line is the nickname stored with
                                    ' the .ISP.
                                    Dim NickTMP As String = Email.GetField(FileContentTMP(0), 14)

                                    ' Nothing is copied when field 5 and the stored nickname are
                                    ' both empty, or when field 5 equals the stored nickname;
                                    ' field 5 "PDA2" against stored "PDA1" copies, "PDA1" against
                                    ' "PDA1" does not.
                                    If laPresent.Trim = "" And NickTMP.Trim = "" Then
                                        'foutmelding dat het bestand niet aanwezig is op kantoor 
                                    ElseIf laPresent.Trim = "" Or Not laPresent.Trim = NickTMP.Trim Then
                                        Dim lsDir1 As String = gsDirDataSend & NickName & "\" & gsNameLRS & "\"
                                        Dim lsFName1 As String = Email.GetField(lsRegel, 4) & ".ISP"
                                        ' Strips the four characters ".ISP" again, so lsName1
                                        ' equals field 4.
                                        Dim lsName1 As String = Mid(lsFName1, 1, Len(lsFName1) - 4)
                                        If System.IO.File.Exists(gsDirDataPocketLRS & lsName1 & ".ISP") Then
                                            ' Copies overwrite files already in the target folder;
                                            ' each companion file is copied only when it exists
                                            ' next to the .ISP.
                                            System.IO.File.Copy(gsDirDataPocketLRS & lsName1 & ".ISP", lsDir1 & lsName1 & ".ISP", True)
                                            If System.IO.File.Exists(gsDirDataPocketLRS & lsName1 & "_barcode.txt") Then
                                                System.IO.File.Copy(gsDirDataPocketLRS & lsName1 & "_barcode.txt", lsDir1 & lsName1 & "_barcode.txt", True)
                                            End If
                                            If System.IO.File.Exists(gsDirDataPocketLRS & lsName1 & "_barcodeAlgemeen.txt") Then
                                                System.IO.File.Copy(gsDirDataPocketLRS & lsName1 & "_barcodeAlgemeen.txt", lsDir1 & lsName1 & "_barcodeAlgemeen.txt", True)
                                            End If
                                            If System.IO.File.Exists(gsDirDataPocketLRS & lsName1 & "_idinfo.txt") Then
                                                System.IO.File.Copy(gsDirDataPocketLRS & lsName1 & "_idinfo.txt", lsDir1 & lsName1 & "_idinfo.txt", True)
                                            End If
                                            If System.IO.File.Exists(gsDirDataPocketLRS & lsName1 & "_MeerkeuzeDB.sdf") Then
                                                System.IO.File.Copy(gsDirDataPocketLRS & lsName1 & "_MeerkeuzeDB.sdf", lsDir1 & lsName1 & "_MeerkeuzeDB.sdf", True)
                                            End If
                                            If System.IO.File.Exists(gsDirDataPocketLRS & lsName1 & "_MeerkeuzeDB.mdb") Then
                                                System.IO.File.Copy(gsDirDataPocketLRS & lsName1 & "_MeerkeuzeDB.mdb", lsDir1 & lsName1 & "_MeerkeuzeDB.mdb", True)
                                            End If
                                            If System.IO.File.Exists(gsDirDataPocketLRS & lsName1 & "_MeerkeuzeDB.dbc") Then
                                                System.IO.File.Copy(gsDirDataPocketLRS & lsName1 & "_MeerkeuzeDB.dbc", lsDir1 & lsName1 & "_MeerkeuzeDB.dbc", True)
                                            End If
                                            If System.IO.File.Exists(gsDirDataPocketLRS & lsName1 & ".hot") Then
                                                Dim lsDirFoto As String
                                                ' The .hot file's second line names a photo, so the
                                                ' file must have at least two lines; the photo and
                                                ' the .hot are only copied, and the hotspot
                                                ' converted, when that name stays inside both
                                                ' folders and the photo exists.
                                                Dim FHotLines As New System.IO.FileStream(gsDirDataPocketLRS & lsName1 & ".hot", IO.FileMode.Open)
                                                Dim FHotLinesRead As New IO.StreamReader(FHotLines, System.Text.Encoding.Default)
                                                Dim lsHotLines() As String = Split(FHotLinesRead.ReadToEnd, vbNewLine)
                                                FHotLinesRead.Close()
                                                FHotLines.Close()
                                                If PadBinnenMap(gsDirDataPocketLRS, lsHotLines(1)) AndAlso PadBinnenMap(lsDir1, lsHotLines(1)) AndAlso System.IO.File.Exists(gsDirDataPocketLRS & lsHotLines(1)) Then
                                                    System.IO.File.Copy(gsDirDataPocketLRS & lsHotLines(1), lsDir1 & lsHotLines(1), True)
                                                    System.IO.File.Copy(gsDirDataPocketLRS & lsName1 & ".hot", lsDir1 & lsName1 & ".hot", True)
                                                    Call ValideerEnConverteerHotspot(lsDir1 & lsName1 & ".hot")
                                                End If
                                            End If
                                            ' Each forwarded set appends one History.dat line:
                                            ' "ASEND|", the GetTime("5") stamp, a readable time
                                            ' with the set name, and "|2".
                                            Dim lsDirHist As String = gsDirDataSend & NickName & "\History.dat"
                                            Dim fsHist As New System.IO.FileStream(lsDirHist, System.IO.FileMode.Append, System.IO.FileAccess.Write)
                                            Dim wr As New StreamWriter(fsHist)
                                            Dim ls1 As String = GetTime("5")
                                            Dim ls2 As String = DateTime.Now.ToString("dd-MM-yyyy HH:mm:ss") & " (Pocket LRS): " & lsName1 & " (" & lsName1 & ".isp)"
                                            wr.WriteLine("ASEND|" & ls1 & "|" & ls2 & "|2")
                                            wr.Close()
                                        End If
                                    End If
                                End If
                                ' The name is added whether or not anything was copied, so this
                                ' set is not tried again for the client; the list is only stored
                                ' back when the client was found, so for an unknown nickname each
                                ' line tries again.
                                If lsPPCBestanden = "" Then lsPPCBestanden = "|"
                                lsPPCBestanden = lsPPCBestanden & Email.GetField(lsRegel, 4) & ".ISP" & "|"
                                If lbPresent Then DirectCast(Entry.Value, PPC_Client).GedaanTestNieuwKlaarzetten(lsPPCBestanden)
                            End If
                        End If

                    Else
                        'Ingelezen bon is niet verwerkbaar 
                        Call ToLog("VerwerkOpdrachtbonOpd lsResult geen waarde retour aanmaken")
                        ' Reached when lsResult is empty; the .OPD starts with NIETBEKEND and
                        ' still carries key, sub key and the barcode.
                        Dim lsPathOPD As String
                        lsPathOPD = Email.GetField(lsRegel, 1) & "#" & Email.GetField(lsRegel, 2) & "#" & Email.GetField(lsRegel, 3)
                        Dim FsOPD As New System.IO.FileStream(gsDirDataSend & NickName & "\" & Type & "\" & lsPathOPD & ".OPD", System.IO.FileMode.Create)
                        Dim FsOPDWrite As New System.IO.StreamWriter(FsOPD, System.Text.Encoding.Default)
                        FsOPDWrite.WriteLine("NIETBEKEND")
                        FsOPDWrite.WriteLine(Email.GetField(lsRegel, 3))
                        FsOPDWrite.WriteLine(Email.GetField(lsRegel, 4))
                        FsOPDWrite.WriteLine(lsBarcodeMachine)
                        FsOPDWrite.Close()
                    End If
                End If
            End If
            Call ToLog("VerwerkOpdrachtbonOpd: Volgende")
        Next
        Call ToLog("VerwerkOpdrachtbonOpd EINDE")
    End Sub
    ''' <summary>
    ''' Builds a stamp from the local time with every part padded to two digits: "2" gives
    ''' yyMMddHHmm, "3" yyMMddHHmmss, "4" yyyyMMdd, "5" yyyyMMddHHmmss, any other value HH:mm:ss;
    ''' month 3 becomes "03".
    ''' </summary>
    Public Function GetTime(ByVal lsOpmaak As String) As String
        Dim lsY As String = Year(Date.Now).ToString
        ' Year padding only changes years below 1000; for four-digit years Mid(lsY, 3, 2) gives
        ' the last two digits.
        If Len(lsY) = 1 Then lsY = "200" & lsY
        If Len(lsY) = 2 Then lsY = "20" & lsY
        If Len(lsY) = 3 Then lsY = "2" & lsY
        Dim lsM As String = Month(Date.Now).ToString
        Do Until Len(lsM) = 2
            lsM = "0" & lsM
        Loop
        Dim lsD As String = DateAndTime.Day(Date.Now).ToString
        Do Until Len(lsD) = 2
            lsD = "0" & lsD
        Loop
        ' Hour runs from 0 to 23, so hour 7 becomes "07" and every format is 24-hour.
        Dim lsH As String = Hour(Date.Now).ToString
        Do Until Len(lsH) = 2
            lsH = "0" & lsH
        Loop
        Dim lsMi As String = Minute(Date.Now).ToString
        Do Until Len(lsMi) = 2
            lsMi = "0" & lsMi
        Loop
        Dim lsSc As String = Second(Date.Now).ToString
        Do Until Len(lsSc) = 2
            lsSc = "0" & lsSc
        Loop
        If lsOpmaak = "2" Then
            Return Mid(lsY, 3, 2) & lsM & lsD & lsH & lsMi
        ElseIf lsOpmaak = "3" Then
            Return Mid(lsY, 3, 2) & lsM & lsD & lsH & lsMi & lsSc
        ElseIf lsOpmaak = "5" Then
            Return lsY & lsM & lsD & lsH & lsMi & lsSc
        ElseIf lsOpmaak = "4" Then
            Return Mid(lsY, 1, 4) & lsM & lsD
        Else
            Return lsH & ":" & lsMi & ":" & lsSc
        End If
    End Function
    ''' <summary>
    ''' Tells whether lsBasis joined with lsNaam resolves to a path inside the folder lsBasis; the
    ''' comparison ignores case.
    ''' </summary>
    Private Function PadBinnenMap(ByVal lsBasis As String, ByVal lsNaam As String) As Boolean
        ' Appending "x" and taking the directory normalises the base: "D:\Send\Nick\OPD\" yields
        ' "D:\Send\Nick\OPD"; lsBasis must end in a separator, otherwise its parent folder is
        ' used.
        Dim lsMap As String = Path.GetDirectoryName(Path.GetFullPath(lsBasis & "x"))
        ' The trailing separator keeps a sibling such as "D:\Send\Nick\OPD2" from passing for
        ' "D:\Send\Nick\OPD".
        If Not lsMap.EndsWith(Path.DirectorySeparatorChar.ToString()) Then lsMap &= Path.DirectorySeparatorChar
        ' "..\a.OPD" under "D:\Send\Nick\OPD\" resolves to "D:\Send\Nick\a.OPD", which lacks the
        ' folder prefix, so the result is False.
        Return Path.GetFullPath(lsBasis & lsNaam).StartsWith(lsMap, StringComparison.OrdinalIgnoreCase)
    End Function
    Public Sub VerstuurVoorgang()
    End Sub
    ''' <summary>
    ''' Acts only when gsEmailAlgActief and gsEmailWijzigformModus are both "1"; otherwise
    ''' lsBerichtVerzonden and lbOK stay as the caller passed them. The outcome of Email.SendMail
    ''' comes back through these two ByRef parameters.
    ''' </summary>
    Public Sub SendEmailWijzigingen(ByVal lsFile As String, ByVal Nickname As String, ByRef lsBerichtVerzonden As String, ByRef lbOK As Boolean)
        Dim lsBijlage As String

        If gsEmailAlgActief = "1" And gsEmailWijzigformModus = "1" Then
            Dim lsAdres As String
            Dim lsBericht As String = ""
            '-- ophalen berichtdata
            Dim FileCont As New System.IO.StreamReader(lsFile)
            Dim lsLineData() As String = Split(FileCont.ReadToEnd(), vbNewLine)
            FileCont.Close()
            lsBericht = TEKST(380) & " " & Nickname
            ' The heading shows the file name without its last four characters, with TEKST(428)
            ' inserted after the last underscore: "Pomp_12.txt" becomes "Pomp_" & TEKST(428) &
            ' "12", and a name without underscore is used unchanged.
            Dim lsFNaam As String = System.IO.Path.GetFileName(lsFile)
            lsFNaam = Mid(lsFNaam, 1, lsFNaam.Length - 4)
            Dim F As Integer = InStrRev(lsFNaam, "_")
            If F > 0 Then lsFNaam = Mid(lsFNaam, 1, F) & TEKST(428) & Mid(lsFNaam, F + 1)
            lsBericht = lsBericht & Environment.NewLine & TEKST(427) & " " & lsFNaam
            If lsLineData.Length > 0 Then
                ' The first three file lines are labelled with TEKST(364), TEKST(365) and
                ' TEKST(366), the fourth is split on "##" into separate message lines, and any
                ' later line is added unchanged; blank lines are skipped.
                For lnRegel = 1 To lsLineData.Length
                    lsFNaam = lsLineData(lnRegel - 1).ToString.Trim
                    If lsFNaam <> "" Then
                        Select Case lnRegel
                            Case 1
                                lsFNaam = TEKST(364) & " " & lsFNaam
                            Case 2
                                lsFNaam = TEKST(365) & " " & lsFNaam
                            Case 3
                                lsFNaam = TEKST(366) & " " & lsFNaam
                            Case 4
                                ' Pieces are taken from the front until the rest is empty and
                                ' blank pieces are dropped; lsFNaam ends empty so the shared
                                ' append below adds nothing more. "a.jpg##b.jpg" adds two lines,
                                ' "a.jpg" and "b.jpg".
                                Do
                                    Dim lsFoto As String = ""
                                    If InStr(lsFNaam, "##") > 0 Then
                                        lsFoto = lsFoto + Mid(lsFNaam, 1, InStr(lsFNaam, "##") - 1)
                                        lsFNaam = Mid(lsFNaam, InStr(lsFNaam, "##") + 2)
                                    Else
                                        lsFoto = lsFNaam
                                        lsFNaam = ""
                                    End If
                                    If lsFoto.Trim <> "" Then
                                        If lsBericht <> "" Then lsBericht = lsBericht & vbNewLine
                                        lsBericht = lsBericht & lsFoto
                                    End If
                                    If lsFNaam = "" Then Exit Do
                                Loop
                        End Select
                    End If
                    If lsFNaam <> "" Then
                        If lsBericht <> "" Then lsBericht = lsBericht & Environment.NewLine
                        lsBericht = lsBericht & lsFNaam
                    End If
                Next
            End If
            '-----------------
            Dim lnPort As Integer = 25
            Try
                ' The setting is converted implicitly under Option Strict Off; a value that does
                ' not convert leaves the default port 25.
                lnPort = gsEmailSMTPPort
            Catch ex As Exception

            End Try
            ' lsFNaam is reused to hold the SendMail result, whose first character is a status
            ' code.
            lsFNaam = Email.SendMail(TEKST(381) & " " & Nickname, lsBericht, gsEmailWijzigformAdres, gsEmailWijzigformAdresNaam, lsBijlage, gsEmailSMTP, lnPort, gsEmailVan, gsEmailVanNaam, gsEmailVanAntwoordAdres, Nickname)
            lsAdres = gsEmailWijzigformAdresNaam
            If lsAdres = "" Then lsAdres = gsEmailWijzigformAdres
            ' Codes 1 to 7 map to TEKST messages, and 5 and 7 also show the text after the code;
            ' any other first character, an empty result included, reports TEKST(406) with the
            ' recipient name, or the address when no name is set, and clears lbOK when
            ' gsEmailWijzigformDelete is "1".
            Select Case Mid(lsFNaam, 1, 1)
                Case "1"
                    lsBerichtVerzonden = TEKST(410)
                Case "2"
                    lsBerichtVerzonden = TEKST(409)
                Case "3"
                    lsBerichtVerzonden = TEKST(408)
                Case "4"
                    lsBerichtVerzonden = TEKST(408)
                Case "5"
                    lsBerichtVerzonden = TEKST(407) & " " & Mid(lsFNaam, 2)
                Case "6"
                    lsBerichtVerzonden = TEKST(411)
                Case "7"
                    lsBerichtVerzonden = TEKST(412) & " " & Mid(lsFNaam, 2)
                Case Else
                    lsBerichtVerzonden = TEKST(406) & " " & lsAdres
                    If gsEmailWijzigformDelete = "1" Then
                        lbOK = False
                    End If
            End Select
        End If
    End Sub

#End Region
End Module
