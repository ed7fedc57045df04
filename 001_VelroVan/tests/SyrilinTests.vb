''' <summary>The Syrilin exchange behind the licence check: the mode as a licensed start sets it, then the program's own code.</summary>
Public Class SyrilinTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit runs this before each Fact. It sets up a fresh configuration and the shared main
    ''' window, and switches the Syrilin import timer on as a licensed start would.
    ''' </summary>
    Public Sub New()
        Omgeving.Start()
        Venster()
        gsModusSyrilin = "1"
        ' As the window's Load does with Syrilin on.
        StartSyrilinUitluisteren()
        Assert.True(frmHoofdmenu.tmrSyrilinImportVerwerken.Enabled)
    End Sub

    ''' <summary>
    ''' The main window stays open between tests because Venster reuses it when visible, so the mode
    ''' and the import timer are turned off again here.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        gsModusSyrilin = "0"
        frmHoofdmenu.tmrSyrilinImportVerwerken.Enabled = False
    End Sub

    Public Shared Function SyrilinXml(ByVal lsInspecteur As String, ByVal lsProject As String) As String
        Return "<Syrilin><Inventariseerder>" & lsInspecteur & "</Inventariseerder><Project>" & lsProject & "</Project><Regel>1|Dak|</Regel><Regel>2|Asbest|</Regel></Syrilin>"
    End Function

    <Fact>
    Public Sub ImportedFilesGoToTheInspectorAndBrokenOrUnknownOnesAreMailedAbout()
        Dim lsImport As String = Path.Combine(Root, "Syrilin", "Import")
        ' A1 is valid for JAN and has a folder of attachments with the same name. B1 has no
        ' Inventariseerder, and C1 names KEES, who is not one of the sample's inspectors.
        File.WriteAllText(Path.Combine(lsImport, "A1.XML"), SyrilinXml("JAN", "P-1"))
        Directory.CreateDirectory(Path.Combine(lsImport, "A1"))
        File.WriteAllText(Path.Combine(lsImport, "A1", "foto.jpg"), "jpg")
        File.WriteAllText(Path.Combine(lsImport, "B1.XML"), "<Syrilin><Project>P-2</Project><Onbekend/></Syrilin>")
        File.WriteAllText(Path.Combine(lsImport, "C1.XML"), SyrilinXml("KEES", "P-3"))
        Using loSmtp As New SmtpOntvanger
            gsEmailSMTPPort = loSmtp.Poort.ToString
            ' One tick of the import timer runs the whole import. The broken file raises a message
            ' box, which is answered OK and whose text is kept in Melding.
            BijDialogen(Sub() Klik_Timer(frmHoofdmenu.tmrSyrilinImportVerwerken), Function(f) Beantwoord(f, DialogResult.OK))
            Assert.Contains("B1.XML", Melding)

            Dim lsAsbest As String = Path.Combine(Root, "Versturen", "JAN", "ASBESTCE")
            ' The trim drops a byte-order mark that the written file may start with.
            Assert.Equal({"1|Dak|", "2|Asbest|"}, File.ReadAllLines(Path.Combine(lsAsbest, "P-1.ASB")).Select(Function(r) r.Trim(ChrW(&HFEFF))))
            Assert.True(File.Exists(Path.Combine(lsAsbest, "foto.jpg")))
            Assert.True(File.Exists(Path.Combine(Root, "Syrilin", "Backup", "A1.XML")))
            Assert.True(File.Exists(Path.Combine(Root, "Syrilin", "Backup", "A1", "foto.jpg")))
            ' Of all entries in the import folder, only the broken file remains, renamed. A1, its
            ' folder and C1 are gone.
            Assert.Equal({"B1.xml_BackupAfterError"}, Directory.GetFileSystemEntries(lsImport).Select(Function(f) Path.GetFileName(f)))
            Assert.Equal(4, loSmtp.Berichten.Count)
            Assert.Contains(loSmtp.Berichten, Function(m) m.Contains("Fout tijdens automatische import XML bestand uit Syrilin") And m.Contains("<asbest@ralvoria.nl>"))
            Assert.Contains(loSmtp.Berichten, Function(m) m.Contains("Belangrijke melding uit RALVORIA Server!") And m.Contains("KEES"))
        End Using
    End Sub

    <Fact>
    Public Sub AnAsbestosResultFromAHandheldIsExportedForSyrilin()
        gsPPCPort = VrijePoort()
        gsPoorten(0).Number = VrijePoort()
        gsPoorten(1).Number = VrijePoort()
        frmHoofdmenu.NewClientTimer.Enabled = True
        objPPC.StartPPC()
        Dim lsResultaat As String = Path.Combine(Root, "P-1.ASB")
        File.WriteAllText(lsResultaat, "1|Dak|" & vbCrLf & "2|Asbest|" & vbCrLf)
        Assert.Equal(0, Handheld(gsPPCPort, "JAN", "ASBESTCE", "push", lsResultaat).Code)
        ' The server handles the result after it has taken it in.
        Dim loXml As New Xml.XmlDocument
        Dim ldTot As Date = Now.AddSeconds(15)
        ' Polls for up to 15 seconds while the window's events run. Load throws as long as the
        ' export is absent or not yet valid XML, and the When filter lets that exception through
        ' once the time is up, so the test fails.
        Do
            Application.DoEvents()
            Try
                loXml.Load(Path.Combine(Root, "Syrilin", "Export", "P-1.XML"))
                Exit Do
            Catch ex As Exception When Now < ldTot
            End Try
        Loop
        Assert.Equal("P-1", loXml.SelectSingleNode("/Syrilin/Project").InnerText)
        Assert.Equal({"1|Dak|", "2|Asbest|"}, loXml.SelectNodes("/Syrilin/Regel").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
    End Sub
End Class
