Imports System.IO
''' <summary>
''' Watches the order-slip intermediate directory for .OPD files and passes each readable one to
''' VerwerkOpdrachtbonOpd, deleting the file afterwards.
''' </summary>
Public Class VerwerkOpdrachtbonnen

    ''' <summary>
    ''' Nothing is processed until this is called, because no events are raised before
    ''' EnableRaisingEvents is set. SynchronizingObject makes the handlers run on frmHoofdmenu's
    ''' thread, so files are handled one at a time and every Sleep below blocks that thread.
    ''' </summary>
    Public Sub StartVerwerkenOpdrachtbonnen()
        With FileWatcher
            .Path = IO.Path.GetFullPath(gsDirOpdrachtbonnenTussenbestand)
            .Filter = "*.OPD"
            .IncludeSubdirectories = False
            .NotifyFilter = System.IO.NotifyFilters.LastWrite
            .SynchronizingObject = frmHoofdmenu
            .EnableRaisingEvents = True
        End With

    End Sub

    ''' <summary>
    ''' One write can raise both Changed and Created, so a file may arrive here more than once; the
    ''' File.Exists check ends the later calls once the file has been deleted.
    ''' </summary>
    Private Sub FileWatcher_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileWatcher.Changed
        VerwerkOpdrachtbestand(e.FullPath)

    End Sub

    Private Sub FileWatcher_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileWatcher.Created
        VerwerkOpdrachtbestand(e.FullPath)

    End Sub

    Public Sub VerwerkOpdrachtbestand(ByVal lsFile As String)
        Dim lsStr() As String
        Dim ldtStart As Date
        Dim liMaxWachtTijd As Integer
        Dim lStream As StreamReader
        Dim lbFileRead As Boolean

        If Not File.Exists(lsFile) Then
            Exit Sub
        End If
        ' Lees bestaande inhoud
        ldtStart = Date.Now
        liMaxWachtTijd = 5 ' seconden
        lbFileRead = False
        ' The writer may still hold the file open, so a failed open or read is retried every 200
        ' ms. CInt rounds the elapsed seconds, so retrying stops after roughly 4.5 seconds,
        ' because 4.6 already rounds to 5.
        Do
            Try
                lStream = New StreamReader(lsFile, System.Text.Encoding.Default)
                lsStr = Split(lStream.ReadToEnd(), vbCrLf)
                lStream.Close()
                lbFileRead = True
                Exit Do
            Catch ex As Exception
            End Try
            'Warte 1/5 seconden en lees dan de datei opnieuw.
            Threading.Thread.Sleep(200)

        Loop Until CInt(Date.Now.Subtract(ldtStart).TotalSeconds) >= liMaxWachtTijd
        If lbFileRead AndAlso lsStr.Length > 0 Then
            Dim Insnaam, Nieuwact As String
            ' The instruction is taken from fields 8 and 9 of the first line only; any later lines
            ' are not inspected here.
            Insnaam = GetField(lsStr(0), CStr(8))
            Nieuwact = GetField(lsStr(0), CStr(9))
            ' If either field is empty, or the read never succeeded, the file is left in the
            ' directory untouched.
            If Insnaam <> "" And Nieuwact <> "" Then
                Call VerwerkOpdrachtbonOpd(lsFile, Insnaam, Nieuwact)
                Threading.Thread.Sleep(500)
                ' A failed delete is ignored, leaving the file in place.
                Try
                    File.Delete(lsFile)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub


    Private Sub VerwerkOpdrachtbonnen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
