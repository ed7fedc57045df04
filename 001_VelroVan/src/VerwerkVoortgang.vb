Imports System.IO
''' <summary>
''' Watches the progress intermediate directory for .VG files and shows each non-empty line as
''' status text on the main menu, then deletes the file.
''' </summary>
Public Class VerwerkVoortgang

    ''' <summary>
    ''' Must be called to start watching. SynchronizingObject makes the handlers run on
    ''' frmHoofdmenu's thread.
    ''' </summary>
    Public Sub StartVerwerkenVoortgang()
        With FileWatcher
            .Path = IO.Path.GetFullPath(gsDirVoortgangTussenbestand)
            .Filter = "*.VG"
            .IncludeSubdirectories = False
            .NotifyFilter = System.IO.NotifyFilters.LastWrite
            .SynchronizingObject = frmHoofdmenu
            .EnableRaisingEvents = True
        End With

    End Sub

    Private Sub FileWatcher_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileWatcher.Changed
        VerwerkVoortgangbestand(e.FullPath)

    End Sub

    ''' <summary>
    ''' Both events lead to the same processing; the File.Exists check stops repeat calls once the
    ''' file is gone.
    ''' </summary>
    Private Sub FileWatcher_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileWatcher.Created
        VerwerkVoortgangbestand(e.FullPath)

    End Sub

    Private Sub VerwerkVoortgang_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub VerwerkVoortgangbestand(ByVal lsFile As String)
        Dim lsStr() As String
        Dim ldtStart As Date
        Dim liMaxWachtTijd, i As Integer
        Dim lStream As StreamReader
        Dim lbFileRead As Boolean

        If Not File.Exists(lsFile) Then
            Exit Sub
        End If
        ' Lees bestaande inhoud
        ldtStart = Date.Now
        liMaxWachtTijd = 5 ' seconden
        lbFileRead = False
        ' Retries immediately until roughly 4.5 seconds have passed (CInt rounds the elapsed
        ' seconds). Each failed attempt writes its own log line, so a locked file can produce many
        ' entries.
        Do
            Try
                lStream = New StreamReader(lsFile, System.Text.Encoding.Default)
                lsStr = Split(lStream.ReadToEnd(), vbCrLf)
                lStream.Close()
                lbFileRead = True
                Exit Do
            Catch ex As Exception
                ToLog("     in VerwerkVoorgangbestand ex=" & ex.Message)
            End Try
        Loop Until CInt(Date.Now.Subtract(ldtStart).TotalSeconds) >= liMaxWachtTijd
        If lbFileRead = True Then
            If lsStr.Length > 0 Then
                For i = 1 To lsStr.Length
                    If lsStr(i - 1) <> "" Then
                        ' Lines are passed on one by one, in file order, and empty lines are
                        ' skipped.
                        frmHoofdmenu.StatusText(lsStr(i - 1), False, False)
                    End If
                Next i
            End If
            ' Deletion happens only after a successful read; otherwise the file stays. A failed
            ' delete is ignored.
            Try
                File.Delete(lsFile)
            Catch ex As Exception
            End Try
        End If

    End Sub
End Class
