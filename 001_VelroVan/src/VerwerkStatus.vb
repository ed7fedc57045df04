Imports System.IO
''' <summary>
''' Watches the status intermediate directory for .ST files. Each line of such a file is a
''' pipe-separated record, and its first field selects the inspector status update or version
''' registration to run.
''' </summary>
Public Class VerwerkStatus

    ''' <summary>
    ''' Must be called before any .ST file is handled. The handlers run on frmHoofdmenu's thread, as
    ''' in the order-slip watcher.
    ''' </summary>
    Public Sub StartVerwerkenStatus()
        With FileWatcher
            .Path = IO.Path.GetFullPath(gsDirStatusTussenbestand)
            .Filter = "*.ST"
            .IncludeSubdirectories = False
            .NotifyFilter = System.IO.NotifyFilters.LastWrite
            .SynchronizingObject = frmHoofdmenu
            .EnableRaisingEvents = True
        End With

    End Sub

    Private Sub FileWatcher_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileWatcher.Changed
        VerwerkStatusbestand(e.FullPath)

    End Sub

    ''' <summary>
    ''' Created and Changed may both fire for one file; after the first call deletes it, File.Exists
    ''' stops the second.
    ''' </summary>
    Private Sub FileWatcher_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileWatcher.Created
        VerwerkStatusbestand(e.FullPath)

    End Sub

    Public Sub VerwerkStatusbestand(ByVal lsFile As String)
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
        ' Unlike the order-slip reader, this loop retries immediately without pausing, until
        ' roughly 4.5 seconds have passed (CInt rounds the elapsed time).
        Do
            Try
                lStream = New StreamReader(lsFile, System.Text.Encoding.Default)
                lsStr = Split(lStream.ReadToEnd(), vbCrLf)
                lStream.Close()
                lbFileRead = True
                Exit Do
            Catch ex As Exception
            End Try
        Loop Until CInt(Date.Now.Subtract(ldtStart).TotalSeconds) >= liMaxWachtTijd
        If lbFileRead = True Then
            If lsStr.Length > 0 Then
                Dim lsSplit() As String
                ' Lines are visited by 1-based counter and read as i - 1; empty lines, such as the
                ' one after a trailing CrLf, are skipped.
                For i = 1 To lsStr.Length
                    If lsStr(i - 1) <> "" Then
                        lsSplit = Split(lsStr(i - 1), "|")
                        ' Padding to 11 elements lets fields 1 to 4 be indexed even on short
                        ' lines, and fields past index 10 are dropped. For example, "send|A|B|C"
                        ' becomes 11 entries with entry 4 Nothing. In VB, Nothing compares equal
                        ' to "", so a missing field counts as empty.
                        ReDim Preserve lsSplit(10)
                        If lsSplit(0) <> "" Then
                            If lsSplit(0).ToUpper = "SEND" Then
                                ' Fields 1 to 3 must be filled, while field 4 may be empty or
                                ' missing and is passed on as it is.
                                If lsSplit(0) <> "" And lsSplit(1) <> "" And lsSplit(2) <> "" And lsSplit(3) <> "" Then
                                    Call frmHoofdmenu.VerwerkVerzondenStatusInspecteur(lsSplit(1), lsSplit(2), lsSplit(3), lsSplit(4))
                                End If
                            ElseIf lsSplit(0).ToUpper = "RECEIVE" Then
                                If lsSplit(0) <> "" And lsSplit(1) <> "" And lsSplit(2) <> "" And lsSplit(3) <> "" And lsSplit(3) <> "" Then
                                    Call frmHoofdmenu.VerwerkOntvangenStatusInspecteur(lsSplit(1), lsSplit(2), lsSplit(3), lsSplit(4))
                                End If
                            ElseIf lsSplit(0).ToUpper = "VERSION" Then
                                'Version info ontvangen , save it in iniFile , regio is Nickname
                                If lsSplit(1) <> "" And lsSplit(2) <> "" Then
                                    ' Stays -1 when no inspector's nickname matches field 1. The
                                    ' comparison ignores case and surrounding spaces, and the
                                    ' inspector table is searched from index 1 to
                                    ' giNrInspectorInfo.
                                    Dim insIndex As Integer = -1
                                    Dim myIniFile As iniFile
                                    For liIndex As Integer = 1 To giNrInspectorInfo
                                        If gsInspectorInfo(liIndex).Nickname.Trim.ToLower = lsSplit(1).Trim.ToLower Then
                                            insIndex = liIndex
                                            Exit For
                                        End If
                                    Next
                                    ' The version and the current time are stored under field 1
                                    ' exactly as received, untrimmed. CStr(Now) formats the time
                                    ' using the current culture.
                                    myIniFile = New iniFile(gsDirConfig & "VersionPocketLRS.ini")
                                    myIniFile.WriteString(lsSplit(1), "Version", lsSplit(2))
                                    myIniFile.WriteString(lsSplit(1), "Date", CStr(Now))
                                    myIniFile = Nothing

                                    ' The inspector's data is only reloaded when a match was
                                    ' found; the ini entries are written either way.
                                    If insIndex > -1 Then
                                        frmHoofdmenu.LoadInspecteurGegevens(insIndex)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next i
            End If
            ' The file is deleted after any successful read, whatever its lines contained. If the
            ' read never succeeded, the file stays, and a failed delete is ignored.
            Try
                File.Delete(lsFile)
            Catch ex As Exception
            End Try
        End If

    End Sub

    Private Sub VerwerkStatus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
