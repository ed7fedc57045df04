' Copies an inspection definition and its companion files from the definitions folder into one
' inspector's send folder, under a name chosen per lift. In database and Credo modes the work
' repeats for each selected lift, or runs once for TUVPLAN. The lift's name comes either from
' database data or from the selected list file, and a description file is written next to the
' copies. In any other mode the round's own base name is used once. For Credo lifts, the listed
' drawings are copied, shrunk by a converter and get their hotspot coordinates rescaled. Each
' finished lift is added to the inspector's history list, which is saved and reloaded afterwards,
' and the inspector and round selections are then cleared.
Imports System.IO

Partial Public Class Hoofdmenu
    Inherits System.Windows.Forms.Form

#Region "Functions and Subs"

    ''' <summary>
    ''' lsModus "TUVPLAN" makes a single pass over liLiftIndex and lsInspectieRonde; any other value
    ''' works from the lifts selected in ListBoxLiften. lsResultUit returns the lift names joined by
    ''' "|". sender is only handed on to ListViewInspecteurs_BeforeSelect. The result is True only
    ''' when every pass completes; each early Exit Function leaves the False set at the start.
    ''' </summary>
    Public Function ToewijzenPocketLRS(ByVal lsModus As String, ByVal lsInspectieRonde As String, ByVal lsInspecteur As String, ByVal lsOrdernummer As String, ByRef lsResultUit As String, Optional ByVal liLiftIndex As Long = -1, Optional ByVal sender As Object = "") As Boolean
        Dim lsDestin As String
        Dim lsSource As String
        Dim lsNameFile As String
        Dim liInspecteur As Integer
        Dim liListBoxCount As Integer
        Dim lsTargetFilename As String
        Dim resultsActionsDone As Boolean = False
        Dim liResult As Integer
        Dim lsOrderNr As String

        Dim lsInspNameSource As String = ""
        Dim lsNameISD As String
        Dim lsFullQuestion As String = ""
        Dim lsFullBarcode As String = ""

        ToLog("ToewijzenPocketLRS gestart")

        ' Set before any work, so every Exit Function below returns False without assigning it
        ' again.
        ToewijzenPocketLRS = False

        ' DoEvents lets the form repaint, so the wait cursor shows before the long file work
        ' starts.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()


        Dim lsPocketLRSDestin As String
        Dim lsPocketLRSHot As String
        ' Despite its name, this is the destination folder for every copy: the send folder, then
        ' the inspector name, then gsNameLRS. All files for this inspector land here.
        Dim lsPocketLRSSource As String = gsDirDataSend & lsInspecteur & "\" & gsNameLRS & "\"

        Dim lsNameBasis As String
        ' Drops the last four characters of the round name. For example, "Ronde1.ISP" becomes
        ' "Ronde1". The result is the base name that every source file in gsDirDataPocketLRS is
        ' looked up by.
        lsNameBasis = Mid(lsInspectieRonde, 1, Len(lsInspectieRonde) - 4)

        ' Finds the inspector's position by trimmed, case-insensitive nickname, starting at index
        ' 1. If no nickname matches, liInspecteur keeps its default of 0, and that value is later
        ' used for the history tab, SaveHistory and LoadHistory.
        For liZoek As Integer = 1 To giNrInspectorInfo
            If gsInspectorInfo(liZoek).Nickname.Trim.ToLower = lsInspecteur.Trim.ToLower Then
                liInspecteur = liZoek
                Exit For
            End If
        Next

        lsResultUit = ""
        ' The lift selection is copied once here, so every pass works on the same lifts.
        Dim liGeselecteerd(ListBoxLiften.SelectedIndices.Count - 1) As Integer
        ' With nothing selected, the array is empty. Only the TUVPLAN and non-database paths can
        ' then run, because the other paths index into this array.
        ListBoxLiften.SelectedIndices.CopyTo(liGeselecteerd, 0)

        ' Sets the pass count. Database or Credo mode makes one pass per selected lift, except
        ' TUVPLAN, which makes exactly one. Any other mode makes one pass using the round's base
        ' name.
        If gsModusDatabase = "1" Or gsModusCredo = "1" Then
            If lsModus = "TUVPLAN" Then
                'hetzelfde proces maar niet voor alle geselecteerde liften
                liListBoxCount = 1
            Else
                'hetzelfde proces maar voor alle geselecteerde liften
                liListBoxCount = ListBoxLiften.SelectedIndices.Count
            End If
        Else
            liListBoxCount = 1
        End If
        ' Each pass builds lsNameISD for one lift and copies the whole file set under that name. A
        ' failure inside a pass exits the whole function, so lifts already handled stay copied,
        ' but the history is not saved for them.
        For lisearch = 1 To liListBoxCount

            If gsModusDatabase = "1" Then
                'Get filename BASIS met database lift info.
                If lsModus = "TUVPLAN" Then
                    ' TUVPLAN looks up the name by the given lift index and round. Otherwise the
                    ' index of the lift selected for this pass is used.
                    lsNameFile = DbGetInfo(lsModus, liLiftIndex, gsBestandsnaamOpmaak, OutputOption.ForFileName, lsInspectieRonde)
                Else
                    ' The copied selection is zero-based while the loop counts from 1.
                    lsNameFile = DbGetInfo("", liGeselecteerd(lisearch - 1), gsBestandsnaamOpmaak, OutputOption.ForFileName, "")
                End If
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()
                ' An empty name ends the function with False, the cursor reset and no history
                ' saved, even if earlier passes had already copied files.
                If lsNameFile = "" Then
                    'niets tonen omdat de gebruiker op abort heeft gekozen
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    Exit Function
                End If
                'Haal eerst alle speciale tekens uit lsNameFile
                If lsNameFile Like "*[/\:*?""<>]*" Then
                    Dim strTemp As String = "*[/\:*?""<>]*"
                    Dim l As Integer
                    For l = 1 To Len(strTemp)
                        Dim strReplace As String = Mid(strTemp, l, 1)
                        lsNameFile = Replace(lsNameFile, strReplace, "")
                    Next
                End If
                ' Tabs and CR-LF pairs are removed too, so a multi-line database value still gives
                ' a one-line file name.
                If InStr(lsNameFile, vbTab) > 0 Then lsNameFile = Replace(lsNameFile, vbTab, "")
                If InStr(lsNameFile, vbCrLf) > 0 Then lsNameFile = Replace(lsNameFile, vbCrLf, "")
                ' Names are joined with "|" in pass order. For example, lifts "A" and "B" give
                ' "A|B".
                If lsResultUit <> "" Then
                    lsResultUit = lsResultUit & "|"
                End If
                lsResultUit = lsResultUit & lsNameFile


                ' Both branches build the same folder, a fixed "POCKETLRS" subfolder, rather than
                ' the one from gsNameLRS used in lsPocketLRSSource.
                If lsModus = "TUVPLAN" Then
                    lsInspNameSource = gsDirDataSend & lsInspecteur & "\POCKETLRS\"
                Else
                    lsInspNameSource = gsDirDataSend & lsInspecteur & "\POCKETLRS\"
                End If
                lsInspNameSource = lsInspNameSource & lsNameFile
                lsInspNameSource = lsInspNameSource & ".ISD"


                ' lsNameISD is the name that every copied file is renamed to in this pass.
                lsNameISD = lsNameFile


            Else
                If gsModusCredo = "1" Then
                    'Get filename BASIS met database lift info.
                    lsNameFile = VirtualList.Items(liGeselecteerd(lisearch - 1)).ToString
                    lsNameFile = lsNameFile.Substring(lsNameFile.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
                    lsNameFile = lsNameFile.Substring(0, lsNameFile.LastIndexOf("."))
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    Application.DoEvents()
                    ' Same rule as the database branch: an empty name ends the function with
                    ' False.
                    If lsNameFile = "" Then
                        'niets tonen omdat de gebruiker op abort heeft gekozen
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                        Exit Function
                    End If
                    'Haal eerst alle speciale tekens uit lsNameFile
                    If lsNameFile Like "*[/\:*?""<>]*" Then
                        Dim strTemp As String = "*[/\:*?""<>]*"
                        Dim l As Integer
                        For l = 1 To Len(strTemp)
                            Dim strReplace As String = Mid(strTemp, l, 1)
                            lsNameFile = Replace(lsNameFile, strReplace, "")
                        Next
                    End If
                    If InStr(lsNameFile, vbTab) > 0 Then lsNameFile = Replace(lsNameFile, vbTab, "")
                    If InStr(lsNameFile, vbCrLf) > 0 Then lsNameFile = Replace(lsNameFile, vbCrLf, "")
                    If lsResultUit <> "" Then
                        lsResultUit = lsResultUit & "|"
                    End If
                    lsResultUit = lsResultUit & lsNameFile


                    lsInspNameSource = gsDirDataSend & lsInspecteur & "\POCKETLRS\"
                    lsInspNameSource = lsInspNameSource & lsNameFile
                    lsInspNameSource = lsInspNameSource & ".ISD"


                    lsNameISD = lsNameFile


                Else
                    ' Neither mode is active here, so the copied files keep the round's base name,
                    ' and lsResultUit holds just that one name.
                    lsNameISD = lsNameBasis
                    lsResultUit = lsNameISD
                End If
            End If

            ' Only database mode, outside TUVPLAN and with the prompt setting on, asks for an
            ' order number per lift. The answer replaces the lsOrdernummer passed in, for this and
            ' later passes.
            If gsModusDatabase = "1" And lsModus <> "TUVPLAN" And gsVraagOrdernummer = "1" Then

                Dim lsFile As String
                lsFile = VirtualList.Items(liGeselecteerd(lisearch - 1))
                lsOrdernummer = VraagOrdernummer(lsNameISD, lsFile)

            End If


            ' The definition is read by base name but written under the lift name. For example,
            ' "Ronde1.ISP" is copied to "Lift7.ISP" in the inspector folder. If the source is
            ' missing, the Else branch at the end of the pass records the round and exits.
            lsSource = gsDirDataPocketLRS & lsNameBasis & ".ISP"
            lsDestin = lsPocketLRSSource & lsNameISD & ".ISP"
            If System.IO.File.Exists(lsSource) Then
                ' File.Copy with overwrite fails on a read-only target, so the attribute is
                ' cleared first. It is cleared again after the copy so the next assignment can
                ' overwrite the file.
                If System.IO.File.Exists(lsDestin) Then
                    IO.File.SetAttributes(lsDestin, IO.FileAttributes.Normal)
                End If
                ToLog("lsSource=" & lsSource) : ToLog("lsDestin=" & lsDestin)
                IO.File.Copy(lsSource, lsDestin, True)
                IO.File.SetAttributes(lsDestin, IO.FileAttributes.Normal)


                ' Becomes "1" once at least one listed drawing has been copied. It is then passed
                ' to IspAddIdDatabase.
                Dim lsDownloadSchouwing As String = "0"

                'Kopieer Credo.ISP, Credo.CRE, Credo.CRI
                If gsModusCredo = "1" Then
                    ' The selected Credo file itself is copied next to the definition, named after
                    ' the lift with a .CRE extension.
                    lsTargetFilename = VirtualList.Items(liGeselecteerd(lisearch - 1)).ToString
                    If System.IO.File.Exists(lsTargetFilename) Then
                        If System.IO.File.Exists(lsPocketLRSSource & lsNameISD & ".CRE") Then
                            System.IO.File.SetAttributes(lsPocketLRSSource & lsNameISD & ".CRE", IO.FileAttributes.Normal)
                        End If
                        System.IO.File.Copy(lsTargetFilename, lsPocketLRSSource & lsNameISD & ".CRE", True)
                        System.IO.File.SetAttributes(lsPocketLRSSource & lsNameISD & ".CRE", IO.FileAttributes.Normal)
                    End If


                    'Kopieer tekeningen en hotspot bestanden
                    lsTargetFilename = VirtualList.Items(liGeselecteerd(lisearch - 1)).ToString
                    ' Looks for a .CRI file next to the selected file, with the same name. Each of
                    ' its lines names a drawing to copy.
                    lsTargetFilename = lsTargetFilename.Substring(0, lsTargetFilename.LastIndexOf(".")) & ".CRI"
                    If System.IO.File.Exists(lsTargetFilename) Then

                        'Lees  Credorun.cri informatie in en converteer indien geconfigureerd op grootte en validatie SVG bestanden
                        'Zie ook Hoofdmenu.vb voor het kopieren van bestanden!
                        liResult = 0
                        ' While this handler is active, a read failure jumps to RaiseErr. That
                        ' sets liResult to 1, shows the message and resumes at the next statement.
                        ' The AndAlso below then skips strlines, which may never have been filled.
                        On Error GoTo RaiseErr
                        Dim reader As New StreamReader(lsTargetFilename)
                        Dim strlines As String() = Split(reader.ReadToEnd, vbCrLf)
                        reader.Close()
                        On Error GoTo 0

                        ' The file needs at least two pieces after splitting on CR-LF. A trailing
                        ' empty piece is harmless: an empty path fails File.Exists, so nothing is
                        ' copied for it.
                        If liResult = 0 AndAlso strlines.Length > 1 Then
                            For liDrawings As Integer = 1 To strlines.Length
                                ' The first field of the line, as returned by GetField, is taken
                                ' as the full path of the drawing.
                                lsTargetFilename = GetField(strlines(liDrawings - 1), 1)
                                ' The target name joins the lift name, "_AAIDRAW_" and the
                                ' drawing's file name. For example, "C:\Tek\plan.bmp" for lift
                                ' "Lift7" becomes "Lift7_AAIDRAW_plan.bmp" in the inspector
                                ' folder.
                                lsPocketLRSDestin = lsPocketLRSSource & lsNameISD & "_AAIDRAW_" & lsTargetFilename.Substring(lsTargetFilename.LastIndexOf("\") + 1)
                                If System.IO.File.Exists(lsTargetFilename) Then
                                    ' An existing target is unlocked and deleted before the copy,
                                    ' so an old drawing with the same name is replaced.
                                    If System.IO.File.Exists(lsPocketLRSDestin) Then
                                        System.IO.File.SetAttributes(lsPocketLRSDestin, IO.FileAttributes.Normal)
                                        System.IO.File.Delete(lsPocketLRSDestin)
                                    End If
                                    System.IO.File.Copy(lsTargetFilename, lsPocketLRSDestin, True)
                                    System.IO.File.SetAttributes(lsPocketLRSDestin, IO.FileAttributes.Normal)

                                    'Converteer bmp bijv. uit een fax (minder mb) naar verkleinde jpg voor het scherm van de app.
                                    Dim Conv As New RALVORIAConverter
                                    ' Starts at 1 and is handed to Converteer. The hotspot
                                    ' rescaling further down runs only if this value is below 1
                                    ' after conversion.
                                    Dim liPercBestand As Double = 1
                                    With Conv
                                        .FileIn = lsPocketLRSDestin
                                        .FileUit = lsPocketLRSDestin & "_CONV"
                                        ' A .BMP target uses the BMP conversion mode. Every other
                                        ' extension is treated as JPG.
                                        If lsPocketLRSDestin.ToUpper.EndsWith(".BMP") Then
                                            .Modus = "CONVBMP"
                                        Else
                                            .Modus = "CONVJPG"
                                        End If

                                        ' The converter gets a fixed limit of 15 here. The size
                                        ' limit comes from configuration.
                                        .MaxMb = 15
                                        Dim lsValue As Integer = -1
                                        ' If the setting cannot be converted to Integer, lsValue
                                        ' keeps -1. Any value below 100 is replaced by 1000; for
                                        ' example, a setting of 50 gives 1000, while 1600 is kept.
                                        On Error Resume Next
                                        lsValue = gsCredoConvBackgroundMaxSize
                                        On Error GoTo 0
                                        If lsValue < 100 Then lsValue = 1000
                                        .MaxSize = lsValue


                                        .Converteer(liPercBestand)
                                    End With
                                    Conv = Nothing


                                    ' The converter's output, if any, replaces the copied drawing
                                    ' under the same name, and the temporary "_CONV" file is
                                    ' removed. Without output, the unconverted copy stays.
                                    If System.IO.File.Exists(lsPocketLRSDestin & "_CONV") Then
                                        If System.IO.File.Exists(lsPocketLRSDestin) Then
                                            System.IO.File.SetAttributes(lsPocketLRSDestin, IO.FileAttributes.Normal)
                                        End If
                                        System.IO.File.Delete(lsPocketLRSDestin)
                                        System.IO.File.Copy(lsPocketLRSDestin & "_CONV", lsPocketLRSDestin, True)
                                        System.IO.File.Delete(lsPocketLRSDestin & "_CONV")
                                        System.IO.File.SetAttributes(lsPocketLRSDestin, IO.FileAttributes.Normal)
                                    End If

                                    'Kopieer ook createl hotspot naar CRE directory. Indien naam gelijk, dus hergebruik
                                    lsPocketLRSDestin = lsTargetFilename.Substring(0, lsTargetFilename.LastIndexOf("."))
                                    lsPocketLRSDestin = lsPocketLRSDestin & "_#CRE#_" & lsNameISD & ".hot"
                                    If System.IO.File.Exists(lsPocketLRSDestin) Then
                                        lsTargetFilename = GetField(strlines(liDrawings - 1), 1)
                                        ' The hotspot target is named like the drawing copy but
                                        ' with .HOT. For example, "plan.bmp" gives
                                        ' "Lift7_AAIDRAW_plan.HOT", so the hotspot and the drawing
                                        ' pair up by name.
                                        lsPocketLRSHot = lsPocketLRSSource & lsNameISD & "_AAIDRAW_"
                                        lsTargetFilename = lsTargetFilename.Substring(lsTargetFilename.LastIndexOf("\") + 1)
                                        lsPocketLRSHot = lsPocketLRSHot & lsTargetFilename.Substring(0, lsTargetFilename.LastIndexOf("."))
                                        lsPocketLRSHot = lsPocketLRSHot & ".HOT"
                                        If System.IO.File.Exists(lsPocketLRSHot) Then
                                            System.IO.File.SetAttributes(lsPocketLRSHot, IO.FileAttributes.Normal)
                                        End If
                                        System.IO.File.Copy(lsPocketLRSDestin, lsPocketLRSHot, True)
                                        System.IO.File.SetAttributes(lsPocketLRSHot, IO.FileAttributes.Normal)

                                        'Valideer en converteer SVG naar HOT
                                        'Hotspot kan ook een SVG tekst zijn van een oude hotspot formaat, 
                                        'Dit wordt geconverteerd naar een hot bestand van het nieuwe type 
                                        ValideerEnConverteerHotspot(lsPocketLRSHot)

                                        ' Runs only when the conversion reported a factor below 1,
                                        ' so that the hotspot coordinates follow the shrunken
                                        ' drawing.
                                        If liPercBestand < 1 And System.IO.File.Exists(lsPocketLRSHot) Then
                                            Dim readHot As New StreamReader(lsPocketLRSHot)
                                            Dim strHotlines As String() = Split(readHot.ReadToEnd, vbCrLf)
                                            readHot.Close()
                                            If strHotlines.Length > 0 Then
                                                '14 Size of canvas + Aantal elementen (zoals staanderhoek, rechte deel, etc.)
                                                '15-19: Staanderhoek
                                                '20-24: Rechte deel hoek
                                                Dim liAantElementen As Integer = 0
                                                ' The 14th line (index 13) holds the element count.
                                                ' If it cannot be converted, the count stays 0 and
                                                ' no scaling or rewrite happens.
                                                On Error Resume Next
                                                liAantElementen = strHotlines(13)
                                                On Error GoTo 0
                                                If liAantElementen > 0 Then
                                                    For liTels1 As Integer = 1 To liAantElementen
                                                        For liTels2 As Integer = 1 To 4
                                                            Dim lsValue As Double = -99999
                                                            On Error Resume Next
                                                            ' Element n keeps its four values at indices 5n+10 to
                                                            ' 5n+13. Example: factor 0.5, element 1, index 15
                                                            ' holding 300 becomes "150". A value that does not
                                                            ' parse is written back as -99999 times the factor,
                                                            ' rounded.
                                                            lsValue = CDbl(strHotlines(5 * liTels1 + 10 + (liTels2 - 1)))
                                                            On Error GoTo 0
                                                            strHotlines(5 * liTels1 + 10 + (liTels2 - 1)) = Math.Round(lsValue * liPercBestand, 0).ToString
                                                        Next
                                                    Next

                                                    'Schrijf weer weg
                                                    System.IO.File.Delete(lsPocketLRSHot)
                                                    ' The file was deleted just before, so
                                                    ' FileMode.Create writes it fresh with the system
                                                    ' default encoding.
                                                    Dim file As System.IO.FileStream = New System.IO.FileStream(lsPocketLRSHot, System.IO.FileMode.Create)
                                                    Dim writer As StreamWriter = New StreamWriter(file, System.Text.Encoding.Default)

                                                    ' Writes every piece except the last. That drops the
                                                    ' empty piece left by a trailing CR-LF; for example,
                                                    ' "a", "b", "" are written back as two lines.
                                                    For liRegels = 1 To strHotlines.Length - 1
                                                        writer.WriteLine(strHotlines(liRegels - 1))
                                                    Next

                                                    writer.Close()
                                                    file.Close()
                                                End If

                                            End If
                                        End If

                                    End If


                                    ' Set only for drawings that exist and were copied. A line
                                    ' whose path is missing leaves the flag unchanged.
                                    lsDownloadSchouwing = "1"
                                End If

                            Next
                        End If

                    End If

                End If


                ' Picks the order reference passed to IspAddIdDatabase. TUVPLAN uses the lift
                ' index as text, Credo uses the fourth field of the first line of the selected
                ' file, and database mode uses the selected list item itself.
                If gsModusDatabase = "1" Or gsModusCredo = "1" Then

                    If lsModus = "TUVPLAN" Then
                        lsOrderNr = liLiftIndex.ToString
                    Else
                        If gsModusCredo = "1" Then
                            lsOrderNr = ""
                            lsFullQuestion = ""
                            lsTargetFilename = VirtualList.Items(liGeselecteerd(lisearch - 1)).ToString
                            liResult = 0
                            On Error GoTo RaiseErr
                            ' Same error scheme as the .CRI read. On failure, lsOrderNr and
                            ' lsFullQuestion stay empty.
                            Dim reader As New StreamReader(lsTargetFilename)
                            Dim strlines As String() = Split(reader.ReadToEnd, vbCrLf)
                            reader.Close()
                            On Error GoTo 0

                            If liResult = 0 AndAlso strlines.Length > 1 Then
                                lsOrderNr = GetField(strlines(0), 4)
                                ' The third field is kept for the Credo ISD file written further
                                ' down, where its markers are rewritten.
                                lsFullQuestion = GetField(strlines(0), 3)
                            End If

                            ' In Credo mode any order number passed in is discarded, so only the
                            ' lift's own reference is registered.
                            lsOrdernummer = ""
                        Else
                            lsOrderNr = VirtualList.Items(liGeselecteerd(lisearch - 1))
                        End If
                    End If

                    'Add ID to database
                    Dim lsIdFound As String = "0"
                    ' The Boolean result is not acted on. Only lsIdFound is checked below.
                    If Not IspAddIdDatabase(lsDestin, lsOrderNr, lsNameBasis, lsFullBarcode, lsOrdernummer, lsIdFound, lsDownloadSchouwing) Then
                    End If
                    ' When Credo lifts are assigned with full definitions, a definition that does
                    ' not report an ID as found is removed again. The round is recorded as "AAI:"
                    ' plus the file name, and the function exits with False.
                    If gsModusCredo = "1" And chkAlleenDefinities.Checked = False Then 'Niet toewijzen / copieren van AAI definitie indien MCQ
                        If lsIdFound <> "1" Then
                            'Verwijder AAI definite
                            System.IO.File.Delete(lsDestin)
                            ' lsInspectierondeGeenronde is a "|"-delimited list that starts with
                            ' "|", for example "|AAI:Ronde1.ISP|Ronde2.ISP|". The case-insensitive
                            ' search keeps each entry from being added twice.
                            If InStr(lsInspectierondeGeenronde.ToLower, ("|AAI:" & lsNameBasis & ".ISP|").ToLower) = 0 Then
                                If lsInspectierondeGeenronde = "" Then
                                    lsInspectierondeGeenronde = lsInspectierondeGeenronde & "|"
                                End If
                                lsInspectierondeGeenronde = lsInspectierondeGeenronde & "AAI:" & lsNameBasis & ".ISP|"
                                ToLog("FOUT: Inspectiedefinitie is geen AAI inspectie:" & lsSource)
                            End If
                            System.Windows.Forms.Cursor.Current = Cursors.Default
                            Exit Function
                        End If
                    End If


                End If


                'Kopieer ook BARCODE waarde van de AAI definitie
                'Verwijder de AAI bij de barcode in het credo bestand ISD-bestand
                If System.IO.File.Exists(gsDirDataPocketLRS & lsNameBasis & "_barcode.txt") Then
                    ' The barcode list is copied under the lift name. Then every "|base|"
                    ' occurrence is renamed to "|lift|"; for example, "123|Ronde1|x" becomes
                    ' "123|Lift7|x".
                    System.IO.File.Copy(gsDirDataPocketLRS & lsNameBasis & "_barcode.txt", lsPocketLRSSource & lsNameISD & "_barcode.txt", True)
                    IO.File.SetAttributes(lsPocketLRSSource & lsNameISD & "_barcode.txt", IO.FileAttributes.Normal)

                    Dim fil3 As System.IO.FileStream = New System.IO.FileStream(lsPocketLRSSource & lsNameISD & "_barcode.txt", System.IO.FileMode.Open)
                    Dim reader As StreamReader = New StreamReader(fil3, System.Text.Encoding.Default)
                    Dim lines() As String
                    lines = Split(reader.ReadToEnd, vbCrLf)
                    reader.Close()
                    fil3.Close()

                    'Verwijder AAI
                    Dim lsSearchStr As String = "|" & lsNameBasis & "|"
                    Dim bGewijzigd As Boolean = False
                    Dim liRegels As Integer
                    If lines.Length > 0 Then
                        For liRegels = 1 To lines.Length
                            If lines(liRegels - 1).Trim.ToLower <> "" Then
                                If InStr(lines(liRegels - 1).Trim.ToLower, lsSearchStr.ToLower) > 0 Then
                                    lines(liRegels - 1) = Replace(lines(liRegels - 1), lsSearchStr, "|" & lsNameISD & "|")
                                    bGewijzigd = True
                                End If
                            End If
                        Next
                    End If

                    'Opslaan niew resultaat
                    If bGewijzigd Then
                        ' The file is rewritten only if a line changed. Each line is trimmed and
                        ' blank lines are dropped. Otherwise the plain copy stays as it was.
                        System.IO.File.Delete(lsPocketLRSSource & lsNameISD & "_barcode.txt")

                        If lines.Length > 0 Then
                            Dim fs As New FileStream(lsPocketLRSSource & lsNameISD & "_barcode.txt", FileMode.Create, FileAccess.Write)
                            Dim MySw = New StreamWriter(fs)
                            For liRegels = 1 To lines.Length
                                If lines(liRegels - 1).Trim.ToLower <> "" Then
                                    MySw.WriteLine(lines(liRegels - 1).Trim)
                                End If
                            Next
                            MySw.Close()
                        End If
                    End If
                End If

                'Kopieer ook Algemeen_BARCODE waarde van de AAI definitie
                'Verwijder de AAI bij de barcode in het credo bestand ISD-bestand
                If System.IO.File.Exists(gsDirDataPocketLRS & lsNameBasis & "_barcodeAlgemeen.txt") Then
                    ' Same copy and rename rule as the barcode list above, applied to the general
                    ' barcode list.
                    System.IO.File.Copy(gsDirDataPocketLRS & lsNameBasis & "_barcodeAlgemeen.txt", lsPocketLRSSource & lsNameISD & "_barcodeAlgemeen.txt", True)
                    IO.File.SetAttributes(lsPocketLRSSource & lsNameISD & "_barcodeAlgemeen.txt", IO.FileAttributes.Normal)

                    Dim fil3 As System.IO.FileStream = New System.IO.FileStream(lsPocketLRSSource & lsNameISD & "_barcodeAlgemeen.txt", System.IO.FileMode.Open)
                    Dim reader As StreamReader = New StreamReader(fil3, System.Text.Encoding.Default)
                    Dim lines() As String
                    lines = Split(reader.ReadToEnd, vbCrLf)
                    reader.Close()
                    fil3.Close()

                    'Verwijder basis naam
                    Dim lsSearchStr As String = "|" & lsNameBasis & "|"
                    Dim bGewijzigd As Boolean = False
                    Dim liRegels As Integer
                    If lines.Length > 0 Then
                        For liRegels = 1 To lines.Length
                            If lines(liRegels - 1).Trim.ToLower <> "" Then
                                If InStr(lines(liRegels - 1).Trim.ToLower, lsSearchStr.ToLower) > 0 Then
                                    lines(liRegels - 1) = Replace(lines(liRegels - 1), lsSearchStr, "|" & lsNameISD & "|")
                                    bGewijzigd = True
                                End If
                            End If
                        Next
                    End If

                    'Opslaan niew resultaat
                    If bGewijzigd Then
                        System.IO.File.Delete(lsPocketLRSSource & lsNameISD & "_barcodeAlgemeen.txt")

                        If lines.Length > 0 Then
                            Dim fs As New FileStream(lsPocketLRSSource & lsNameISD & "_barcodeAlgemeen.txt", FileMode.Create, FileAccess.Write)
                            Dim MySw = New StreamWriter(fs)
                            For liRegels = 1 To lines.Length
                                If lines(liRegels - 1).Trim.ToLower <> "" Then
                                    MySw.WriteLine(lines(liRegels - 1).Trim)
                                End If
                            Next
                            MySw.Close()
                        End If
                    End If
                End If

                ' In database mode the ISD file is rebuilt from scratch. Each gsOpmaakArray entry
                ' gives a block of three lines: a label, a value and "#####".
                If gsModusDatabase = "1" Then
                    'Nieuwe(s) ISD bestand(en) aanmaken met database info
                    If System.IO.File.Exists(lsInspNameSource) Then
                        System.IO.File.Delete(lsInspNameSource)
                    End If
                    ' fs comes from outside this method. It is opened here for writing and closed
                    ' after the loop. The Credo branch below reuses it in the same way.
                    OpenFileStream(fs, lsInspNameSource, StreamMode.Write, Priority.NoTimeout)
                    Dim MySw As New StreamWriter(fs)
                    For liSearch3 As Integer = 0 To UBound(gsOpmaakArray)
                        ' Splits each entry at its first space. For example, "01 Adres" gives
                        ' label "01" and field "Adres". The field is looked up for the current
                        ' lift, and the label is written before its value.
                        Dim lsOpmaakField As String = Strings.Right(gsOpmaakArray(liSearch3), gsOpmaakArray(liSearch3).Length - gsOpmaakArray(liSearch3).IndexOf(" ") - 1)
                        If lsModus = "TUVPLAN" Then
                            lsNameFile = DbGetInfo("TUVPLAN", liLiftIndex, lsOpmaakField, OutputOption.ForISD, lsInspectieRonde)
                        Else
                            lsNameFile = DbGetInfo("", liGeselecteerd(lisearch - 1), lsOpmaakField, OutputOption.ForISD, "")
                        End If

                        MySw.WriteLine(Strings.Left(gsOpmaakArray(liSearch3), gsOpmaakArray(liSearch3).IndexOf(" ")))
                        MySw.WriteLine(lsNameFile)
                        MySw.WriteLine("#####")
                    Next
                    MySw.Close()
                    fs.Close()
                Else
                    If gsModusCredo = "1" Then
                        ' Credo lifts get an ISD file only when gsCredoMakeISD is "1". It holds
                        ' the configured number, the question text and "#####".
                        If gsCredoMakeISD = "1" Then
                            If System.IO.File.Exists(lsInspNameSource) Then
                                System.IO.File.Delete(lsInspNameSource)
                            End If
                            OpenFileStream(fs, lsInspNameSource, StreamMode.Write, Priority.NoTimeout)
                            Dim MySw As New StreamWriter(fs)
                            MySw.WriteLine(gsCredoMakeISDNr)
                            ' "[CRLF]" becomes "##" and "[TAB]" becomes a space, which keeps the
                            ' text on one line. ".." is replaced in a single pass, so "a...b"
                            ' becomes "a..b".
                            lsFullQuestion = lsFullQuestion.Replace("[CRLF]", "##")
                            lsFullQuestion = lsFullQuestion.Replace("[TAB]", " ")
                            lsFullQuestion = lsFullQuestion.Replace("..", ".")
                            MySw.WriteLine(lsFullQuestion)
                            MySw.WriteLine("#####")
                            MySw.Close()
                            fs.Close()
                        End If
                    End If
                End If


                'Kopieer ook ID informatie
                If System.IO.File.Exists(gsDirDataPocketLRS & lsNameBasis & "_idinfo.txt") Then
                    ' Optional companion files are copied only when present, each renamed from the
                    ' base name to the lift name.
                    System.IO.File.Copy(gsDirDataPocketLRS & lsNameBasis & "_idinfo.txt", lsPocketLRSSource & lsNameISD & "_idinfo.txt", True)
                    IO.File.SetAttributes(lsPocketLRSSource & lsNameISD & "_idinfo.txt", IO.FileAttributes.Normal)
                End If


                'Kopieer evt. _MeerkeuzeDB.sdf
                If System.IO.File.Exists(gsDirDataPocketLRS & lsNameBasis & "_MeerkeuzeDB.sdf") Then
                    System.IO.File.Copy(gsDirDataPocketLRS & lsNameBasis & "_MeerkeuzeDB.sdf", lsPocketLRSSource & lsNameISD & "_MeerkeuzeDB.sdf", True)
                    IO.File.SetAttributes(lsPocketLRSSource & lsNameISD & "_MeerkeuzeDB.sdf", IO.FileAttributes.Normal)
                End If

                'Kopieer evt. _MeerkeuzeDB.mdb
                If System.IO.File.Exists(gsDirDataPocketLRS & lsNameBasis & "_MeerkeuzeDB.mdb") Then
                    System.IO.File.Copy(gsDirDataPocketLRS & lsNameBasis & "_MeerkeuzeDB.mdb", lsPocketLRSSource & lsNameISD & "_MeerkeuzeDB.mdb", True)
                    IO.File.SetAttributes(lsPocketLRSSource & lsNameISD & "_MeerkeuzeDB.mdb", IO.FileAttributes.Normal)
                End If

                'Kopieer evt. _MeerkeuzeDB.dbc
                If System.IO.File.Exists(gsDirDataPocketLRS & lsNameBasis & "_MeerkeuzeDB.dbc") Then
                    System.IO.File.Copy(gsDirDataPocketLRS & lsNameBasis & "_MeerkeuzeDB.dbc", lsPocketLRSSource & lsNameISD & "_MeerkeuzeDB.dbc", True)
                    IO.File.SetAttributes(lsPocketLRSSource & lsNameISD & "_MeerkeuzeDB.dbc", IO.FileAttributes.Normal)
                End If

                ' Database and Credo modes build the history values through
                ' MaakHistorischeWaarden, and its result is not acted on. Other modes copy an
                ' existing .ISH file directly.
                If gsModusDatabase = "1" Then
                    'Kopieer meerdere bestanden naar de locatie voor PocketLRS
                    If MaakHistorischeWaarden(lsOrderNr, lsNameBasis, lsPocketLRSSource, lsNameISD, lsFullBarcode) Then

                    End If
                Else
                    If gsModusCredo = "1" Then
                        'Kopieer meerdere bestanden naar de Personal Datadrive inspectie map.
                        If MaakHistorischeWaarden(lsOrderNr, lsNameBasis, lsPocketLRSSource, lsNameISD, lsFullBarcode) Then

                        End If
                    Else
                        If System.IO.File.Exists(gsDirDataPocketLRS & lsNameBasis & ".ISH") Then
                            ToLog("gsDirDataPocketLRS & lsFileNoExtBasis & .ISH=" & gsDirDataPocketLRS & lsNameBasis & ".ISH")
                            ToLog("lsMapToCopy & lsFileNoExt & .ISH=" & lsPocketLRSSource & lsNameISD & ".ISH")
                            System.IO.File.Copy(gsDirDataPocketLRS & lsNameBasis & ".ISH", lsPocketLRSSource & lsNameISD & ".ISH", True)
                            IO.File.SetAttributes(lsPocketLRSSource & lsNameISD & ".ISH", IO.FileAttributes.Normal)
                        End If
                    End If
                End If


                'Kopieer externe achtergrond / hotspot informatie
                If System.IO.File.Exists(gsDirDataPocketLRS & lsNameBasis & ".hot") Then
                    Dim file As System.IO.FileStream
                    Dim reader As StreamReader
                    Dim lines() As String

                    ' The background hotspot file is read in full. Its second line (index 1) names
                    ' the background file, relative to gsDirDataPocketLRS.
                    file = New System.IO.FileStream(gsDirDataPocketLRS & lsNameBasis & ".hot", System.IO.FileMode.Open)
                    reader = New StreamReader(file, System.Text.Encoding.Default)
                    lines = Split(reader.ReadToEnd, vbCrLf)
                    reader.Close()
                    file.Close()

                    'Kopieer _[123].svg naar PocketLRS vergaderdirectory en staat in regel 2 van hotspot file.
                    '01|;|02|;|20|;|21|;../PockerLower_001.svg[TAB]....[TAB]....[TAB]PocketLRS[TAB]....[TAB]....[CRLF]

                    If System.IO.File.Exists(gsDirDataPocketLRS & lines(1)) Then
                        ' The background file is renamed to the lift name but keeps its own
                        ' extension, dot included. For example, "achtergrond.svg" becomes
                        ' "Lift7.svg".
                        System.IO.File.Copy(gsDirDataPocketLRS & lines(1), lsPocketLRSSource & lsNameISD & Mid(lines(1), InStrRev(lines(1), ".")), True)
                        IO.File.SetAttributes(lsPocketLRSSource & lsNameISD & Mid(lines(1), InStrRev(lines(1), ".")), IO.FileAttributes.Normal)

                        ' Database mode rewrites the second and third lines to point at the
                        ' renamed background and the lift name, then writes the copy. Other modes
                        ' copy the hotspot unchanged. Both versions are validated afterwards.
                        If gsModusDatabase = "1" Then
                            'Replace by file name ISD
                            lines(1) = lsNameISD & Mid(lines(1), InStrRev(lines(1), "."))
                            lines(2) = lsNameISD

                            Dim file2 As System.IO.FileStream = New System.IO.FileStream(lsPocketLRSSource & lsNameISD & ".hot", System.IO.FileMode.Create, System.IO.FileAccess.Write)
                            Dim writer As StreamWriter = New StreamWriter(file2)

                            Dim liRegels As Integer
                            For liRegels = 0 To lines.Length - 1
                                writer.WriteLine(lines(liRegels))
                            Next
                            writer.Close()
                            file2.Close()
                        Else
                            System.IO.File.Copy(gsDirDataPocketLRS & lsNameBasis & ".hot", lsPocketLRSSource & lsNameISD & ".hot", True)
                            IO.File.SetAttributes(lsPocketLRSSource & lsNameISD & ".hot", IO.FileAttributes.Normal)
                        End If

                        ValideerEnConverteerHotspot(lsPocketLRSSource & lsNameISD & ".hot")
                    Else
                        ' A missing background file is only logged, and the pass continues without
                        ' a hotspot copy.
                        ToLog("Hotspot bestand achtergrond is niet beschikbaar: " & gsDirDataPocketLRS & lsNameBasis & ".hot")
                    End If
                End If

                'Copieer STR bestanden
                If System.IO.File.Exists(gsDirDataPocketLRS & lsNameBasis & ".STR") Then
                    ToLog("gsDirDataPocketLRS & lsFileNoExtBasis & .STR=" & gsDirDataPocketLRS & lsNameBasis & ".STR")
                    ToLog("lsMapToCopy & lsFileNoExt & .STR=" & lsPocketLRSSource & lsNameISD & ".STR")
                    ' The main .STR file is renamed to the lift name.
                    System.IO.File.Copy(gsDirDataPocketLRS & lsNameBasis & ".STR", lsPocketLRSSource & lsNameISD & ".STR", True)
                    IO.File.SetAttributes(lsPocketLRSSource & lsNameISD & ".STR", IO.FileAttributes.Normal)

                    'Copieer ook _STRFILES
                    Dim directory As DirectoryInfo = New DirectoryInfo(gsDirDataPocketLRS)
                    ' Files matching "base_STRFILES_*.*" are copied under their own names, so they
                    ' keep the base name rather than the lift name.
                    Dim strFiles As FileInfo() = directory.GetFiles(lsNameBasis & "_STRFILES_*.*")
                    If strFiles.Length > 0 Then
                        For Each fi As FileInfo In strFiles
                            System.IO.File.Copy(fi.FullName, lsPocketLRSSource & fi.Name, True)
                        Next
                    End If
                End If

                'Copieer SPI bestanden
                If System.IO.File.Exists(gsDirDataPocketLRS & lsNameBasis & ".SPI") Then
                    ToLog("gsDirDataPocketLRS & lsFileNoExtBasis & .SPI=" & gsDirDataPocketLRS & lsNameBasis & ".SPI")
                    ToLog("lsMapToCopy & lsFileNoExt & .SPI=" & lsPocketLRSSource & lsNameISD & ".SPI")
                    ' The .SPI file and its "_SPIFILES_" files follow the same rule as the STR
                    ' files.
                    System.IO.File.Copy(gsDirDataPocketLRS & lsNameBasis & ".SPI", lsPocketLRSSource & lsNameISD & ".SPI", True)
                    IO.File.SetAttributes(lsPocketLRSSource & lsNameISD & ".SPI", IO.FileAttributes.Normal)

                    'Copieer ook _SPIFILES
                    Dim directory As DirectoryInfo = New DirectoryInfo(gsDirDataPocketLRS)
                    Dim spiFiles As FileInfo() = directory.GetFiles(lsNameBasis & "_SPIFILES_*.*")
                    If spiFiles.Length > 0 Then
                        For Each fi As FileInfo In spiFiles
                            System.IO.File.Copy(fi.FullName, lsPocketLRSSource & fi.Name, True)
                        Next
                    End If
                End If

                'Copieer XLSX bestanden
                If System.IO.File.Exists(gsDirDataPocketLRS & lsNameBasis & ".XLSX") Then
                    ToLog("gsDirDataPocketLRS & lsFileNoExtBasis & .XLSX=" & gsDirDataPocketLRS & lsNameBasis & ".XLSX")
                    ToLog("lsMapToCopy & lsFileNoExt & .XLSX=" & lsPocketLRSSource & lsNameISD & ".XLSX")
                    System.IO.File.Copy(gsDirDataPocketLRS & lsNameBasis & ".XLSX", lsPocketLRSSource & lsNameISD & ".XLSX", True)
                    IO.File.SetAttributes(lsPocketLRSSource & lsNameISD & ".XLSX", IO.FileAttributes.Normal)
                End If

                'Copieer *.*.pdf (DOC_) bestanden
                Dim DirInfo As New DirectoryInfo(gsDirDataPocketLRS)
                ' Files with the DOC_, REPORT_ and REQUEST_ prefixes keep their original names in
                ' the target folder. Targets are overwritten without clearing their attributes
                ' first.
                Dim files3 As FileInfo() = DirInfo.GetFiles(lsNameBasis & "_DOC_*.*")
                If files3.Length > 0 Then
                    For Each file As FileInfo In files3
                        System.IO.File.Copy(file.FullName, lsPocketLRSSource & file.Name, True)
                    Next
                End If

                'Copieer *.*.pdf (REPORT_) bestanden
                files3 = DirInfo.GetFiles(lsNameBasis & "_REPORT_*.*")
                If files3.Length > 0 Then
                    For Each file As FileInfo In files3
                        System.IO.File.Copy(file.FullName, lsPocketLRSSource & file.Name, True)
                    Next
                End If

                'Copieer *.*.pdf (REQUEST_) bestanden
                files3 = DirInfo.GetFiles(lsNameBasis & "_REQUEST_*.*")
                If files3.Length > 0 Then
                    For Each file As FileInfo In files3
                        System.IO.File.Copy(file.FullName, lsPocketLRSSource & file.Name, True)
                    Next
                End If

                ' The history entry goes on the inspector's own tab, at the index stored in the
                ' inspector info.
                Dim liTab As Integer = gsInspectorInfo(liInspecteur).Tab
                Dim tp As New TabPage
                tp = TabControl1.TabPages(liTab)

                Dim dtDate As Date = Date.Now()
                ' The entry reads: timestamp as day-month-year hour:minute:second, then " (Pocket
                ' LRS): ", the lift name, and the lift name with ".isp" in brackets.
                Dim sHistory As String = dtDate.ToString("dd-MM-yyyy HH:mm:ss") & " (Pocket LRS): " & lsNameISD & " (" & lsNameISD & ".isp)"

                ' The list view is reached through a fixed control path: the tab's first child,
                ' its "SplitContainer1", then the first child three times. Any change to that
                ' layout breaks this lookup.
                Dim lvHistory As ListView = tp.Controls(0).Controls("SplitContainer1").Controls(0).Controls(0).Controls(0)
                lvHistory.Items.Add(sHistory)
                lvHistory.Refresh()
                resultsActionsDone = True
                ' Only the first item with identical text is coloured. An older entry with the
                ' same second-level timestamp would be coloured instead of the new one.
                For posnew = 1 To lvHistory.Items.Count
                    If lvHistory.Items(posnew - 1).Text = sHistory Then
                        lvHistory.Items(posnew - 1).ForeColor = gcKleurenHistory(1)
                        Exit For
                    End If
                Next
            Else
                ' Reached when the round's .ISP file is missing. The round is recorded once in the
                ' "|"-delimited list, logged, and the function exits with False without saving
                ' history.
                If InStr(lsInspectierondeGeenronde.ToLower, ("|" & lsNameBasis & ".ISP|").ToLower) = 0 Then
                    If lsInspectierondeGeenronde = "" Then
                        lsInspectierondeGeenronde = lsInspectierondeGeenronde & "|"
                    End If
                    lsInspectierondeGeenronde = lsInspectierondeGeenronde & lsNameBasis & ".ISP|"
                    ToLog("FOUT: Inspectiedefinitie niet bekend:" & lsSource)
                End If
                Exit Function
            End If


        Next

        ' TUVPLAN skips all list updates. Otherwise the history is saved and reloaded only if at
        ' least one pass completed.
        If lsModus <> "TUVPLAN" Then
            If resultsActionsDone Then
                'Opslaan updates
                SaveHistory(liInspecteur)

                'Opnieuw inladen
                LoadHistory(liInspecteur)
            End If


            ' With multi-select, the node highlight is reset by hand: the background is restored,
            ' and white text returns to the list's default colour.
            If gsInspecteursLijstMultiSelect = "1" Then
                For i = 1 To ListViewInspecteurs.Nodes.Count
                    ListViewInspecteurs.Nodes(i - 1).BackColor = ListViewInspecteurs.BackColor
                    If ListViewInspecteurs.Nodes(i - 1).ForeColor = System.Drawing.Color.White Then
                        ListViewInspecteurs.Nodes(i - 1).ForeColor = ListViewInspecteurs.ForeColor
                    End If
                Next
            Else
                ' With single select, the selection handler is run directly with Nothing as its
                ' event argument. The lift selection is cleared in database and Credo modes.
                ListViewInspecteurs_BeforeSelect(sender, Nothing)
                If gsModusDatabase = "1" Or gsModusCredo = "1" Then
                    ListBoxLiften.SelectedIndex = -1
                End If
            End If

            SelectedNodePocketLRS = Nothing

            ListViewInspecteurs.SelectedNode = Nothing
            ListBoxInspectieronden.SelectedIndex = -1

        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default

        ' Reached only when every pass finished. Exit Function is needed so control does not fall
        ' into the error handler below.
        ToewijzenPocketLRS = True
        Exit Function

RaiseErr:
        ' Reached only through the On Error GoTo RaiseErr blocks. After the message, Resume Next
        ' continues with the statement after the failing one, and liResult = 1 makes the file
        ' contents be skipped.
        liResult = 1
        MsgBox(Err.Description)
        Resume Next
    End Function

#End Region

End Class
