' Checks the licence protection and sets up logging and file helpers. BBI fills fixed-layout
' character buffers, passes them to VERPROT32CALL and VERNLW32CALL, and reads result bytes back
' out of the same buffers. From those bytes it sets the gsModus* feature flags and gsSerialNumber,
' shows warnings, or ends the process. ToLog writes output only after OpenLogFile has set
' gbErrorLog. Zip and DeleteFiles report their progress through ToLog. Zip packs files with
' SharpZipLib, and DeleteFiles clears matching files from a folder.
#Region "Imports"
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Diagnostics
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports MideRen
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Configuration.Install

#End Region


Partial Module Algemeen

#Region "Modus"


    ''' <summary>
    ''' Runs the check loop at most twice: lsDrive is -1 on the first pass and 0 on the second. The
    ''' first pass runs from the SCLicense folder, and the second runs from the directory that was
    ''' current on entry, saved in lsDrvPath. Fatal results end the whole process with End. The one
    ''' exception is a second-pass failure when lbShowMessage is False: then lbLicentieCheckOK is
    ''' set False and the sub returns.
    ''' </summary>
    Public Sub BBI(ByVal lbShowMessage As Boolean, ByRef lbLicentieCheckOK As Boolean)

#Region "Check protection and if TEST or FULL (=RUN)"

        Dim lsProt As String = Nothing
        lbLicentieCheckOK = True

        Dim lsDrvPath As String = CurDir()
        Dim lsDrive As Integer = -1
        Dim lsVolumeSerial As String

        ' Declared as Integer but assigned False (0) here and 1 by the error handler, so comparing
        ' it with False tests whether the handler ran.
        Dim bStopCheck As Integer
        Dim lsDir As String
        Do
            bStopCheck = False
            'Enable attempt again
            If lsDrive = -1 Then
                'First try from path public application data\SCLicense
                Dim path As New System.Text.StringBuilder(300)
                Dim hr As Long = SHGetFolderPath(IntPtr.Zero, 35, IntPtr.Zero, 0, path)
                lsDir = path.ToString
                lsDir = ProperPath(lsDir) & "SCLicense"
                ToLog("sPath=" & lsDir)
                ' If the drive or directory change fails, the BBI label sets bStopCheck and Resume
                ' Next continues. This pass then skips the protection call and goes back to
                ' lsDrvPath.
                On Error GoTo BBI
                ChDrive(Left(lsDir, 2))
                ChDir(lsDir)
                On Error GoTo 0
            End If
            ToLog("CurDir()=" & CurDir())
            If bStopCheck = False Then
                'DRIVER//////////////////
                'First time check database
                lsProt = StrDup(784, Chr(0))
                Mid(lsProt, 1, 1) = Chr(1)
                Mid(lsProt, 8, 1) = Chr(0)
                If lsDrive = 1 Then
                    Mid(lsProt, 17, 1) = Chr(lsDrive)
                Else
                    If lsDrive = -1 Then
                        Mid(lsProt, 17, 1) = ChrW(Asc(Left(CurDir.ToUpper, 1)) - Asc("A") + 1)
                    Else
                        Mid(lsProt, 17, 1) = ChrW(Asc(Left(CurDir.ToUpper, 1)) - Asc("A") + 1)
                    End If
                End If
                Mid(lsProt, 19, 8) = "LRSSERV" & Chr(0)
                Mid(lsProt, 33, 1) = Chr(1)
                Mid(lsProt, 34, 1) = Chr(0)
                Mid(lsProt, 39, 1) = Chr(2)
                Mid(lsProt, 41, 1) = Chr(1)
                Mid(lsProt, 48, 1) = Chr(0)
                Mid(lsProt, 102, 1) = Chr(0)
                Mid(lsProt, 113, 1) = Chr(6)
                Mid(lsProt, 114, 6) = "ARABAS"
                On Error GoTo BBI
                ' The buffer is filled in place by the call, and every check below reads its
                ' result bytes at fixed positions.
                VERPROT32CALL(lsProt)
                On Error GoTo 0

                'Read DATABASE
                If Asc(Mid(lsProt, 145, 1)) > 0 And Asc(Mid(lsProt, 145, 1)) <= 15 Then
                    Dim NrOfCharacters As Integer = Asc(Mid(lsProt, 145, 1))
                    Dim UserField As String
                    UserField = Mid(lsProt, 146, NrOfCharacters).ToUpper.Trim
                    ToLog("User field=" & UserField)
                    If UserField <> "" Then
                        ' Position 1 is inverted compared with the rest: anything but "0" becomes
                        ' "1". Positions 2-8 are on only when exactly "1", and a position past the
                        ' end of a short field reads "" and becomes "0". For example, "10100001"
                        ' turns on database, BSTCEPLUS and Syrilin.
                        gsModusDatabase = Left(UserField, 1)
                        If gsModusDatabase = "0" Then gsModusDatabase = "0" Else gsModusDatabase = "1"
                        gsModusPOCKETLRS = Mid(UserField, 2, 1)
                        If gsModusPOCKETLRS <> "1" Then gsModusPOCKETLRS = "0"
                        gsModusBSTCEPLUS = Mid(UserField, 3, 1)
                        If gsModusBSTCEPLUS <> "1" Then gsModusBSTCEPLUS = "0"
                        gsModusASBEST = Mid(UserField, 4, 1)
                        If gsModusASBEST <> "1" Then gsModusASBEST = "0"
                        gsModusPlanningDef = Mid(UserField, 5, 1)
                        If gsModusPlanningDef <> "1" Then gsModusPlanningDef = "0"
                        gsModusCredo = Mid(UserField, 6, 1)
                        If gsModusCredo <> "1" Then gsModusCredo = "0"
                        gsModusUpdatesFieldSoftware = Mid(UserField, 7, 1)
                        If gsModusUpdatesFieldSoftware <> "1" Then gsModusUpdatesFieldSoftware = "0"

                        gsModusSyrilin = Mid(UserField, 8, 1)
                        If gsModusSyrilin <> "1" Then gsModusSyrilin = "0"
                    End If
                End If

                'Softkey not found
                If Asc(Mid(lsProt, 2, 1)) <> 255 Then
                    If lsDrive = 0 Then
                        'DRIVER//////////////////8
                        'Only showmessage if not started as Windows Service andat least ones checked on the disk.
                        If lbShowMessage = False Then
                            lbLicentieCheckOK = False
                            Exit Sub
                        End If
                        ' End terminates the whole application immediately. It does not just leave
                        ' this sub.
                        MessageBox.Show(TEKST(60) & Str(Asc(Mid(lsProt, 2, 1))) & "). " & TEKST(61) & System.Environment.NewLine & System.Environment.NewLine & TEKST(191) & " " & gsVersie, gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End
                    Else
                        'Go back to backuppath and check if other drive has a good supportfile
                        ChDrive(Left(lsDrvPath, 1).ToUpper & ":")
                        ChDir(lsDrvPath)
                    End If
                Else
                    Exit Do
                End If
            Else
                If lsDrive = -1 Then
                    'Go back to backuppath and check if other drive has a good supportfile
                    ChDrive(Left(lsDrvPath, 1).ToUpper & ":")
                    ChDir(lsDrvPath)
                End If
            End If
            lsDrive = lsDrive + 1
        Loop While lsDrive <= 0
        ToLog("BBI Vervolg")

        gsSerialNumber = ""
        ' Byte 3 equal to 0 is fatal. Otherwise bytes 49 to 58, trimmed, become gsSerialNumber.
        If Asc(Mid(lsProt, 3, 1)) = 0 Then
            'DRIVER/////////////////////////////////////
            MessageBox.Show(TEKST(62) & System.Environment.NewLine & TEKST(191) & " " & gsVersie, gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        Else
            lsVolumeSerial = Trim(Mid(lsProt, 49, 10))
            gsSerialNumber = lsVolumeSerial
        End If
        Dim llerror As Double
        ' llerror is -1 when byte 7 is 0. Otherwise bytes 35 and 36 form a low/high pair: values 3
        ' and 1 give 3 + 256 = 259.
        If Asc(Mid(lsProt, 7, 1)) = 0 Then
            llerror = -1
        Else
            Dim llDagen As Double
            Dim llDagen1 As Double
            Dim llDagen2 As Double
            llDagen1 = Asc(Mid(lsProt, 35, 1))
            llDagen2 = Asc(Mid(lsProt, 36, 1))
            llDagen = 256 * llDagen2
            llerror = llDagen1 + llDagen
            'DRIVER/////////////////////////
            If Asc(Mid(lsProt, 37, 1)) = 1 Then
                MessageBox.Show(TEKST(63) & System.Environment.NewLine & TEKST(191) & " " & gsVersie, gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End
            End If
        End If

        ' Only when byte 107 is non-zero, byte 108 decides what happens. A value of 0 continues, 2
        ' shows TEKST(64) and ends, and any other value shows TEKST(63) and ends. The block below
        ' does the same with bytes 40 and 38.
        If Asc(Mid(lsProt, 107, 1)) = 0 Then
        Else
            Select Case Asc(Mid(lsProt, 108, 1))
                Case 0
                Case 2
                    'DRIVER/////////////////////////
                    MessageBox.Show(TEKST(64) & System.Environment.NewLine & TEKST(191) & " " & gsVersie, gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End
                Case Else
                    'DRIVER/////////////////////////
                    MessageBox.Show(TEKST(63) & System.Environment.NewLine & TEKST(191) & " " & gsVersie, gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End
            End Select
        End If
        If Asc(Mid(lsProt, 40, 1)) = 0 Then
        Else
            Select Case Asc(Mid(lsProt, 38, 1))
                Case 0
                Case 2
                    'DRIVER/////////////////////////
                    MessageBox.Show(TEKST(64) & System.Environment.NewLine & TEKST(191) & " " & gsVersie, gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End
                Case Else
                    'DRIVER/////////////////////////
                    MessageBox.Show(TEKST(63) & System.Environment.NewLine & TEKST(191) & " " & gsVersie, gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End
            End Select
        End If
        ToLog("BBI Vervolg A")

        ' A separate 128-character buffer for VERNLW32CALL, also read back in place after the
        ' call.
        Dim lsNlw As String
        lsNlw = StrDup(128, Chr(0))
        Mid(lsNlw, 1, 1) = Chr(1)
        Mid(lsNlw, 3, 1) = Chr(0)
        Mid(lsNlw, 8, 1) = Chr(1)
        Mid(lsNlw, 19, 8) = "LRSSERV" & Chr(0)
        VERNLW32CALL(lsNlw)

        ' Result byte 2 passes when it is 255 or 1. Any other value is shown, then byte 39 of
        ' lsProt is set to 1 and sent through VERPROT32CALL once more before the process ends.
        If Asc(Mid(lsNlw, 2, 1)) = 255 Then
        ElseIf Asc(Mid(lsNlw, 2, 1)) = 1 Then
        Else
            'DRIVER///////////////////////////////
            MessageBox.Show(TEKST(65) & " " & Str(Asc(Mid(lsNlw, 2, 1))) & System.Environment.NewLine & TEKST(191) & " " & gsVersie, gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Mid(lsProt, 39, 1) = Chr(1)
            VERPROT32CALL(lsProt)
            End
        End If

        ' Only the 255 result reaches this check. A non-zero byte 7 in lsNlw then ends the process
        ' in the same way as above.
        If Asc(Mid(lsNlw, 2, 1)) <> 1 Then
            If Asc(Mid(lsNlw, 7, 1)) = 0 Then
            Else
                'DRIVER////////////////////////
                MessageBox.Show(TEKST(66), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Mid(lsProt, 39, 1) = Chr(1)
                VERPROT32CALL(lsProt)
                End
            End If
        End If
        ' Only llerror values 1 to 5 show a notice. A value of 1 shows TEKST(67), and 2 to 5 show
        ' llerror-1, so 4 displays 3. The values -1 and anything above 5 show nothing.
        If llerror >= 1 And llerror <= 5 Then
            If llerror = 1 Then
                'DRIVER////////////////////////
                MessageBox.Show(TEKST(67), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                'DRIVER////////////////////////
                MessageBox.Show(TEKST(68) & " " & Str(llerror - 1) & " " & TEKST(69), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
        ToLog("BBI Vervolg B")
        ' Returns to the directory saved on entry, and errors here are ignored.
        On Error Resume Next
        ChDrive(Left(lsDrvPath, 1).ToUpper & ":")
        ChDir(lsDrvPath)
        On Error GoTo 0
        Exit Sub

' Shared handler for the On Error GoTo statements above. It flags the pass as stopped, logs the
' error and resumes at the statement after the one that failed.
BBI:
        bStopCheck = 1
        ToLog(Err.Description)
        Resume Next

#End Region

    End Sub

    Public Sub OpenLogFile()

        ' Logging is on only when VelroVan.log already exists in gsDirConfig. The file is deleted
        ' so each run starts a fresh log; without it, ToLog does nothing.
        gbErrorLog = False
        If System.IO.File.Exists(gsDirConfig & "VelroVan.log") = True Then
            ' Event log entries are written only when running as a service.
            If gbStartFromService Then EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: VelroVan.log exists", EventLogEntryType.Information)
            gbErrorLog = True
            System.IO.File.Delete(gsDirConfig & "VelroVan.log")
            gbOpenLogFileMsg = True
            If gbStartFromService Then EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: VelroVan.log started", EventLogEntryType.Information)
        End If

    End Sub
    Public Sub ToLog(ByVal lsText As String)

        If gbErrorLog = False Then Exit Sub
        ' Until gsDumpfile is set, lines go to VelroVan.log and are also kept in gsBewaarLogInfo.
        ' Write failures are ignored.
        If gsDumpfile = "" Then
            'log not initialised yet
            Try
                ' FileMode.Append creates the file when it is missing. ToLog is only active if
                ' OpenLogFile found the file, so the first line written here recreates it.
                Dim fs As FileStream = New FileStream(gsDirConfig & "VelroVan.log", FileMode.Append)
                Dim sw As New StreamWriter(fs) With {.NewLine = vbCrLf}
                sw.WriteLine(lsText)
                sw.Close()
                fs.Close()
            Catch
            End Try

            If gbWriteConsoleLog = True Then ToConsole("LOG: " & lsText)
            ' gsBewaarLogInfo keeps every line logged before gsDumpfile is set, each followed by
            ' CRLF.
            gsBewaarLogInfo = gsBewaarLogInfo & lsText & vbCrLf

            Exit Sub
        End If

        Try
            Dim fs As FileStream = New FileStream(gsDumpfile, FileMode.Append, FileAccess.Write)
            Dim sw As New StreamWriter(fs) With {.NewLine = vbCrLf}
            ' Adds a timestamp, and replaces each double CRLF with a single one so blank lines
            ' collapse.
            sw.WriteLine("LOG: " & DateTime.Now.ToString & ": " & lsText.Replace(vbCrLf & vbCrLf, vbCrLf))
            sw.Close()
            fs.Close()
        Catch
        End Try

        ' The size check runs once each time gbCheckLogFileSize is set True, because the flag is
        ' cleared after the check.
        If gbCheckLogFileSize = True Then
            Dim lihotbytejes As Integer = 0
            Try
                Dim MyFileInfo As New System.IO.FileInfo(gsDumpfile)
#Disable Warning BC42016 ' Conversie van "Double" naar "Integer".
                ' Length / 1000 is a Double rounded to Integer, so the limit of 5000 is about 5
                ' MB.
                lihotbytejes = MyFileInfo.Length / 1000
#Enable Warning BC42016 ' Conversie van "Double" naar "Integer".
            Catch ex As Exception

            End Try
            If lihotbytejes > 5000 Then
                Try
                    ' The old log is copied to its name without the last four characters, plus
                    ' "_", a 14-digit timestamp and ".LOG". The original is then deleted.
                    IO.File.Copy(gsDumpfile, gsDumpfile.Substring(0, gsDumpfile.Length - 4) & "_" & Format(Now(), "yyyyMMddHHmmss") & ".LOG")
                    IO.File.Delete(gsDumpfile)
                Catch ex As Exception

                End Try

                ' These header lines start the new dump file. The size flag is still True at this
                ' point, so each nested call checks the size of the new file.
                ToLog("ReStart logfile: " & Now())
                ToLog("Version=" & gsVersie & ", " & Application.ProductVersion.ToString)
            End If
            gbCheckLogFileSize = False
        End If

    End Sub

    ''' <summary>
    ''' Writes every readable source file into one ZIP at the highest compression level, 9. Each
    ''' entry is named with the full source path as given. Files named thumbs.db or package.zip, or
    ''' starting with package_ (compared in lower case), are left out.
    ''' </summary>
    Public Sub Zip(ByVal TargetFile As String, ByVal SourceFiles As String())

        Dim ZipStream As New ZipOutputStream(System.IO.File.Create(TargetFile))
        'compress data, 0-9, 9=maximum
        Dim lError As Integer
        Dim lT As Date = Now()
        ToLog("Start ZIP=" & lT.ToString)
        ZipStream.SetLevel(9)
        For i As Integer = 0 To SourceFiles.Length - 1
            ' Takes the text after the last backslash. A path with no backslash gives InStrRev 0,
            ' so the whole string is used.
            Dim sCheckFileName As String = Mid(SourceFiles(i), InStrRev(SourceFiles(i), "\") + 1).ToLower
            If sCheckFileName <> "thumbs.db" And sCheckFileName <> "package.zip" And Left(sCheckFileName, 8) <> "package_" Then
                lError = 0
                ' If the file cannot be opened, the Zip label sets lError to 1 and that file is
                ' skipped. The remaining files are still added.
                On Error GoTo Zip
                Dim fs As FileStream = File.OpenRead(SourceFiles(i))
                On Error GoTo 0
                If lError = 0 Then
                    ' The upper bound is Length-1, so an empty file gives a zero-length array and
                    ' an empty entry.
                    Dim bFile(fs.Length - 1) As Byte
                    fs.Read(bFile, 0, bFile.Length)
                    fs.Close()

                    ZipStream.PutNextEntry(New ZipEntry(SourceFiles(i)))
                    ZipStream.Write(bFile, 0, bFile.Length)
                End If
            End If

        Next

        ZipStream.Finish()
        ZipStream.Close()

        ToLog("Einde ZIP=" & Now().ToString)
        Exit Sub

Zip:
        lError = 1
        Resume Next

    End Sub

    ''' <summary>
    ''' One trailing backslash is removed before the path is used. A missing directory is created,
    ''' which leaves nothing to delete. Failures on single files are logged, and the loop moves on
    ''' to the next file.
    ''' </summary>
    Public Sub DeleteFiles(ByVal directory As String, Optional ByVal wildcard As String = "*")
        'Removes all files matching wildcard in the given directory
        ToLog("DeleteFiles start")
        ToLog("wildcard= " & wildcard)
        If directory.EndsWith("\") Then
            directory = Left(directory, directory.Length - 1)
        End If
        ToLog("directory= " & directory)
        Dim dir As System.IO.DirectoryInfo = Nothing
        Try
            dir = New System.IO.DirectoryInfo(directory)
        Catch ex As Exception
            ToLog("DeleteFiles Error ex=" & ex.Message)
        End Try
        ToLog("DeleteFiles A1")
        If Not IsNothing(dir) AndAlso Not dir.Exists Then
            Try
                dir.Create()
                ' A new DirectoryInfo is created so that Exists reflects the created folder,
                ' because the earlier object kept its old state.
                dir = New System.IO.DirectoryInfo(directory)
            Catch ex As Exception
                ToLog("DeleteFiles Error creating directory")
            End Try
            If Not dir.Exists Then Exit Sub
        End If
        ToLog("DeleteFiles A")
        ' wildcard is passed to GetFiles as the pattern, and the default "*" matches every file in
        ' the folder. Subfolders are not included.
        Dim files() As System.IO.FileInfo = dir.GetFiles(wildcard)
        For Each file As System.IO.FileInfo In files
            Try

                'Reset the file attributes, in case the file is read-only
                System.IO.File.SetAttributes(file.FullName, System.IO.FileAttributes.Normal)
            Catch ex As Exception
                ToLog("DeleteFiles Error setting attributes")
            End Try
            Try
                System.IO.File.Delete(file.FullName)
            Catch ex As Exception
                ToLog("DeleteFiles Error deleting file")
            End Try
        Next
        ToLog("DeleteFiles Einde")

    End Sub

    ''' <summary>
    ''' Writes "Test" to test.txt in gsDirResultsAsbest. It logs after each step, so the log shows
    ''' which step failed, and Encoding.Default writes in the system code page.
    ''' </summary>
    Public Sub TestSub()
        Try
            ToLog("  > TestSub " & gsDirResultsAsbest)

            Dim fs As FileStream
            fs = New FileStream(gsDirResultsAsbest & "test.txt", FileMode.Create)
            ToLog("  > TestSub A")
            Dim customWriter As New StreamWriter(fs, System.Text.Encoding.Default)
            ToLog("  > TestSub B")
            customWriter.WriteLine("Test")
            ToLog("  > TestSub C")
            customWriter.Close()
            ToLog("  > TestSub D")

        Catch ex As Exception
            ToLog("  > TestSub Error=" & ex.Message)
        End Try

    End Sub

#End Region

End Module
