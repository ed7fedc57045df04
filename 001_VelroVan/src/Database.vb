' Connects the application to Access databases through OleDb, then fills, queries and formats the
' main menu's item list from them. dbSetConnection must run first: it copies the working database
' over a server copy and sets the connection string of the shared oConnection.
' DbGetFirstColumnName, LoadDbItems and DbGetInfo each lock that connection, open it through
' dbOpenConnection and close it again. LoadDbItems or LoadCredoItems put display text in
' frmHoofdmenu.ListBoxLiften and a hidden value at the same index in VirtualList; DbGetInfo turns
' such an index back into a record and formats it from a bracketed template. DbGetMachineInfo and
' CheckMachineBarcode read a separate database named in VelroVan.ini over their own connection.
Imports System.IO
Imports System.Threading
Imports System.Data.OleDb
Imports System.Data.Common
Imports MySql.Data.MySqlClient

Module Database
    ''' <summary>
    ''' Holds the hidden value behind the entry at the same index of frmHoofdmenu.ListBoxLiften: the
    ''' key column value after LoadDbItems, the full file path after LoadCredoItems. Both lists are
    ''' cleared and filled together, so DbGetInfo can use a display index to find the record.
    ''' </summary>
    Public VirtualList As New ListBox

    ''' <summary>
    ''' Selects how DbGetInfo renders a record; every option also replaces accented letters with
    ''' plain ones.
    ''' </summary>
    Public Enum OutputOption
        ''' <summary>
        ''' Template text and field values are joined in order, with [CRLF] turned into a line break
        ''' before the template is parsed.
        ''' </summary>
        ForISD
        ''' <summary>
        ''' Gives one "Column: value" line per bracketed field; the template's static text is
        ''' dropped.
        ''' </summary>
        ForMsgBox
        ''' <summary>
        ''' Matches neither rendering branch in DbGetInfo, so when the template names fields the
        ''' result is empty text after the character clean-up.
        ''' </summary>
        ForIDDatabase
        ''' <summary>
        ''' Rendered like ForISD but without the [CRLF] replacement, then stripped of characters
        ''' that Windows file names cannot contain, plus apostrophes and '#'.
        ''' </summary>
        ForFileName
    End Enum
    ''' <summary>
    ''' Prepares the shared connection without opening it. When gsDBCopy is not "0", the working
    ''' database gsDBSourceWerk is first copied over the server copy, and the previous server copy
    ''' is kept as a backup with "X" appended to its name so that a failed copy can be rolled back.
    ''' </summary>
    Public Sub dbSetConnection(ByVal Source As String)
        ToLog("Start dbSetConnection Source=" & Source)
        ' Only the existence of Source is checked; the file actually copied is gsDBSourceWerk.
        If Not File.Exists(Source) Then Exit Sub
        ToLog("dbSetConnection gsDBSource=" & gsDBSourceWerk)

        ' A configured alternative folder overrides the working database's folder for the server
        ' copy; the two parts are combined through ProperPath.
        If gsDBAlternatiefVelroVanMDB <> "" Then
            gsDBSource = ProperPath(gsDBAlternatiefVelroVanMDB) & "RALVORIA Server.mdb"
        Else
            ' The server copy goes in the working database's folder. "C:\Data\Liften.mdb" gives
            ' "C:\Data\RALVORIA Server.mdb".
            gsDBSource = Mid(gsDBSourceWerk.Trim, 1, InStrRev(gsDBSourceWerk.Trim, IO.Path.DirectorySeparatorChar)) & "RALVORIA Server.mdb"
        End If
        ToLog("dbSetConnection gsDBSource=" & gsDBSource)
        If gsDBCopy <> "0" Then
            'kopie file naar originele naam als .mdbX
            Try
                ' Errors in the backup step are ignored, for example when no server copy exists
                ' yet; in that case there is simply no backup to restore later.
                If File.Exists(gsDBSource & "X") Then File.Delete(gsDBSource & "X")
                File.Copy(gsDBSource, gsDBSource & "X")
            Catch ex As Exception

            End Try
            Try
                ' Overwrites the server copy; DoEvents lets the window repaint after a possibly
                ' long copy.
                File.Copy(gsDBSourceWerk.Trim, gsDBSource, True)
                Application.DoEvents()
            Catch ex As Exception
                ToLog("ERROR! dbSetConnection Error bij kopieren! Err=" & ex.Message)
                'toch weer terugzetten als de files niet gelijk zijn
                If File.Exists(gsDBSource & "X") Then
                    ToLog("Exists=" & gsDBSource & "X")
                    Try
                        ' The partly written copy is removed first, because File.Copy without
                        ' overwrite fails on an existing target.
                        If File.Exists(gsDBSource) Then
                            File.Delete(gsDBSource)
                        End If
                    Catch
                        ToLog("Error verwijderen origineel=" & gsDBSource)
                    End Try
                    Try
                        If File.Exists(gsDBSource & "X") Then
                            File.Copy(gsDBSource & "X", gsDBSource)
                        End If
                    Catch
                        ToLog("Error terugzetten kopie")
                    End Try
                    ToLog("Vervolg")
                End If
            End Try
            ToLog("dbSetConnection Kopie gereed")
        End If

        ToLog("dbSetConnection Open connectie")
        ' gsAccessConnection "1" selects the ACE 12.0 OleDb provider and any other value uses Jet
        ' 4.0. Only the string is set here; opening happens in dbOpenConnection before each query.
        If gsAccessConnection = "1" Then
            oConnection.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;User ID=Admin;Data Source=" & gsDBSource
        Else
            oConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;User ID=Admin;Data Source=" & gsDBSource
        End If
        ToLog("dbSetConnection Open connectie gereed")
    End Sub
    ''' <summary>
    ''' Opens the shared oConnection and retries until it succeeds, with no limit on attempts. Until
    ''' more than five seconds have passed it retries without pause; after that it shows a waiting
    ''' message once on the main menu, and on the splash screen when that is visible. Callers hold
    ''' SyncLock oConnection around this call.
    ''' </summary>
    Public Sub dbOpenConnection()
        Dim lbOpen As Boolean = False
        Dim lbShortOpenDelay As Boolean = False
        Dim ldOpenTime As DateTime = Now
        While Not lbOpen
            If Not lbShortOpenDelay And DateTime.Now.Subtract(ldOpenTime).Seconds > 5 Then
                lbShortOpenDelay = True
                frmHoofdmenu.StatusText(TEKST(50) & " " & gsDBSource, False, True)
                If frmSplash.Visible Then frmSplash.StatusText(TEKST(50) & " " & gsDBSource)
            End If
            Try
                oConnection.Open()
                lbOpen = True
            Catch ex As Exception
                ToLog("dbOpenConnection FOUT=" & ex.Message)
            End Try
            ' In waiting mode each attempt, including the one that succeeds, is followed by ten
            ' half-second sleeps with DoEvents so the window stays responsive.
            If lbShortOpenDelay Then
                For liInd As Integer = 1 To 10
                    Thread.Sleep(500)
                    Application.DoEvents()
                Next
            End If
        End While
        ' The closing status message appears only when the waiting message was shown.
        If lbShortOpenDelay Then frmHoofdmenu.StatusText(TEKST(51) & " " & gsDBSource & " " & TEKST(52), False, True)
    End Sub
    ''' <summary>
    ''' Returns the name of the first column of table gsDbTabel, which the module treats as the
    ''' record key: LoadDbItems selects it first and DbGetInfo filters on it. It returns an empty
    ''' string when the server copy is missing or the read fails, and callers stop on that empty
    ''' result.
    ''' </summary>
    Public Function DbGetFirstColumnName() As String
        Dim lsFirstColumnName As String = ""
        If Not System.IO.File.Exists(gsDBSource) Then Return lsFirstColumnName
        ' TOP 1 keeps the read small; only the column names of the result are used.
        Dim lsAccessQuery As String = "SELECT TOP 1 * FROM "
        lsAccessQuery &= gsDbTabel
        Dim oCmd As OleDbCommand
        Dim oDS As DataSet
        Dim oAdapt As OleDbDataAdapter
        oCmd = New OleDbCommand(lsAccessQuery)
        oDS = New DataSet
        oAdapt = New OleDbDataAdapter
        ' The lock serializes opening, reading and closing of the shared connection, because each
        ' query closes it when done.
        SyncLock oConnection
            dbOpenConnection()
            oCmd.CommandType = CommandType.Text
            oCmd.Connection = oConnection     'geef een connectie
            oAdapt.SelectCommand = oCmd   'select adapter 


            Dim MyBuilder As New OleDbCommandBuilder(oAdapt)
            Try
                oAdapt.Fill(oDS)    'data adapter laad in data set
            Catch ex As Exception
                frmHoofdmenu.StatusText(TEKST(81), False, True)
                ToLog("Test DbGetFirstColumnName: database leesfout:" & ex.Message)
                GoTo lblEnd
            End Try
            ' Reached only after a successful Fill; on failure the GoTo skips this line and the
            ' name stays empty.
            lsFirstColumnName = oDS.Tables(0).Columns(0).ColumnName
lblEnd:

            ' Clean-up shared by success and failure; closing here is why every query opens the
            ' connection again.
            oDS.Dispose()
            oConnection.Close()
            oCmd.Dispose()
            oAdapt.Dispose()
        End SyncLock
        Return lsFirstColumnName
    End Function
    ''' <summary>
    ''' Fills the main menu list from gsDbTabel using the display template gsDbOpmaak, where each
    ''' [Name] is a column and the text around it is copied as is. Slot 0 of the parsed arrays is
    ''' reserved for the key column, so template parts start at index 1 and liCnt ends as the number
    ''' of selected columns.
    ''' </summary>
    Public Sub LoadDbItems()
        ToLog("LoadDBItems Start")
        ' The first-column lookup opens and closes the connection on its own before the list query
        ' opens it again; an empty name ends the load and leaves the list unchanged.
        Dim lsFirstColumnName As String = DbGetFirstColumnName()
        ToLog("LoadDBItems FirstColumnName=" & lsFirstColumnName)
        If lsFirstColumnName = "" Then
            Exit Sub
        End If
        ToLog("LoadDBItems gsDBSource=" & gsDBSource)
        If Not File.Exists(gsDBSource) Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        Dim lsStaticText(1) As String
        Dim lsFieldColumnName(1) As String
        ' liCnt starts at 1 because slot 0 already holds the key column.
        Dim liCnt As Integer = 1
        Dim lsPreText As String = gsDbOpmaak
        lsStaticText(0) = ""
        lsFieldColumnName(0) = lsFirstColumnName
        ToLog("LoadDBItems bewerk opmaak voor tonen in lijst")
        ' Splits the template into static text and field names. Example: "Lift [Nr] - [Adres]"
        ' gives static(1)="Lift ", field(1)="Nr", static(2)=" - ", field(2)="Adres" and liCnt=3.
        ' Text after the last field lands in static(liCnt) without raising liCnt, so the arrays
        ' can end one slot beyond liCnt - 1.
        Do
            ReDim Preserve lsStaticText(liCnt)
            ReDim Preserve lsFieldColumnName(liCnt)
            If Not lsPreText.IndexOf("[") = -1 Then
                If Not lsPreText.IndexOf("[") = 0 Then
                    lsStaticText(liCnt) = Microsoft.VisualBasic.Left(lsPreText, lsPreText.IndexOf("["))
                Else
                    lsStaticText(liCnt) = ""
                End If
                ' From here the text starts at '[', so liTo is the field name's length: for "[Nr]
                ' - x", ']' is at 3, liTo=2, the name is "Nr" and the rest starts at index 4.
                lsPreText = lsPreText.Substring(lsPreText.IndexOf("["))
                If Not lsPreText.IndexOf("]") = -1 Then
                    Dim liTo As Integer = lsPreText.IndexOf("]") - 1
                    lsFieldColumnName(liCnt) = lsPreText.Substring(1, liTo)
                    lsPreText = lsPreText.Substring(liTo + 2)
                Else
                    ' An unclosed '[' turns the text after it into static text and ends parsing;
                    ' the field slot for this index stays unset.
                    lsStaticText(liCnt) = Microsoft.VisualBasic.Right(lsPreText, lsPreText.Length - 1)
                    lsPreText = ""
                End If
                liCnt += 1
            Else
                lsStaticText(liCnt) = lsPreText
                lsPreText = ""
            End If
        Loop Until lsPreText = ""

        ToLog("LoadDBItems liCnt=" & liCnt)
        If liCnt = 0 Then
            Exit Sub
        End If

        ToLog("LoadDBItems bouw Query op adh van opmaak")
        ' Builds "SELECT key, field1, ... FROM table"; the trailing ", " is cut off after the
        ' loop. For the example above this gives "SELECT <key>, Nr, Adres FROM ...".
        Dim lsAccessQuery As String = "SELECT "
        For liCnt2 As Integer = 0 To liCnt - 1
            lsAccessQuery &= lsFieldColumnName(liCnt2) & ", "
        Next
        lsAccessQuery = Microsoft.VisualBasic.Left(lsAccessQuery, lsAccessQuery.Length - 2)
        lsAccessQuery &= " FROM "

        lsAccessQuery &= gsDbTabel
        ' The list is sorted on the first field named in the format, or on the key column when the
        ' format names no field.
        lsAccessQuery &= " ORDER BY " & lsFieldColumnName(If(liCnt > 1, 1, 0)) & " ASC"

        ToLog("LoadDBItems voer Query uit=" & lsAccessQuery)

        Dim oCmd As OleDbCommand
        Dim oDS As DataSet
        Dim oAdapt As OleDbDataAdapter

        oCmd = New OleDbCommand(lsAccessQuery)
        oDS = New DataSet
        oAdapt = New OleDbDataAdapter
        ToLog("LoadDBItems Open de database met liftinformatie")
        SyncLock oConnection
            dbOpenConnection()
            ToLog("LoadDBItems geopend, instellen")
            oCmd.CommandType = CommandType.Text
            oCmd.Connection = oConnection     'geef een connectie
            oAdapt.SelectCommand = oCmd   'select adapter 
            Dim MyBuilder As New OleDbCommandBuilder(oAdapt)
            Try
                ToLog("LoadDBItems Vul de database dataset")
                oAdapt.Fill(oDS)    'data adapter laad in data set
            Catch ex As Exception
                frmHoofdmenu.StatusText(TEKST(81), False, True)
                ToLog("Test LoadDbItems: database leesfout:" & ex.Message)
                GoTo lblEnd
            End Try
            ToLog("LoadDBItems Gelukt! Vervolgen")
            ' An empty result only shows a status message and leaves the current list contents
            ' unchanged.
            If oDS.Tables.Count = 0 Then
                frmHoofdmenu.StatusText(TEKST(83), False, True)
                ToLog("LoadDBItems Afbreken: aantal kolommen is 0")
            Else
                If oDS.Tables(0).Rows.Count = 0 Then
                    frmHoofdmenu.StatusText(TEKST(83), False, True)
                    ToLog("LoadDBItems Afbreken: aantal regels in gebruikte tabel is 0")
                Else
                    ' Both lists are cleared together so that their indexes stay aligned.
                    frmHoofdmenu.ListBoxLiften.Items.Clear()
                    VirtualList.Items.Clear()
                    ToLog("LoadDBItems Vul de lijst met de objecten: aantal regels=" & oDS.Tables(0).Rows.Count.ToString)

                    For liCnt2 As Integer = 0 To oDS.Tables(0).Rows.Count - 1
                        ' Rows with a null key are skipped in both lists, which keeps VirtualList
                        ' and ListBoxLiften aligned.
                        If Not IsDBNull(oDS.Tables(0).Rows(liCnt2).Item(0)) Then
                            VirtualList.Items.Add(oDS.Tables(0).Rows(liCnt2).Item(0))
                            Dim lsStaticTextQueryItem As String = ""
                            ' Result column liCnt3 matches template slot liCnt3, since the key is
                            ' column 0. For the example template and a row (7, "12", "Main St")
                            ' the entry reads "Lift 12 - Main St".
                            For liCnt3 As Integer = 1 To liCnt - 1
                                lsStaticTextQueryItem += lsStaticText(liCnt3)
                                If Not IsDBNull(oDS.Tables(0).Rows(liCnt2).Item(liCnt3)) Then
                                    lsStaticTextQueryItem &= oDS.Tables(0).Rows(liCnt2).Item(liCnt3)
                                End If
                            Next
                            ' Trailing template text exists only when the arrays reached one slot
                            ' beyond the last field: for "[Nr] end", liCnt=2, UBound=2 and " end"
                            ' is appended. A template without fields shows its whole text in every
                            ' entry.
                            If UBound(lsStaticText, 1) = liCnt Then
                                lsStaticTextQueryItem &= lsStaticText(liCnt)
                            End If
                            frmHoofdmenu.ListBoxLiften.Items.Add(lsStaticTextQueryItem)
                        Else
                            ToLog("LoadDBItems LEGE REGEL")
                        End If
                    Next
                    ToLog("LoadDBItems afronden")
                End If
            End If

lblEnd:

            oDS.Dispose()
            oConnection.Close()
            oCmd.Dispose()
            oAdapt.Dispose()
        End SyncLock
        ToLog("LoadDBItems Eind")
        Cursor.Current = Cursors.Default
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Fills the main menu list from the *.CRE files in gsDirCredoEquipmentData instead of the
    ''' database. Each readable file with at least two CRLF-separated lines adds its full path to
    ''' VirtualList and, to ListBoxLiften, field 2 of its first line as returned by Email.GetField.
    ''' </summary>
    Public Sub LoadCredoItems()
        ToLog("LoadCredoItems Start")
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        ' The lists are cleared before the folder check, so a missing or unset folder leaves both
        ' lists empty.
        frmHoofdmenu.ListBoxLiften.Items.Clear()
        VirtualList.Items.Clear()
        If gsDirCredoEquipmentData = "" Or Not Directory.Exists(gsDirCredoEquipmentData) Then Exit Sub
        Dim dirInfo As New System.IO.DirectoryInfo(gsDirCredoEquipmentData)
        Dim files() As System.IO.FileInfo = dirInfo.GetFiles("*.CRE")
        Dim liError As Integer

        If files.Length > 0 Then
            For Each fi In files
                liError = 0
                ' Read errors jump to lblCreError, which sets liError and resumes at the next
                ' statement; liError then keeps the failed file out of both lists.
                On Error GoTo lblCreError
                Dim fs As New IO.StreamReader(fi.FullName)
                Dim x As String()
                x = Split(fs.ReadToEnd(), vbCrLf)
                fs.Close()
                On Error GoTo 0
                ' x.Length > 1 requires at least one CRLF in the file.
                If liError = 0 AndAlso x.Length > 1 Then
                    VirtualList.Items.Add(fi.FullName)                 '----Toevoegen
                    Dim lsregel As String = ""
                    lsregel = Email.GetField(x(0), 2)
                    frmHoofdmenu.ListBoxLiften.Items.Add(lsregel)

                End If
            Next
        End If
        ToLog("LoadCredoItems Eind")

        Cursor.Current = Cursors.Default
        Application.DoEvents()
        ' Keeps normal flow out of the error handler below.
        Exit Sub
lblCreError:
        liError = 1
        Resume Next
    End Sub

    ''' <summary>
    ''' Builds one text from a record of gsDbTabel using the template in arguments. With lsModus
    ''' "TUVPLAN", index is the key value itself; otherwise it is a position in the main menu list
    ''' and the key is read from VirtualList, so the list must be loaded first. Returns an empty
    ''' string when the key column cannot be read, arguments is empty, the file is missing, the read
    ''' fails or no record matches.
    ''' </summary>
    Public Function DbGetInfo(ByVal lsModus As String, ByVal index As Integer, ByVal arguments As String, ByVal Opt As OutputOption, _
                              Optional lsInspectieronde As String = "") As String
        Dim lsOutput As String = ""
        Dim lsFirstColumnName As String = DbGetFirstColumnName()
        If lsFirstColumnName = "" Then Return lsOutput
        If arguments = "" Then Return ""
        If Not System.IO.File.Exists(gsDBSource) Then Return ""

        ToLog("Start DbGetInfo gsDBSource=" & gsDBSource)
        ToLog("FirstColumnName=" & lsFirstColumnName)
        ToLog("lsModus=" & lsModus)
        ToLog("index=" & index.ToString)
        ToLog("Opt=" & Opt.ToString)
        ToLog("lsInspectieronde=" & lsInspectieronde)
        Dim lsStaticText(0) As String
        Dim lsFieldColumnName(0) As String
        Dim liCnt As Integer = 0
        Dim lsPreText As String = arguments
        ToLog("Arguments=" & lsPreText)
        'Haal uit gelery constructie "bijzonderheden[ISP] ().image[CRLF] ()." welke inspr.naam anders dan huidige ""
        Do Until InStr(lsPreText.ToUpper, "[ISP]") = 0
            'Haal tekstgedeelte voor de enquete op
            Dim lsTextBefore As String = Mid(lsPreText, 1, InStr(lsPreText.ToUpper, "[ISP]") - 1)
            'Haal tekstgedeelte na de enquete op
            Dim lsTextAfter As String = Mid(lsPreText, InStr(lsPreText.ToUpper, "[ISP]") + 5)
            ' The round name comes from lsInspectieronde in TUVPLAN mode, otherwise from the
            ' selected entry of ListBoxInspectieronden; a failed lookup leaves it empty.
            Dim lsEnquete As String = ""
            If lsModus = "TUVPLAN" Then
                lsEnquete = lsInspectieronde
            Else
                Try
                    lsEnquete = Trim(frmHoofdmenu.ListBoxInspectieronden.Items(frmHoofdmenu.ListBoxInspectieronden.SelectedIndex.ToString))
                Catch ex As Exception

                End Try
            End If
            ' Without a round name the loop stops, and any remaining [ISP] markers stay in the
            ' text for the parsing below.
            If lsEnquete = "" Then Exit Do
            ' Replaces the first remaining marker, found in any letter case, with the round name
            ' minus its last four characters, so a 10-character name contributes its first 6. The
            ' loop repeats until no [ISP] is left.
            lsPreText = Trim(lsTextBefore & Mid(lsEnquete, 1, Len(lsEnquete) - 4) & lsTextAfter)
        Loop
        ' Only ForISD turns [CRLF] markers into real line breaks before the template is split.
        If Opt = OutputOption.ForISD Then lsPreText = Replace(lsPreText, "[CRLF]", vbCrLf)
        ToLog("Arguments B=" & lsPreText)
        ' Same splitting as in LoadDbItems but without a reserved key slot, so field k is result
        ' column k. Example: "Adres: [Straat] [Huisnr]" gives static(0)="Adres: ",
        ' field(0)="Straat", static(1)=" ", field(1)="Huisnr" and liCnt=2.
        Do
            ReDim Preserve lsStaticText(liCnt)
            ReDim Preserve lsFieldColumnName(liCnt)
            If Not lsPreText.IndexOf("[") = -1 Then
                If Not lsPreText.IndexOf("[") = 0 Then
                    lsStaticText(liCnt) = Microsoft.VisualBasic.Left(lsPreText, lsPreText.IndexOf("["))
                Else
                    lsStaticText(liCnt) = ""
                End If
                lsPreText = lsPreText.Substring(lsPreText.IndexOf("["))
                If Not lsPreText.IndexOf("]") = -1 Then
                    Dim liTo As Integer = lsPreText.IndexOf("]") - 1
                    lsFieldColumnName(liCnt) = lsPreText.Substring(1, liTo)
                    lsPreText = lsPreText.Substring(liTo + 2)
                Else
                    lsStaticText(liCnt) = Microsoft.VisualBasic.Right(lsPreText, lsPreText.Length - 1)
                    lsPreText = ""
                End If
                liCnt += 1
            Else
                lsStaticText(liCnt) = lsPreText
                lsPreText = ""
            End If
        Loop Until lsPreText = ""
        ' A template without fields needs no query; its text is returned as is, without trimming
        ' or letter replacement.
        If liCnt = 0 Then
            lsOutput = lsStaticText(0)
        Else
            ToLog("liCnt=" & liCnt)
            Dim lsAccessQuery As String = "SELECT "
            For liCnt2 As Integer = 0 To liCnt - 1
                lsAccessQuery &= lsFieldColumnName(liCnt2) & ", "
            Next
            lsAccessQuery = Microsoft.VisualBasic.Left(lsAccessQuery, lsAccessQuery.Length - 2)
            lsAccessQuery &= " FROM "

            lsAccessQuery &= gsDbTabel
            ' TUVPLAN places the numeric index directly in the SQL text; the other modes pass the
            ' key from VirtualList as an OleDb positional parameter.
            If lsModus = "TUVPLAN" Then
                lsAccessQuery &= " WHERE " & lsFirstColumnName & "=" & index
            Else
                lsAccessQuery &= " WHERE " & lsFirstColumnName & "=?"
            End If

            ToLog("SQLQuerry=" & lsAccessQuery)

            Dim oCmd As OleDbCommand
            Dim oDS As DataSet
            Dim oAdapt As OleDbDataAdapter

            oCmd = New OleDbCommand(lsAccessQuery)
            If lsModus <> "TUVPLAN" Then oCmd.Parameters.AddWithValue("?", VirtualList.Items(index))
            oDS = New DataSet
            oAdapt = New OleDbDataAdapter
            SyncLock oConnection
                dbOpenConnection()
                oCmd.CommandType = CommandType.Text
                oCmd.Connection = oConnection     'geef een connectie
                oAdapt.SelectCommand = oCmd   'select adapter 
                Dim MyBuilder As New OleDbCommandBuilder(oAdapt)
                Try
                    oAdapt.Fill(oDS)    'data adapter laad in data set
                Catch ex As Exception
                    frmHoofdmenu.StatusText(TEKST(81), False, True)
                    ToLog("Test DbGetInfo: database leesfout:" & ex.Message)
                    GoTo lblEnd
                End Try
                If oDS.Tables.Count = 0 Then
                    frmHoofdmenu.StatusText(TEKST(83), False, True)
                    GoTo lblEnd

                Else
                    If oDS.Tables(0).Rows.Count = 0 Then GoTo lblEnd
                End If
                If oDS.Tables(0).Rows.Count < 1 Then
                    frmHoofdmenu.StatusText(TEKST(81), False, True)
                    ToLog("Test DbGetInfo B: database leesfout")
                Else
                    Dim lsLine As String = ""
                    ' Only the first matching row is used. For the example template this gives
                    ' "Straat: Main St" and "Huisnr: 12" on separate lines.
                    If Opt = OutputOption.ForMsgBox Then
                        For liCnt2 As Integer = 0 To liCnt - 1
                            lsLine &= lsFieldColumnName(liCnt2) & ": "
                            If Not IsDBNull(oDS.Tables(0).Rows(0).Item(liCnt2)) Then
                                lsLine &= oDS.Tables(0).Rows(0).Item(liCnt2)
                            End If
                            lsLine &= Environment.NewLine
                        Next
                    ElseIf Opt = OutputOption.ForISD Or Opt = OutputOption.ForFileName Then

                        For liCnt2 As Integer = 0 To liCnt - 1
                            ' A single-space separator is dropped when the line already ends in a
                            ' space, so an empty field leaves no double space: with Straat null
                            ' the line is "Adres: ", and adding " " and 12 yields "Adres: 12".
                            If lsStaticText(liCnt2) = " " And lsLine.EndsWith(" ") Then lsLine = lsLine.Substring(0, lsLine.Length - 1)
                            lsLine &= lsStaticText(liCnt2)
                            If Not IsDBNull(oDS.Tables(0).Rows(0).Item(liCnt2)) Then
                                lsLine &= oDS.Tables(0).Rows(0).Item(liCnt2)
                            End If
                        Next
                        ' Appends text that follows the last field, as in LoadDbItems.
                        If UBound(lsStaticText, 1) = liCnt Then
                            lsLine &= lsStaticText(liCnt)
                        End If
                    End If
                    ' Accented letters are mapped to their plain ASCII letters for every output
                    ' option.
                    lsLine = Replace(lsLine, "ü", "u")
                    lsLine = Replace(lsLine, "é", "e")
                    lsLine = Replace(lsLine, "â", "a")
                    lsLine = Replace(lsLine, "ä", "a")
                    lsLine = Replace(lsLine, "à", "a")
                    lsLine = Replace(lsLine, "ê", "e")
                    lsLine = Replace(lsLine, "ë", "e")
                    lsLine = Replace(lsLine, "è", "e")
                    lsLine = Replace(lsLine, "ï", "i")
                    lsLine = Replace(lsLine, "î", "i")
                    lsLine = Replace(lsLine, "ì", "i")
                    lsLine = Replace(lsLine, "Ä", "A")
                    lsLine = Replace(lsLine, "É", "E")
                    lsLine = Replace(lsLine, "ô", "o")
                    lsLine = Replace(lsLine, "ö", "o")
                    lsLine = Replace(lsLine, "ò", "o")
                    lsLine = Replace(lsLine, "û", "u")
                    lsLine = Replace(lsLine, "ù", "u")
                    lsLine = Replace(lsLine, "ÿ", "y")
                    lsLine = Replace(lsLine, "Ö", "O")
                    lsLine = Replace(lsLine, "Ü", "U")
                    lsLine = Replace(lsLine, "á", "a")
                    lsLine = Replace(lsLine, "í", "i")
                    lsLine = Replace(lsLine, "ó", "o")
                    lsLine = Replace(lsLine, "ú", "u")
                    ' ForFileName and ForIDDatabase also lose characters that Windows file names
                    ' cannot contain, plus apostrophes and '#'.
                    If Opt <> OutputOption.ForISD And Opt <> OutputOption.ForMsgBox Then
                        lsLine = Replace(lsLine, "'", "")
                        lsLine = Replace(lsLine, """", "")
                        lsLine = Replace(lsLine, "#", "")
                        lsLine = Replace(lsLine, ":", "")
                        lsLine = Replace(lsLine, "/", "")
                        lsLine = Replace(lsLine, "*", "")
                        lsLine = Replace(lsLine, "\", "")
                        lsLine = Replace(lsLine, "?", "")
                        lsLine = Replace(lsLine, "<", "")
                        lsLine = Replace(lsLine, ">", "")
                        lsLine = Replace(lsLine, "|", "")
                    End If
                    ToLog("DbGetInfo lsLine=" & lsLine)
                    ' Trimming removes leading and trailing spaces coming from the template or the
                    ' values.
                    lsOutput = Trim(lsLine)
                End If
lblEnd:

                oDS.Dispose()
                oConnection.Close()
                oCmd.Dispose()
                oAdapt.Dispose()
                ToLog("DbGetInfo Einde")
            End SyncLock
        End If
        Return lsOutput
    End Function
    ''' <summary>
    ''' This looks up a machine by barcode in the database named under
    ''' Directories/DatabaseMachineInfo in VelroVan.ini. The result has one "Column=value" entry per
    ''' non-null column. When nothing is found, it is a one-element array holding Nothing.
    ''' </summary>
    Public Function DbGetMachineInfo(ByVal lsBarcode As String) As String()
        Dim lsOutput(0) As String
        Dim lsOutputFields(0) As String
        ' The database path is read again from VelroVan.ini in gsDirConfig on every call.
        Dim lsConfigFile As iniFile = New iniFile(gsDirConfig & "VelroVan.ini")
        Dim lsDBSourceMachineInfo As String = lsConfigFile.GetString("Directories", "DatabaseMachineInfo", "")

        If Not System.IO.File.Exists((lsDBSourceMachineInfo)) Then Return lsOutput
        'SQL
        Dim lsAccessQuery As String
        ' Joins the barcode table to the machine table, so the result holds the barcode row's
        ' columns together with the machine record's; the barcode is passed as a positional
        ' parameter.
        lsAccessQuery = "SELECT * FROM T_Machine_Barcode,T_Machines WHERE Barcode=? AND ID_M=ID_Machine"

        Dim oCmd As OleDbCommand
        Dim oDS As DataSet
        Dim oAdapt As OleDbDataAdapter
        ' This local connection shadows the module's shared oConnection, so the lookup neither
        ' uses nor changes the main database connection.
        Dim oConnection As OleDbConnection
        oCmd = New OleDbCommand(lsAccessQuery)
        oCmd.Parameters.AddWithValue("?", lsBarcode)
        oDS = New DataSet
        oAdapt = New OleDbDataAdapter
        oConnection = New OleDbConnection

        SyncLock oConnection
            If gsAccessConnection = "1" Then
                oConnection.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;User ID=Admin;Data Source=" & lsDBSourceMachineInfo
            Else
                oConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;User ID=Admin;Data Source=" & lsDBSourceMachineInfo
            End If
            Dim lbOpen As Boolean = False
            Dim lbShortOpenDelay As Boolean = False
            Dim ldOpenTime As DateTime = Now
            ' Retries without pause and gives up after more than five seconds, returning the
            ' default result; lbShortOpenDelay stays False here, so the check is a plain timeout.
            While Not lbOpen
                If Not lbShortOpenDelay And DateTime.Now.Subtract(ldOpenTime).Seconds > 5 Then GoTo lblEnd
                Try
                    oConnection.Open()
                    lbOpen = True
                Catch ex As Exception

                End Try
            End While

            oCmd.CommandType = CommandType.Text
            oCmd.Connection = oConnection     'geef een connectie
            oAdapt.SelectCommand = oCmd   'select adapter 
            Dim MyBuilder As New OleDbCommandBuilder(oAdapt)
            Try
                oAdapt.Fill(oDS)    'data adapter laad in data set
            Catch ex As Exception
                GoTo lblEnd

            End Try
            If oDS.Tables.Count = 0 Then
                GoTo lblEnd

            Else
                If oDS.Tables(0).Rows.Count = 0 Then
                    GoTo lblEnd
                End If
            End If
            If oDS.Tables(0).Rows.Count < 1 Then
                GoTo lblEnd
            Else
                Dim lsReturnvalue As String = ""
                Dim liColumnCount As Integer = oDS.Tables(0).Rows(0).ItemArray.Length
                ' The array gets liColumnCount + 1 slots, and null columns and the last slot stay
                ' Nothing, so callers must skip Nothing entries. With three columns, one of them
                ' null, the result has four slots and two of them are Nothing.
                ReDim lsOutput(liColumnCount)
                For liCnt As Integer = 0 To liColumnCount - 1
                    If Not IsDBNull(oDS.Tables(0).Rows(0).Item(liCnt)) Then
                        lsOutput(liCnt) = oDS.Tables(0).Columns(liCnt).ToString & "=" & oDS.Tables(0).Rows(0).Item(liCnt)
                    End If
                Next
            End If
lblEnd:
            ' Clean-up errors are ignored so the result is still returned; returning inside
            ' SyncLock releases the lock.
            Try
                oDS.Dispose()
                oConnection.Close()
                oCmd.Dispose()
                oAdapt.Dispose()
            Catch

            End Try
            Return lsOutput
        End SyncLock


    End Function
    ''' <summary>
    ''' Returns the Barcode value of the first row in T_Machine_Barcode that matches lsBarcode. It
    ''' gives an empty string when the ini entry points to no file, the connection cannot be opened
    ''' within about five seconds, the read fails or nothing matches. It reads the ini entry and
    ''' opens its own connection in the same way as DbGetMachineInfo.
    ''' </summary>
    Public Function CheckMachineBarcode(ByVal lsBarcode As String) As String
        Dim lsReturnvalue As String = ""
        Dim lsConfigFile As iniFile = New iniFile(gsDirConfig & "VelroVan.ini")
        Dim lsDBSourceMachineInfo As String = lsConfigFile.GetString("Directories", "DatabaseMachineInfo", "")

        If Not System.IO.File.Exists((lsDBSourceMachineInfo)) Then Return lsReturnvalue
        'SQL
        Dim lsAccessQuery As String
        lsAccessQuery = "SELECT * FROM T_Machine_Barcode WHERE Barcode=?"

        Dim oCmd As OleDbCommand
        Dim oDS As DataSet
        Dim oAdapt As OleDbDataAdapter
        Dim oConnection As OleDbConnection
        oCmd = New OleDbCommand(lsAccessQuery)
        oCmd.Parameters.AddWithValue("?", lsBarcode)
        oDS = New DataSet
        oAdapt = New OleDbDataAdapter
        oConnection = New OleDbConnection

        SyncLock oConnection
            If gsAccessConnection = "1" Then
                oConnection.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;User ID=Admin;Data Source=" & lsDBSourceMachineInfo
            Else
                oConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;User ID=Admin;Data Source=" & lsDBSourceMachineInfo
            End If
            Dim lbOpen As Boolean = False
            Dim lbShortOpenDelay As Boolean = False
            Dim ldOpenTime As DateTime = Now
            While Not lbOpen
                If Not lbShortOpenDelay And DateTime.Now.Subtract(ldOpenTime).Seconds > 5 Then GoTo lblEnd
                Try
                    oConnection.Open()
                    lbOpen = True
                Catch ex As Exception

                End Try
            End While

            oCmd.CommandType = CommandType.Text
            oCmd.Connection = oConnection     'geef een connectie
            oAdapt.SelectCommand = oCmd   'select adapter 
            Dim MyBuilder As New OleDbCommandBuilder(oAdapt)
            Try
                oAdapt.Fill(oDS)    'data adapter laad in data set
            Catch ex As Exception
                GoTo lblEnd

            End Try
            If oDS.Tables.Count = 0 Then
                GoTo lblEnd

            Else
                If oDS.Tables(0).Rows.Count = 0 Then
                    GoTo lblEnd
                End If
            End If
            If oDS.Tables(0).Rows.Count < 1 Then
                GoTo lblEnd
            Else
                ' The returned text comes from the database row, not from the argument.
                lsReturnvalue = oDS.Tables(0).Rows(0).Item("Barcode")
            End If
lblEnd:
            Try
                oDS.Dispose()
                oConnection.Close()
                oCmd.Dispose()
                oAdapt.Dispose()
            Catch

            End Try
            Return lsReturnvalue
        End SyncLock
    End Function
End Module
