' Watches the equipment data folder for .CRE files that are created or written, and refreshes the
' object overview on the main menu form for each such event. StartCREToegevoegd must run first,
' because it sets up and switches on the watcher. The path of the changed file is handed along but
' is not used when refreshing.
Imports System.IO

Public Class CREToegevoegd

    Private Sub FileWatcher_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileWatcher.Changed
        Call VerwerkCREToegevoegd(e.FullPath)
    End Sub

    Private Sub CREToegevoegd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub FileWatcher_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileWatcher.Created
        Call VerwerkCREToegevoegd(e.FullPath)
    End Sub

    Public Sub StartCREToegevoegd()
        Try
            With FileWatcher
                .Path = IO.Path.GetFullPath(gsDirCredoEquipmentData)
                .Filter = "*.CRE"
                .IncludeSubdirectories = False
                .NotifyFilter = IO.NotifyFilters.LastWrite
                ' Events are raised on the main menu form's thread, so the refresh can safely
                ' touch its controls.
                .SynchronizingObject = Algemeen.frmHoofdmenu
                .EnableRaisingEvents = True
            End With
        Catch ex As Exception
            ToLog("StartCREToegevoegd: " & ex.Message)
            ' The error box is shown only when running interactively, not in communication mode or
            ' as a service.
            If Not gbCommModus And Not gbStartFromService Then MessageBox.Show(ex.Message, gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Public Sub VerwerkCREToegevoegd(ByVal lsFile2 As String)
        Call Algemeen.frmHoofdmenu.mnObjectOverzichtVerversen_Click(Nothing, Nothing)
    End Sub
End Class
