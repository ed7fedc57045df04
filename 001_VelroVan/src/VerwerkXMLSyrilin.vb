' Imports a file from another system as XML and files it away according to the result. FileWatcher
' events pass each file path to VerwerkEenImportFile. That method sets up an importer from global
' folder settings, the schema and the log settings, then runs it. On failure the file is renamed
' aside and an email goes out. On success the file and a directory with the same base name are
' moved into the backup folder, and an email goes out if the reported inspector is not in the
' global inspector list. Start and end log lines share one time-based ID.
Imports MideRen
Public Class VerwerkXMLSyrilin

    Private Sub FileWatcher_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileWatcher.Changed
        ' Creating a file can raise both Created and Changed, so the same path can arrive here
        ' twice. The existence check at the start of VerwerkEenImportFile makes a later call exit
        ' once the file has been moved or deleted.
        Me.VerwerkEenImportFile(e.FullPath)

    End Sub

    Private Sub FileWatcher_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileWatcher.Created
        Me.VerwerkEenImportFile(e.FullPath)

    End Sub

    Private Sub VerwerkXMLSyrilin_Load(sender As Object, e As EventArgs) Handles Me.Load


    End Sub

    Public Sub VerwerkEenImportFile(ByVal lsFile As String)

        ' Exits quietly when the file is already gone, for example after it was handled by an
        ' earlier event.
        If Not IO.File.Exists(lsFile) Then Exit Sub

        ' Uses the 12-hour "hh" clock only to pair the start and end log lines. The ID repeats for
        ' runs at the same second and for runs twelve hours apart.
        Dim lsIDNr As String = Format(Now, "hhmmss")
        ToLog("VerwerkXMLSyrilin Start ID(" & lsIDNr & ") " & lsFile)

        Dim loXMLImporter As New RALVORIA_Syrilin_Import
        Try

            Dim lsErrMsg As String
            With loXMLImporter
                .Authentication = "VELROVAN|" & Format(Now, "yyyyMMddhhmm")
                .XMLFile = lsFile
                .XSDSchema = gsDirConfig & "Syrilin-Export.xsd"
                .LogFile = gsDumpfile
                .CommunicationFolderSent = gsDirDataSend
                .ConfigurationFolder = gsDirConfig
            End With

            ' lsErrMsg starts as Nothing. VB treats Nothing as equal to "", so the checks below
            ' handle an unset message and an empty one the same way.
            If Not loXMLImporter.StartImport(lsErrMsg) Then
                ToLog("VerwerkXMLSyrilin Retour ontvangen FALSE")
                If lsErrMsg <> "" Then
                    ToLog("VerwerkXMLSyrilin lsMsg=" & lsErrMsg)
                End If

                If lsErrMsg = "" Then lsErrMsg = "Onbekend"
                'Email maken. Eerst foutenlog verplaatsen zodat die niet nog een keer aan de lijst van te verwerken bestanden wordt toegevoegd.

                If IO.File.Exists(lsFile.Substring(0, lsFile.Length - 3) & "xml_BackupAfterError") Then IO.File.Delete(lsFile.Substring(0, lsFile.Length - 3) & "xml_BackupAfterError")
                ' Replaces the last three characters of the path, so C:\in\a.xml becomes
                ' C:\in\a.xml_BackupAfterError. File.Move throws if the target exists, which is
                ' why an old copy is deleted first. A failure here jumps to the outer Catch and no
                ' email is sent.
                IO.File.Move(lsFile, lsFile.Substring(0, lsFile.Length - 3) & "xml_BackupAfterError")

                ' A dialog appears only in an interactive run, meaning neither communication mode
                ' nor service start is set.
                If Not gbCommModus And Not gbStartFromService Then
                    MessageBox.Show("Het volgende XML importbestand uit Syrilin kan niet goed geimporteerd worden omdat er " &
                                    "fouten zijn in de data." & vbCrLf & vbCrLf &
                                    "Betreft bestand: '" & lsFile & "'" & vbCrLf &
                                    "Foutmelding: " & lsErrMsg, gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                'Email
                Dim lsMsg As String = "Er is een fout opgetreden tijdens het verwerken van een import XML bestand van Syrilin!" & vbCrLf & vbCrLf
                lsMsg &= "Betreft bestand: '" & lsFile & "'" & vbCrLf &
                         "Foutmelding: " & lsErrMsg
                Dim liSMTPPort As Integer = 25
                ' If the configured port cannot convert to an Integer, the default 25 stays in
                ' place.
                Try : liSMTPPort = gsEmailSMTPPort : Catch ex As Exception : End Try
                Dim lsEmailAan As String = gsXMLSyrilinEmailAan
                If lsEmailAan = "" Then
                    lsEmailAan = "Helpdesk@helpdesk.example"
                End If
                ' The helpdesk address is always appended. When nothing is configured, the list
                ' holds that address twice.
                lsEmailAan &= ";Helpdesk@helpdesk.example"

                Dim lsSendErr As String = SendMail("Fout tijdens automatische import XML bestand uit Syrilin",
                                               lsMsg,
                                               lsEmailAan,
                                               lsEmailAan,
                                               "", gsEmailSMTP, liSMTPPort,
                                               gsEmailVan, gsEmailVanNaam, gsEmailVanAntwoordAdres, "")

            Else
                ToLog("VerwerkXMLSyrilin Retour ontvangen TRUE")

                Dim lsNaam As String = lsFile.Substring(lsFile.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
                ' C:\in\abc.xml gives "abc". A file name with no dot makes Substring throw, and
                ' the outer Catch takes over before any backup is made.
                lsNaam = lsNaam.Substring(0, lsNaam.LastIndexOf("."))
                ' Overwrites an existing backup of the same name. The backup folder setting must
                ' end with a separator, since it is joined by plain concatenation.
                IO.File.Copy(lsFile, gsDirXMLSyrilinImportBackup & lsNaam & ".XML", True)

                Try
                    ' A failed delete is only logged, and the remaining steps still run.
                    IO.File.Delete(lsFile)
                Catch ex As Exception
                    ToLog("VerwerkXMLSyrilin Error verwijderen XML lukt niet: " & ex.Message)
                End Try

                ' The path without its extension is treated as a companion directory, so
                ' C:\in\abc.xml leads to C:\in\abc.
                lsFile = lsFile.Substring(0, lsFile.LastIndexOf("."))
                If IO.Directory.Exists(lsFile) Then
                    If IO.Directory.Exists(gsDirXMLSyrilinImportBackup & lsNaam) Then
                        Dim loDir As New System.IO.DirectoryInfo(gsDirXMLSyrilinImportBackup & lsNaam)
                        Dim arrFiles As System.IO.FileInfo() = loDir.GetFiles("*.*")
                        If arrFiles.Length > 0 Then
                            For Each filX In arrFiles
                                Try
                                    ' Clearing the attributes lets read-only files be deleted.
                                    ' Failures on single files are ignored, and the recursive
                                    ' delete below removes whatever is left.
                                    IO.File.SetAttributes(filX.FullName, IO.FileAttributes.Normal)
                                    IO.File.Delete(filX.FullName)
                                Catch
                                End Try
                            Next
                        End If

                        ' Directory.Move throws if the target exists, so the old backup directory
                        ' is removed first. This delete is not guarded, so a failure skips the
                        ' move and the inspector check.
                        System.IO.Directory.Delete(gsDirXMLSyrilinImportBackup & lsNaam, True)
                    End If
                    Try
                        System.IO.Directory.Move(lsFile, gsDirXMLSyrilinImportBackup & lsNaam)
                    Catch ex As Exception
                        ToLog("VerwerkXMLSyrilin Error verplaatsen directory lukt niet: " & ex.Message)
                    End Try
                End If

                'Moet worden opgezocht om te kijken of het een wel of niet bekende inspecteur betreft.
                Dim lsInspecteur As String = loXMLImporter.Inspector
                Dim lbGevonden As Boolean = False
                For i = 1 To giNrInspectorInfo
                    ' Names match after trimming and ignoring case. The inspector array is read
                    ' from index 1 to giNrInspectorInfo, so a count of 0 makes every inspector
                    ' unknown.
                    If gsInspectorInfo(i).Nickname.Trim.ToLower = lsInspecteur.Trim.ToLower Then
                        lbGevonden = True
                        Exit For
                    End If
                Next

                If Not lbGevonden Then
                    'Email maken
                    Dim lsMsg As String = "Er is een XML importbestand van Syrilin verwerkt door RALVORIA Server met een onbekende naam van de inventariseerder!" & vbCrLf & vbCrLf
                    lsMsg &= "Betreft inventariseerder: '" & lsInspecteur & "'" & vbCrLf & vbCrLf
                    Dim lsInspecteurs As String = ""
                    For i = 1 To giNrInspectorInfo
                        If lsInspecteurs <> "" Then lsInspecteurs &= ", "
                        ' Builds a comma-separated list of known names for the email, for example
                        ' "Ann, Bob".
                        lsInspecteurs &= gsInspectorInfo(i).Nickname
                    Next
                    lsMsg &= "De momenteel bekende inventariseerders zijn: " & lsInspecteurs & vbCrLf & vbCrLf
                    lsMsg &= "Pas de configuratie aan zodat de onbekende inspecteur wordt toegevoegd. Herstart vervolgens de service." & vbCrLf & vbCrLf
                    lsMsg &= "Dit is een automatisch aangemaakt bericht door RALVORIA Server"
                    Dim liSMTPPort As Integer = 25
                    Try : liSMTPPort = gsEmailSMTPPort : Catch ex As Exception : End Try
                    Dim lsEmailAan As String = gsXMLSyrilinEmailAan
                    If lsEmailAan = "" Then
                        lsEmailAan = "Helpdesk@helpdesk.example"
                    End If
                    lsEmailAan &= ";Helpdesk@helpdesk.example"

                    Dim lsSendErr As String = SendMail("Belangrijke melding uit RALVORIA Server!",
                                               lsMsg,
                                               lsEmailAan,
                                               lsEmailAan,
                                               "", gsEmailSMTP, liSMTPPort,
                                               gsEmailVan, gsEmailVanNaam, gsEmailVanAntwoordAdres, "")
                End If
            End If
        Catch ex As Exception
            ' Any exception is logged and, in an interactive run, shown in a dialog. No email is
            ' sent on this path.
            ToLog("VerwerkXMLSyrilin Error tijdens verwerken import: " & ex.Message)
            If Not gbCommModus And Not gbStartFromService Then
                MessageBox.Show("VerwerkXMLSyrilin Error tijdens verwerken import: " & ex.Message, gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Try

        Try
            loXMLImporter = Nothing
        Catch ex As Exception
        End Try

        ' Runs after both outcomes and after a caught exception, closing the log pair opened with
        ' the same ID.
        ToLog("VerwerkXMLSyrilin Einde ID(" & lsIDNr & ")")
    End Sub

End Class
