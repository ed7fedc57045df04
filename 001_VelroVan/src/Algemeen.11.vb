Imports System.IO
Imports System.Xml
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Text
Imports System.Threading
Imports System.ServiceProcess
Imports System.Net

Partial Module Algemeen

    ''' <summary>
    ''' Rewrites an old hotspot file (first line "1.0" or "1.1") in place in the 2.0 layout, keeping
    ''' the old file as name_Back. Lines are split on CRLF only; a file of fewer than three lines is
    ''' left as it is.
    ''' </summary>
    Sub ValideerEnConverteerHotspot(ByVal lsHOTFileNaam As String)
        Dim lsHotFileOUD As StreamReader = New StreamReader(lsHOTFileNaam)
        Dim lsEntireHot As String
        ' The whole file is read and the reader closed before the copy and delete further down,
        ' because those need the file released.
        lsEntireHot = lsHotFileOUD.ReadToEnd
        ' Splitting on vbCrLf means a trailing CRLF gives an empty last element, and lines ending
        ' in a bare LF stay joined into one element.
        Dim laHotSplit As String() = Split(lsEntireHot, vbCrLf)
        lsHotFileOUD.Close()
        ' Every layout reads the first three lines, so a shorter file, an empty one say, holds no
        ' header to convert.
        If laHotSplit.Length > 2 Then
            ' Only a first line of exactly "2.0" counts as converted; any other first line goes
            ' through the conversion.
            If laHotSplit(0) = "2.0" Then
                'Nothing to do. Good hot file.
            Else
                ' The backup overwrites any earlier _Back file and is made before the delete, so
                ' the old content always survives the rewrite.
                File.Copy(lsHOTFileNaam, lsHOTFileNaam + "_Back", True)
                File.Delete(lsHOTFileNaam)
                Dim lsHOTNieuw As FileStream = New FileStream(lsHOTFileNaam, FileMode.Create)
                ' Encoding.Default is the system ANSI code page, and NewLine is set to CRLF so the
                ' new file splits the same way when this method reads it back.
                Dim swHOTNieuw As StreamWriter = New StreamWriter(lsHOTNieuw, System.Text.Encoding.Default) With {.NewLine = vbCrLf}
                'OUD
                Dim iAantalHotspots As Integer
                ' iAantalHotspots holds the zero-based index of the line with the hotspot count in
                ' the old layout: 3 for a 1.0 file, 5 for a 1.1 file.
                If laHotSplit(0) = "1.0" Then
                    iAantalHotspots = 3
                Else
                    If laHotSplit(0) = "1.1" Then
                        iAantalHotspots = 5
                    End If
                End If
                'NIEUW
                swHOTNieuw.WriteLine("2.0")
                swHOTNieuw.WriteLine(laHotSplit(1))
                swHOTNieuw.WriteLine(laHotSplit(2))
                If laHotSplit(0) = "1.0" Then
                    swHOTNieuw.WriteLine("")
                    swHOTNieuw.WriteLine("")
                Else
                    If laHotSplit(0) = "1.1" Then
                        swHOTNieuw.WriteLine(laHotSplit(3))
                        swHOTNieuw.WriteLine(laHotSplit(4))
                    End If

                End If
                ' These eight empty lines pad the new header up to the count line.
                swHOTNieuw.WriteLine("")
                swHOTNieuw.WriteLine("")
                swHOTNieuw.WriteLine("")
                swHOTNieuw.WriteLine("")
                swHOTNieuw.WriteLine("")
                swHOTNieuw.WriteLine("")
                swHOTNieuw.WriteLine("")
                swHOTNieuw.WriteLine("")
                ' The count is copied as text, so the new file keeps it even when it is not a
                ' number.
                swHOTNieuw.WriteLine(laHotSplit(iAantalHotspots))
                'Hotspots ver naar achter schuiven
                Dim iHotSpots As Integer = 0
                ' If the count line is not an integer, CInt fails and iHotSpots stays 0, so no
                ' hotspot blocks are written; On Error GoTo 0 then restores normal error handling.
                On Error Resume Next
                iHotSpots = CInt(laHotSplit(iAantalHotspots))
                On Error GoTo 0
                ' Each old hotspot takes seven consecutive lines after the count and becomes a
                ' 20-line block: 3 empty, the 7 copied lines, 2 empty, "1", then 7 empty. Example:
                ' in a 1.1 file with the count at index 5, hotspot j=2 reads indexes 13 through
                ' 19.
                For j As Integer = 1 To iHotSpots
                    swHOTNieuw.WriteLine("")
                    swHOTNieuw.WriteLine("")
                    swHOTNieuw.WriteLine("")
                    ' The index arithmetic assumes the old file holds seven lines for every
                    ' hotspot the count announces.
                    swHOTNieuw.WriteLine(laHotSplit(iAantalHotspots + 1 + ((j - 1) * 7)))
                    swHOTNieuw.WriteLine(laHotSplit(iAantalHotspots + 2 + ((j - 1) * 7)))
                    swHOTNieuw.WriteLine(laHotSplit(iAantalHotspots + 3 + ((j - 1) * 7)))
                    swHOTNieuw.WriteLine(laHotSplit(iAantalHotspots + 4 + ((j - 1) * 7)))
                    swHOTNieuw.WriteLine(laHotSplit(iAantalHotspots + 5 + ((j - 1) * 7)))
                    swHOTNieuw.WriteLine(laHotSplit(iAantalHotspots + 6 + ((j - 1) * 7)))
                    swHOTNieuw.WriteLine(laHotSplit(iAantalHotspots + 7 + ((j - 1) * 7)))
                    swHOTNieuw.WriteLine("")
                    swHOTNieuw.WriteLine("")
                    swHOTNieuw.WriteLine("1")
                    swHOTNieuw.WriteLine("")
                    swHOTNieuw.WriteLine("")
                    swHOTNieuw.WriteLine("")
                    swHOTNieuw.WriteLine("")
                    swHOTNieuw.WriteLine("")
                    swHOTNieuw.WriteLine("")
                    swHOTNieuw.WriteLine("")
                Next
                ' The writer is closed first so its buffered text is flushed before the underlying
                ' stream is closed.
                swHOTNieuw.Close()
                lsHOTNieuw.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts the Syrilin exchange only when the import, export and import-backup folders and
    ''' Syrilin-Export.xsd in gsDirConfig all exist. The file name is appended to gsDirConfig
    ''' directly, so gsDirConfig must end with a path separator.
    ''' </summary>
    Sub StartSyrilinUitluisteren()
        ' lbNeemVerder drops to False at the first missing item. Every missing item is still
        ' logged, but only the first one shows a message box, because each later box is guarded by
        ' lbNeemVerder.
        Dim lbNeemVerder As Boolean
        lbNeemVerder = True
        If Not IO.Directory.Exists(gsDirXMLSyrilinImport) Then
            ' Message boxes appear only interactively, when neither gbCommModus nor
            ' gbStartFromService is set; in service or comm mode the log line is the only trace.
            If Not gbCommModus And Not gbStartFromService Then MessageBox.Show("De map voor het ophalen van de importbestanden van Syrilin bestaat niet of is niet geconfigureerd! U dient deze te configureren voordat u van de Syrilin import/export gebruik kunt maken", gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Call ToLog("Error: importmap Syrilin niet geconfigureerd of beschikbaar. Dir = " & gsDirXMLSyrilinImport)
            lbNeemVerder = False
        End If
        If Not IO.Directory.Exists(gsDirXMLSyrilinExport) Then
            If lbNeemVerder Then If Not gbCommModus And Not gbStartFromService Then MessageBox.Show("De map voor het plaatsen van de exportbestanden voor Syrilin bestaat niet of is niet geconfigureerd! U dient deze te configureren voordat u van de Syrilin import/export gebruik kunt maken", gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Call ToLog("Error: exportmap Syrilin niet geconfigureerd of beschikbaar. Dir = " & gsDirXMLSyrilinExport)
            lbNeemVerder = False
        End If
        If Not IO.Directory.Exists(gsDirXMLSyrilinImportBackup) Then
            If lbNeemVerder Then If Not gbCommModus And Not gbStartFromService Then MessageBox.Show("De map voor het plaatsen van de geimporteerde bestanden van Syrilin bestaat niet of is niet geconfigureerd! U dient deze te configureren voordat u van de Syrilin import/export gebruik kunt maken", gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Call ToLog("Error: backup importmap Syrilin niet geconfigureerd of beschikbaar. Dir = " & gsDirXMLSyrilinImportBackup)
            lbNeemVerder = False
        End If
        If Not IO.File.Exists(gsDirConfig & "Syrilin-Export.xsd") Then
            If lbNeemVerder Then If Not gbCommModus And Not gbStartFromService Then MessageBox.Show("Het XSD bestand 'Syrilin-Export.xsd' voor de import/export van XML bestanden van Syrilin ontbreekt in de configuratiemap. Zorg dat dit bestand geplaatst wordt en herstart RALVORIA Server", gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Call ToLog("Error: XSD bestand 'Syrilin-Export.xsd' ontbreekt in configuratiemap. File = " & gsDirConfig & "Syrilin-Export.xsd")
            lbNeemVerder = False
        End If
        If lbNeemVerder Then
            ' The import timer polls every 15000 ms, that is every 15 seconds, and it is started
            ' only when all four checks pass.
            frmHoofdmenu.tmrSyrilinImportVerwerken.Interval = 15000
            frmHoofdmenu.tmrSyrilinImportVerwerken.Enabled = True
        Else
            Call ToLog("Error: Syrilin import/export NIET gestart!")
            ' "0" switches the Syrilin mode off when any prerequisite is missing.
            gsModusSyrilin = "0"
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when host addresses are known and none matches gsMyIp. It returns True
    ''' when the address matches, when the lookup throws, or when the host reports no addresses, so
    ''' a failed lookup never counts as a lost address.
    ''' </summary>
    Function CheckMyIp() As Boolean
        Dim i As Integer
        Dim lbIPAdresBestaat As Boolean = False
        ' -1 stays in place if the DNS lookup throws, which sends the function straight to the
        ' final Return True.
        Dim liAantaliPAdressen As Integer = -1
        Try
            ' The address count is UBound + 1, so an empty AddressList gives 0 and is handled like
            ' a failed lookup.
            liAantaliPAdressen = UBound(Dns.GetHostEntry(Dns.GetHostName).AddressList) + 1
        Catch ex As Exception
        End Try
        Dim lsIpAdressen As String = ""
        If liAantaliPAdressen > 0 Then
            ' Each Dns.GetHostEntry call in these loops performs a fresh lookup on every
            ' iteration.
            For i = 0 To UBound(Dns.GetHostEntry(Dns.GetHostName).AddressList)
                If lsIpAdressen <> "" Then lsIpAdressen = lsIpAdressen & ", "
                lsIpAdressen = lsIpAdressen & Dns.GetHostEntry(Dns.GetHostName).AddressList(i).ToString
            Next i
        End If

        If liAantaliPAdressen > 0 Then
            For i = 0 To UBound(Dns.GetHostEntry(Dns.GetHostName).AddressList)
                ' The match is an exact string comparison with the address's ToString form, so
                ' gsMyIp must be written in that same textual form.
                If Dns.GetHostEntry(Dns.GetHostName).AddressList(i).ToString = gsMyIp Then
                    lbIPAdresBestaat = True
                End If
            Next i

            If Not lbIPAdresBestaat Then
                ' On the first miss ("0"), the loss is reported by email and to the remote log,
                ' and the flag becomes "1". On later misses while the flag is "1", the code only
                ' calls EndPPC then StartPPC on objPPC.
                If gsCheckMyIPResult = "0" Then
                    Call ToLog("IP adres is NIET meer beschikbaar: " & gsMyIp)
                    Dim lsTekst As String = ""
                    lsTekst = "RALVORIA Server Service meldt een fout!" & vbCrLf & vbCrLf
                    lsTekst = lsTekst & "Het IP adres dat wordt gebruikt (" & gsMyIp & ") is niet meer bekend als IP adres op uw systeem. "
                    lsTekst = lsTekst & "Beschikbare IP adressen zijn op dit moment: "
                    lsIpAdressen = ""
                    For i = 0 To UBound(Dns.GetHostEntry(Dns.GetHostName).AddressList)
                        If lsIpAdressen <> "" Then lsIpAdressen = lsIpAdressen & ", "
                        lsIpAdressen = lsIpAdressen & Dns.GetHostEntry(Dns.GetHostName).AddressList(i).ToString
                    Next i
                    lsTekst = lsTekst & lsIpAdressen & "." & vbCrLf
                    lsTekst = lsTekst & "Mogelijk is de netwerkverbinding van de betreffende PC overgegaan op een andere netwerk met ander IP adres." & vbCrLf
                    lsTekst = lsTekst & "Zorg er voor dat u bent verbonden met het juiste netwerk. Als RALVORIA Server niet is verbonden met het juiste netwerk dan is communicatie niet mogelijk!" & vbCrLf & vbCrLf
                    lsTekst = lsTekst & "Na herstel van de juiste situatie zal RALVORIA Server zich mogelijk zelf herstellen."
                    'Stuur Email
                    If gsEmailSMTP <> "" Then
                        ' The port falls back to 25 when gsEmailSMTPPort is not a valid integer.
                        Dim iSMTPPort As Integer = 25
                        Try
                            iSMTPPort = CInt(gsEmailSMTPPort)
                        Catch ex As Exception
                        End Try
                        ' Mail is sent only when an SMTP host is configured, and the result string
                        ' from SendMail is written to the local log.
                        Dim lsUit As String = SendMail("Foutmelding door RALVORIA Server Service", lsTekst, "log@vendor.example", "log@vendor.example", "", gsEmailSMTP, iSMTPPort, gsEmailVan, gsEmailVanNaam, gsEmailVanAntwoordAdres, "")
                        Call ToLog("gsEmailSMTP=" & gsEmailSMTP & " " & iSMTPPort.ToString)
                        Call ToLog("lsUit=" & lsUit)
                    End If
                    LogToDBdirect("RALVORIA Server Service", "1", "1", "Foutmelding door RALVORIA Server Service IP adres niet meer bekend op het systeem", lsTekst, gsLogPermission)
                    Call ToLog("Berichten afronden")
                    gsCheckMyIPResult = "1"
                Else
                    'Refresh PPC
                    objPPC.EndPPC()
                    objPPC.StartPPC()
                End If


                Return False
            Else
                ' A match after a reported loss restarts objPPC and logs the recovery with
                ' severity "50", while the loss itself was logged with severity "1".
                If gsCheckMyIPResult = "1" Then
                    Call ToLog("Herstart uitluisteren")
                    objPPC.EndPPC()
                    objPPC.StartPPC()
                    Call ToLog("Herstart uitluisteren B")
                    Dim lsTekst As String = ""
                    lsTekst = "RALVORIA Server Service meldt het herstel van een fout!" & vbCrLf & vbCrLf
                    lsTekst = lsTekst & "Correcte IP adres opnieuw ingesteld na eerdere foutmelding door RALVORIA Server Service" & vbCrLf
                    lsTekst = lsTekst & "Actieve IP=" & gsMyIp & vbCrLf & vbCrLf
                    lsTekst = lsTekst & "Beschikbare IP adressen zijn op dit moment: "
                    Call ToLog("Bepaal IP's")
                    lsIpAdressen = ""
                    For i = 0 To UBound(Dns.GetHostEntry(Dns.GetHostName).AddressList)
                        If lsIpAdressen <> "" Then lsIpAdressen = lsIpAdressen & ", "
                        lsIpAdressen = lsIpAdressen & Dns.GetHostEntry(Dns.GetHostName).AddressList(i).ToString
                    Next i
                    lsTekst = lsTekst & lsIpAdressen & "." & vbCrLf
                    Call ToLog("Verstuur tekst naar website: " & lsTekst)
                    LogToDBdirect("RALVORIA Server Service", "1", "50", "Correcte IP adres opnieuw ingesteld na eerdere foutmelding door RALVORIA Server Service", lsTekst, gsLogPermission)
                    Call ToLog("Verstuur tekst naar website gedaan")
                End If
                ' Resetting to "0" on every match lets a later loss be reported again.
                gsCheckMyIPResult = "0"
                Return True
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Removes every "&amp;" because SchrijfToWebsiteLogging joins parameters with "&amp;" in a
    ''' query string. If lsIn is Nothing, Replace throws, the Catch swallows it, and Nothing is
    ''' returned.
    ''' </summary>
    Public Function SchrijfToWebsiteLoggingRemoveKarakters(ByVal lsIn As String) As String
        Dim lsOut As String = lsIn
        Try
            lsOut = lsOut.Replace("&", "")
        Catch ex As Exception
        End Try
        Return lsOut
    End Function

    Public Sub SchrijfToWebsiteLogging(ByVal lsProduct As String, ByVal lsType As String, ByVal lsSeverity As String, ByVal lsTitel As String, ByVal lsBody As String, ByVal LogPermission As String)
        ' Both this method and LogToDBdirect do nothing unless LogPermission is "OK" in any letter
        ' case and the company ID is not TEST_PLATFORM.
        If LogPermission.ToUpper <> "OK" Then Exit Sub
        If gsCompanyRALVORIABedrijfID.ToUpper = "TEST_PLATFORM" Then Exit Sub
        Dim lsPar_OS As String
        Dim lsURL As String = "http://www.vendor.example/log/logger.php?"
        ' Values are appended to the query string as they are. Only the company name and ID pass
        ' through SchrijfToWebsiteLoggingRemoveKarakters; product, title and body are sent
        ' unchanged.
        lsURL = lsURL & "LOG_Product=" & lsProduct & "&"
        Dim lsApplicationVersion As String = Application.ProductVersion.ToString
        lsURL = lsURL & "LOG_Version=" & lsApplicationVersion & "&"
        lsPar_OS = ""
        Try
            lsPar_OS = Environment.OSVersion.ToString.Trim
        Catch ex As Exception
        End Try
        ' The OS version is added only when non-empty, whereas computer and user are always added,
        ' empty or not.
        If lsPar_OS <> "" Then lsURL = lsURL & "LOG_OSVersion=" & lsPar_OS & "&"
        lsURL = lsURL & "LOG_Serial=" & gsSerialNumber & "&"
        lsURL = lsURL & "LOG_Type=" & lsType & "&"
        lsURL = lsURL & "LOG_Severity=" & lsSeverity & "&"
        lsURL = lsURL & "LOG_Company=" & SchrijfToWebsiteLoggingRemoveKarakters(gsCompany) & "&"
        lsURL = lsURL & "LOG_BEDRID=" & SchrijfToWebsiteLoggingRemoveKarakters(gsCompanyRALVORIABedrijfID) & "&"
        lsPar_OS = ""
        Try
            lsPar_OS = Environment.MachineName.ToString.Trim
        Catch ex As Exception
        End Try
        lsURL = lsURL & "LOG_Computer=" & lsPar_OS & "&"
        lsPar_OS = ""
        Try
            lsPar_OS = Environment.UserName.ToString.Trim
        Catch ex As Exception
        End Try
        lsURL = lsURL & "LOG_User=" & lsPar_OS & "&"
        lsURL = lsURL & "LOG_Title=" & lsTitel & "&"
        ' Remarks comes last so the URL ends without a trailing "&", and each double CRLF in the
        ' body is collapsed to a single one.
        lsURL = lsURL & "LOG_Remarks=" & lsBody.Replace(vbCrLf & vbCrLf, vbCrLf)

        Call ToLog("Zend naar website: " & lsURL)
        Try
            If gbStartFromService Then
                ' In service mode the URL is passed as an argument to a new Internet Explorer
                ' process.
                Process.Start("IExplore.exe", lsURL)
            Else
                Dim i As Integer
                Dim objDATPage As New WebBrowser
                ' In interactive mode a WebBrowser control navigates to the URL; the loop then
                ' waits 10 × 50 ms = 500 ms before the reference is dropped, and the document is
                ' not checked for completion.
                objDATPage.Navigate(lsURL)

                ' Wait until DocumentCompleted, should happen pretty fast
                For i = 1 To 10
                    System.Threading.Thread.Sleep(50)
                Next
                objDATPage = Nothing
            End If
        Catch ex As Exception
            Call ToLog("Verzenden pagina niet gelukt: " & ex.Message.ToString)
        End Try
    End Sub

    Public Sub LogToDBdirect(ByVal lsProduct As String, ByVal lsType As String, ByVal lsSeverity As String, ByVal lsTitel As String, ByVal lsBody As String, ByVal LogPermission As String)
        ' The checks run in order: the suspension flag first, which still records the body
        ' locally, then permission, then the test-platform ID.
        If gbDONotLogDirect Then
            Call ToLog("message not logged to db: " & lsBody)
            Exit Sub
        End If
        If LogPermission.ToUpper <> "OK" Then Exit Sub
        If gsCompanyRALVORIABedrijfID.ToUpper = "TEST_PLATFORM" Then Exit Sub
        Dim lsConnectLogging As String = ""
        Dim myConnection As MySql.Data.MySqlClient.MySqlConnection = Nothing
        Try
            lsConnectLogging = "server=logserver.example;Port=3306;database=log_db;userid=<db-user>;password=<db-password>;SslMode=none"
            Dim lsResult As String = ""
            myConnection = New MySql.Data.MySqlClient.MySqlConnection(lsConnectLogging)
            myConnection.Open()
            Dim lsFields As String = ""
            Dim lsValues As String = ""
            Dim lstParameters As New List(Of MySql.Data.MySqlClient.MySqlParameter)
            ' Only non-empty values become columns. Each column adds ", " to both lists, and those
            ' two characters are cut off before the SQL is built. Example: with only product and
            ' title set, the SQL gets "LOG_Product, LOG_Title" and "@LOG_Product, @LOG_Title".
            If Not String.IsNullOrEmpty(lsProduct) Then
                lsFields = lsFields & "LOG_Product, "
                lsValues = lsValues & "@LOG_Product, "
                lstParameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@LOG_Product", lsProduct))
            End If
            Dim lsApplicationVersion As String = Application.ProductVersion.ToString
            If Not String.IsNullOrEmpty(lsApplicationVersion) Then
                lsFields = lsFields & "LOG_Version, "
                lsValues = lsValues & "@LOG_Version, "
                lstParameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@LOG_Version", lsApplicationVersion))
            End If
            If Not String.IsNullOrEmpty(gsCompany) Then
                lsFields = lsFields & "LOG_Company, "
                lsValues = lsValues & "@LOG_Company, "
                ' The company name and ID are still stripped of "&" here, even though they are
                ' sent as parameters, so stored values match those sent by the URL variant.
                lstParameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@LOG_Company", SchrijfToWebsiteLoggingRemoveKarakters(gsCompany)))
            End If
            If Not String.IsNullOrEmpty(gsCompanyRALVORIABedrijfID) Then
                lsFields = lsFields & "LOG_BEDRID, "
                lsValues = lsValues & "@LOG_BEDRID, "
                lstParameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@LOG_BEDRID", SchrijfToWebsiteLoggingRemoveKarakters(gsCompanyRALVORIABedrijfID)))
            End If
            If Not String.IsNullOrEmpty(lsTitel) Then
                lsFields = lsFields & "LOG_Title, "
                lsValues = lsValues & "@LOG_Title, "
                lstParameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@LOG_Title", lsTitel))
            End If
            If Not String.IsNullOrEmpty(lsBody) Then
                lsFields = lsFields & "LOG_Remarks, "
                lsValues = lsValues & "@LOG_Remarks, "
                lstParameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@LOG_Remarks", lsBody))
            End If
            If Not String.IsNullOrEmpty(lsType) Then
                lsFields = lsFields & "LOG_Type, "
                lsValues = lsValues & "@LOG_Type, "
                lstParameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@LOG_Type", lsType))
            End If
            If Not String.IsNullOrEmpty(lsSeverity) Then
                lsFields = lsFields & "LOG_Severity, "
                lsValues = lsValues & "@LOG_Severity, "
                lstParameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@LOG_Severity", lsSeverity))
            End If

            Dim lsPar_OS As String = ""
            Try
                lsPar_OS = Environment.OSVersion.ToString.Trim
            Catch ex As Exception
            End Try
            If Not String.IsNullOrEmpty(lsPar_OS) Then
                lsFields = lsFields & "LOG_OSVersion, "
                lsValues = lsValues & "@LOG_OSVersion, "
                lstParameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@LOG_OSVersion", lsPar_OS))
            End If
            lsPar_OS = ""
            Try
                lsPar_OS = Environment.MachineName.ToString.Trim
            Catch ex As Exception
            End Try
            If Not String.IsNullOrEmpty(lsPar_OS) Then
                lsFields = lsFields & "LOG_Computer, "
                lsValues = lsValues & "@LOG_Computer, "
                lstParameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@LOG_Computer", lsPar_OS))
            End If
            lsPar_OS = ""
            Try
                lsPar_OS = Environment.UserName.ToString.Trim
            Catch ex As Exception
            End Try
            If Not String.IsNullOrEmpty(lsPar_OS) Then
                lsFields = lsFields & "LOG_User, "
                lsValues = lsValues & "@LOG_User, "
                lstParameters.Add(New MySql.Data.MySqlClient.MySqlParameter("@LOG_User", lsPar_OS))
            End If
            ' If every value were empty, Substring would get length -2 and throw, and the Catch
            ' would then suspend DB logging.
            Dim MySqlQuery As String = "Insert into Log (" & lsFields.Substring(0, lsFields.Length - 2) & ") VALUES (" & lsValues.Substring(0, lsValues.Length - 2) & ");"
            Dim myCommand As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(MySqlQuery, myConnection)
            ' All values travel as MySqlParameter objects; only the column names and placeholders
            ' are built into the SQL text.
            For Each objParameter As MySql.Data.MySqlClient.MySqlParameter In lstParameters
                myCommand.Parameters.Add(objParameter)
            Next
            myCommand.ExecuteNonQuery()
            myCommand = Nothing
        Catch ex As Exception
            ' Any failure, whether connecting, building or executing the insert, sets
            ' gbDONotLogDirect, so every later call in this run only writes to the local log.
            Call ToLog("Logging to DB is currently inoperative, Logging has been suspended until next startup of service: " & ex.Message.ToString)
            Call ToLog("message not logged to db: " & lsBody)
            gbDONotLogDirect = True
        Finally
            ' Finally closes the connection whenever it was created, including after a failed
            ' insert.
            If myConnection IsNot Nothing Then myConnection.Close()
        End Try
    End Sub

End Module
