''' <summary>
''' Watches the changes directory for files ending in .LWI2 and, whenever one is created or
''' last-written, processes the companion file whose path is the same minus its final character.
''' StartVerwerkenWijzigingen must run first, since it sets the path and filter and switches events
''' on. VerwerkGewijzigdeWijzigingen reads the .LWI2 file, retrying until it can be opened. It takes
''' the file's first line as an id and passes it with the companion path to SendEmailWijzigingen,
''' which fills in a message and a sent flag. Depending on that flag, copies of the companion file
''' in two other directories are removed, the message goes to the main menu's status bar, and both
''' files are deleted.
''' </summary>
Public Class VerwerkWijzigingen

#Region "FileSystemWatcher"

    ''' <summary>
    ''' The class will start a filesystemwatcher that looks into the directory where the logfiles of LWI are stored
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub StartVerwerkenWijzigingen()
        With Me.FileWatcher
            .Path = IO.Path.GetFullPath(gsDirWijzigingenTussenbestand)
            .Filter = "*.LWI2"
            .IncludeSubdirectories = False
            .NotifyFilter = IO.NotifyFilters.LastWrite
            ' Events are raised on the main menu form's thread, so the status-bar update runs
            ' there and so do the retry sleeps below.
            .SynchronizingObject = frmHoofdmenu
            .EnableRaisingEvents = True
        End With
        Exit Sub
    End Sub

    Private Sub FileWatcher_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileWatcher.Changed
        Me.VerwerkGewijzigdeWijzigingen(e.FullPath)
    End Sub

    Private Sub FileWatcher_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileWatcher.Created
        Me.VerwerkGewijzigdeWijzigingen(e.FullPath)
    End Sub

    Public Sub VerwerkGewijzigdeWijzigingen(lsFile2 As String)
        ' For example, "C:\x\A12.LWI2" gives "C:\x\A12.LWI". Without that companion file, nothing
        ' is done.
        Dim lsFile1 As String = lsFile2.Substring(0, lsFile2.Length - 1)

        If Not System.IO.File.Exists(lsFile1) Then
            Exit Sub
        End If

        Dim starttime As Date = Date.Now
        Dim maxseconds As Integer = 5
        Dim lbFileIsReady As Boolean = False
        Dim laTekst() As String = Nothing
        ' The writer may still hold the file open, so a failed open or read is ignored and retried
        ' every 200 ms. CInt rounds the elapsed time, so retries stop once about 4.5 seconds have
        ' passed.
        Do
            Dim file_reader As IO.StreamReader
            Try
                file_reader = New IO.StreamReader(lsFile2, System.Text.Encoding.Default)
                laTekst = Split(file_reader.ReadToEnd, vbCrLf)
                file_reader.Close()
                lbFileIsReady = True
                Exit Do
            Catch Ex As Exception
            End Try
            Threading.Thread.Sleep(200)
        Loop While CInt(Date.Now.Subtract(starttime).TotalSeconds) < maxseconds

        Dim lsMelding As String
        If lbFileIsReady AndAlso laTekst.Length > 0 Then
            Dim lsGlobalId As String = laTekst(0)
            ' With an empty first line, no mail is sent and both files stay in place.
            If lsGlobalId <> "" Then
                Dim lbMeldingVerzonden As Boolean = True
                SendEmailWijzigingen(lsFile1, lsGlobalId, lsMelding, lbMeldingVerzonden)

                '---Na het verzenden van de e-mail het bestand verwijderen
                If lbMeldingVerzonden = False Then
                    Dim lsFile As String = gsDirResultsPocketLRS & System.IO.Path.GetFileName(lsFile1)
                    System.IO.File.Delete(lsFile)
                    lsFile = gsDirWijzigingen & System.IO.Path.GetFileName(lsFile1)
                    System.IO.File.Delete(lsFile)
                End If

                '---Overzicht van de opgenomen wijzigingen
                If lsMelding <> "" Then
                    lsMelding = lsMelding & " " & Algemeen.TEKST(347) & " '" & System.IO.Path.GetFileNameWithoutExtension(lsFile1) & "'"
                    frmHoofdmenu.StatusText(lsGlobalId & ": " & lsMelding, False, True)
                End If

                ' Any error while deleting is ignored, so a locked file stays in place for a later
                ' event.
                Try
                    System.IO.File.Delete(lsFile2)
                    System.IO.File.Delete(lsFile1)
                Catch ex As Exception
                End Try
            End If
        End If
        Exit Sub
    End Sub

#End Region 'FileSystemWatcher

    Private Sub VerwerkWijzigingen_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
