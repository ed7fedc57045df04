' Event handlers and helpers of the main form's Hoofdmenu partial class. They load the sent-mail
' log from SQL Server or from an Access email.mdb into the global gsEmailData array, then show it
' in a dialog. They also fill inspector tabs with version data from VersionPocketLRS.ini and open
' the Credo and version dialogs. Two timers keep a liveness handshake through a RUNNING.RUN file
' in gsDirStatusTussenbestand: one side rewrites it with a timestamp, and the other reads, judges
' and deletes it. Other handlers show details of an encrypted inspection round and start the
' Credo2CRE converter.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.ControlChars
Imports VelroVan.Database
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Text
Imports System.IO
Imports System.Threading
Imports System.Drawing.Color

Partial Public Class Hoofdmenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the emailsent table into gsEmailData and opens EmailVerzonden on it.
    ''' gsDatabaseEmailType "1" selects SQL Server; any other value uses the Access file email.mdb
    ''' under gsDatabaseEmail. Every failure path shows TEKST(423), releases what was opened and
    ''' returns without opening the dialog.
    ''' </summary>
    Private Sub mnVerzondenEmail_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles mnVerzondenEmail.Click
        Dim oData As OleDbDataAdapter
        Dim dsData As DataSet
        Dim oCommand As OleDbCommand
        Dim oConnectionEmail As OleDbConnection
        Dim bBolVal As Boolean
        Dim dTime1 As Date
        Dim iNr As Integer
        Dim oDataSql As SqlDataAdapter
        Dim oConnectionSql As SqlConnection
        Dim sSql As String
        Dim oEmailVerzonden As EmailVerzonden

        ToLog("mnVerzondenEmail_CLick START")
        ToLog("gsDatabaseEmailType=" & gsDatabaseEmailType)

        ' For the Access path, a missing file is reported before any connection is tried. The SQL
        ' Server path has no such check.
        If gsDatabaseEmailType = "1" Then
        Else
            If Not File.Exists(gsDatabaseEmail & "email.mdb") Then
                MessageBox.Show(TEKST(423), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ToLog("mnVerzondenEmail_CLick: bestand niet aanwezig " & gsDatabaseEmail & "email.mdb")
                Exit Sub
            End If
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        oData = New OleDbDataAdapter
        dsData = New DataSet
        oConnectionEmail = New OleDbConnection
        dTime1 = DateTime.Now
        bBolVal = False
        oConnectionSql = New SqlConnection
        ' Only one of the two connection objects gets a connection string. The unused one stays
        ' empty, so the log line after this block shows an empty string on the SQL path.
        If gsDatabaseEmailType = "1" Then
            ToLog("gsDatabaseEmailSQLServerLoginType=" & gsDatabaseEmailSQLServerLoginType)
            ToLog("Data Source=" & gsDatabaseEmailSQLServer)
            ToLog("Initial Catalog=" & gsDatabaseEmailSQLDatabase)
            ToLog("User Id=" & gsDatabaseEmailSQLServerLogin)
            ' The password is masked in every logged line and appears only in the real connection
            ' string.
            ToLog("Password=*****")
            ' A login type of "1" uses SQL authentication with the stored login and password. Any
            ' other value uses Windows integrated security.
            If gsDatabaseEmailSQLServerLoginType = "1" Then
                ToLog("Data Source=" & gsDatabaseEmailSQLServer & ";Initial Catalog=" & gsDatabaseEmailSQLDatabase & ";User Id=" & gsDatabaseEmailSQLServerLogin & ";Password=*****;")
                oConnectionSql.ConnectionString = "Data Source=" & gsDatabaseEmailSQLServer & ";Initial Catalog=" & gsDatabaseEmailSQLDatabase & ";User Id=" & gsDatabaseEmailSQLServerLogin & ";Password=" & gsDatabaseEmailSQLServerPassword & ";"
            Else
                oConnectionSql.ConnectionString = "Data Source=" & gsDatabaseEmailSQLServer & ";Initial Catalog=" & gsDatabaseEmailSQLDatabase & ";Integrated Security=True"
            End If
        Else
            ' gsAccessConnection "1" picks the ACE 12.0 provider; anything else uses the older Jet
            ' 4.0 provider. Both open the same email.mdb.
            If gsAccessConnection = "1" Then
                oConnectionEmail.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;User ID=Admin;Data Source=" & gsDatabaseEmail & "email.mdb"
            Else
                oConnectionEmail.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;User ID=Admin;Data Source=" & gsDatabaseEmail & "email.mdb"
            End If
        End If

        ToLog("oConnectionEmail.ConnectionString=" & oConnectionEmail.ConnectionString)

        ' Retries the open until it succeeds, swallowing each exception. The loop gives up once
        ' the seconds part of the time since dTime1 exceeds 2, so a server that never answers ends
        ' here with TEKST(423).
        Do
            If DateTime.Now.Subtract(dTime1).Seconds > 2 Then
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Application.DoEvents()
                MessageBox.Show(TEKST(423), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ToLog("mnVerzondenEmail_CLick: database connectie niet te openen")
                ToLog("gsDatabaseEmailType=" & gsDatabaseEmailType)
                ToLog(gsDatabaseEmail & "email.mdb")
                ToLog("gsDatabaseSQLServer=" & gsDatabaseEmailSQLServer)
                ToLog("gsDatabaseSQLDatabase=" & gsDatabaseEmailSQLDatabase)
                Try
                    If gsDatabaseEmailType = "1" Then
                        oConnectionSql.Close()
                        oConnectionSql.Dispose()
                    Else
                        dsData.Dispose()
                        oConnectionEmail.Close()
                        oData.Dispose()
                    End If
                Catch
                End Try
                Exit Sub
            End If
            Try
                If gsDatabaseEmailType = "1" Then
                    oConnectionSql.Open()
                Else
                    oConnectionEmail.Open()
                End If

                ' Reached only when Open did not throw, which ends the retry loop.
                bBolVal = True
            Catch
            End Try
        Loop Until bBolVal = True

        ' Newest mails come first, and that order carries over into gsEmailData.
        sSql = "Select * from emailsent Order by Date_Send DESC"

        If gsDatabaseEmailType = "1" Then
            oDataSql = New SqlDataAdapter(sSql, oConnectionSql)
        Else
            oCommand = New OleDbCommand(sSql)
            oCommand.CommandType = CommandType.Text
            oCommand.Connection = oConnectionEmail
            oData.SelectCommand = oCommand
        End If

        Try
            If gsDatabaseEmailType = "1" Then
                oDataSql.Fill(dsData)
            Else
                oData.Fill(dsData)
            End If
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Application.DoEvents()
            MessageBox.Show(TEKST(423), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ToLog("mnVerzondenEmail_CLick: dataset niet te vullen=" & gsDatabaseEmail & "email.mdb")
            Try
                If gsDatabaseEmailType = "1" Then
                    oConnectionSql.Close()
                    oConnectionSql.Dispose()
                    oDataSql.Dispose()
                Else
                    dsData.Dispose()
                    oConnectionEmail.Close()
                    oCommand.Dispose()
                    oData.Dispose()
                End If
            Catch
            End Try
            Exit Sub
        End Try

        ' gsEmailData is used from index 1. Element 0 stays empty, so giNrEmail is both the count
        ' and the last index.
        giNrEmail = 0
        ReDim gsEmailData(giNrEmail)

        If dsData.Tables(0).Rows.Count > 0 Then
            For iNr = 0 To dsData.Tables(0).Rows.Count - 1
                ' Index 0 of sFields is unused so that the indexes match the numbered fields. Each
                ' field has its own Try, so a missing column leaves only that field Nothing and
                ' the row is still read.
                Dim sFields() As String
                ReDim sFields(7)
                Try
                    sFields(1) = dsData.Tables(0).Rows(iNr).Item("ID").ToString
                Catch
                End Try
                Try
                    sFields(2) = dsData.Tables(0).Rows(iNr).Item("Date_Send").ToString
                Catch
                End Try
                Try
                    sFields(3) = dsData.Tables(0).Rows(iNr).Item("Aan").ToString
                Catch
                End Try
                Try
                    sFields(4) = dsData.Tables(0).Rows(iNr).Item("AanNaam").ToString
                Catch
                End Try
                Try
                    sFields(5) = dsData.Tables(0).Rows(iNr).Item("Onderwerp").ToString
                Catch
                End Try
                Try
                    sFields(6) = dsData.Tables(0).Rows(iNr).Item("Bericht").ToString
                Catch
                End Try
                Try
                    sFields(7) = dsData.Tables(0).Rows(iNr).Item("Inspecteur").ToString
                Catch
                End Try

                ' Rows without a send date or without a recipient are skipped. For example, 5 rows
                ' where one has an empty Aan give giNrEmail = 4.
                If sFields(2) <> "" And sFields(3) <> "" Then
                    giNrEmail = giNrEmail + 1
                    ReDim Preserve gsEmailData(giNrEmail)

                    gsEmailData(giNrEmail).ID = sFields(1)
                    gsEmailData(giNrEmail).Datum = sFields(2)
                    gsEmailData(giNrEmail).Aan = sFields(3)
                    gsEmailData(giNrEmail).AanNaam = sFields(4)
                    gsEmailData(giNrEmail).Onderwerp = sFields(5)
                    gsEmailData(giNrEmail).Bericht = sFields(6)
                    gsEmailData(giNrEmail).Inspecteur = sFields(7)
                End If
            Next iNr
        End If

        Try
            If gsDatabaseEmailType = "1" Then
                oConnectionSql.Close()
                oConnectionSql.Dispose()
                oDataSql.Dispose()
            Else
                dsData.Dispose()
                oConnectionEmail.Close()
                oData.Dispose()
            End If
        Catch ex As Exception
        End Try
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Application.DoEvents()

        ' An empty result shows TEKST(422) instead of an empty dialog. The connections are already
        ' closed at this point.
        If giNrEmail = 0 Then
            MessageBox.Show(TEKST(422), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ToLog("mnVerzondenEmail_CLick: geen records in dataset=" & gsDatabaseEmail & "email.mdb")
            Exit Sub
        End If

        ToLog("mnVerzondenEmail_CLick EIND")

        ' The array is filled before ShowDialog and cleared after it returns, so gsEmailData holds
        ' these mails only while the modal dialog is open.
        oEmailVerzonden = New EmailVerzonden
        oEmailVerzonden.ShowDialog()
        giNrEmail = 0
        ReDim gsEmailData(giNrEmail)

        oEmailVerzonden = Nothing
    End Sub

    Private Sub Button1_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Button1.Click
        Dim dTimeMax As Long
        Dim sResults As String

        dTimeMax = -1

        Try
            dTimeMax = 10 * 60 * 1000000000L
        Catch ex As Exception
        End Try
    End Sub

    Private Sub chkAlleenDefinities_CheckedChanged( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles chkAlleenDefinities.CheckedChanged

        SetListboxInspectierondenMultiExtended()

    End Sub

    Private Sub TabPocketLRS_Click( _
        ByVal sender As Object, _
        ByVal e As EventArgs) Handles TabPocketLRS.Click
    End Sub

    Private Sub ListBoxInspectieronden_SelectedIndexChanged( _
        ByVal sender As Object, _
        ByVal e As EventArgs) Handles ListBoxInspectieronden.SelectedIndexChanged

    End Sub

    Delegate Sub delLoadInspecteurGegevens(liVolg As Integer)
    ''' <summary>
    ''' Fills the information label on an inspector's tab with the PocketLRS version and date
    ''' recorded for that inspector. Called from a worker thread, it re-enters itself on the UI
    ''' thread through Invoke, because controls may only be changed there.
    ''' </summary>
    Public Sub LoadInspecteurGegevens(liVolg As Integer)
        If ListBoxProgress.InvokeRequired Then
            Dim d As New delLoadInspecteurGegevens(AddressOf LoadInspecteurGegevens)
            Me.Invoke(d, New Object() {liVolg})
        Else
            Dim sInspecteur As String
            sInspecteur = gsInspectorInfo(liVolg).Nickname

            Dim sPocketLRSVersion As String
            Dim sPocketLRSVersionDate As String
            Dim iniVersionPocketLRS As iniFile

            ' The ini section is the inspector's Nickname, with keys Version and Date. A missing
            ' section or key returns "", which is shown as TEKST(1844).
            iniVersionPocketLRS = New iniFile(gsDirConfig & "VersionPocketLRS.ini")
            sPocketLRSVersion = iniVersionPocketLRS.GetString(sInspecteur, "Version", "")
            sPocketLRSVersionDate = iniVersionPocketLRS.GetString(sInspecteur, "Date", "")
            iniVersionPocketLRS = Nothing

            Dim sVersionInformation As String
            sVersionInformation = ""
            ' With Version "5" and no Date, the text becomes TEKST(191) ": 5    " TEKST(1845) " "
            ' TEKST(1844).
            sVersionInformation = sVersionInformation & TEKST(191) & ": "
            If sPocketLRSVersion = "" Then
                sVersionInformation = sVersionInformation & TEKST(1844)
            Else
                sVersionInformation = sVersionInformation & sPocketLRSVersion
            End If
            sVersionInformation = sVersionInformation & "    "
            sVersionInformation = sVersionInformation & TEKST(1845) & " "
            If sPocketLRSVersionDate = "" Then
                sVersionInformation = sVersionInformation & TEKST(1844)
            Else
                sVersionInformation = sVersionInformation & sPocketLRSVersionDate
            End If

            Dim iTab As Integer
            Dim Logtab As New TabPage()

            ' The inspector record stores the index of its own tab page.
            iTab = gsInspectorInfo(liVolg).Tab
            Logtab = TabControl1.TabPages.Item(iTab)

            Dim GroupBoxGegevens As GroupBox
            Dim labelInformation As Label
            ' The tab's first control must contain a GroupBoxGegevens with a labelInformation
            ' inside it. If it does not, the lookup gives Nothing and setting Text throws.
            GroupBoxGegevens = CType(Logtab.Controls(0).Controls("GroupBoxGegevens"), GroupBox)
            GroupBoxGegevens.Text = TEKST(1846)
            labelInformation = CType(Logtab.Controls(0).Controls("GroupBoxGegevens").Controls("labelInformation"), Label)
            labelInformation.Text = sVersionInformation
        End If
    End Sub

    Private Sub OverzichtVersiesEnCommunicatieToolStripMenuItem_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles OverzichtVersiesEnCommunicatieToolStripMenuItem.Click

        Dim frmVersion As VersieOverzicht

        frmVersion = New VersieOverzicht
        frmVersion.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only raises gbCheckLogFileSize; the size check itself is left to code that reads the flag.
    ''' Switching the timer off and on restarts its interval.
    ''' </summary>
    Private Sub tmrCheckLogFileSize_Tick( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles tmrCheckLogFileSize.Tick
        ToLog("tmrCheckLogFileSize_Tick start")

        tmrCheckLogFileSize.Enabled = False
        gbCheckLogFileSize = True
        tmrCheckLogFileSize.Enabled = True
    End Sub

    ''' <summary>
    ''' Writer half of the liveness handshake. It runs only in communication mode or when started
    ''' from the service, and it replaces RUNNING.RUN with the current time, the version and the
    ''' three directories.
    ''' </summary>
    Private Sub tmrSetCheckStillRunning_Tick( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles tmrSetCheckStillRunning.Tick

        Dim lError As Integer
        Dim iTotalPogingen As Integer
        lError = 0
        iTotalPogingen = 0

        If Not (gbCommModus Or gbStartFromService) Then Exit Sub

        ToLog("Set check Running")

        If gsDirStatusTussenbestand <> "" Then
            ' Any error jumps to ErrorMessage, which sets lError to 1 and resumes at the statement
            ' after the failing one. Each loop therefore makes at most three attempts.
            On Error GoTo ErrorMessage

            iTotalPogingen = 0
            Do
                lError = 0
                iTotalPogingen = iTotalPogingen + 1
                ' The old file is removed first because FileMode.CreateNew below fails when the
                ' file already exists.
                File.Delete(gsDirStatusTussenbestand & "RUNNING.RUN")
                If lError = 0 Or iTotalPogingen = 3 Then Exit Do
            Loop

            iTotalPogingen = 0
            Do
                lError = 0
                iTotalPogingen = iTotalPogingen + 1
                Dim loFileStream As New FileStream(gsDirStatusTussenbestand & "RUNNING.RUN", FileMode.CreateNew, System.IO.FileAccess.Write)
                Dim loStreamWriterLOG As New StreamWriter(loFileStream) With {.NewLine = vbCrLf}
                Dim sDate As String
                sDate = Now.ToString
                loStreamWriterLOG.WriteLine(sDate)
                loStreamWriterLOG.WriteLine(gsVersie)
                loStreamWriterLOG.WriteLine("gsDirConfig=" & gsDirConfig)
                loStreamWriterLOG.WriteLine("gsDirProgram=" & gsDirProgram)
                loStreamWriterLOG.WriteLine("gsDirLogFiles=" & gsDirLogFiles)
                loStreamWriterLOG.Close()
                loFileStream.Close()

                If lError = 0 Or iTotalPogingen = 3 Then Exit Do
            Loop

            ' Leaves before the label so that the error handler runs only after an error.
            Exit Sub

ErrorMessage:
            lError = 1
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Reader half of the handshake. It reads RUNNING.RUN with up to three attempts 500 ms apart,
    ''' in case the writer is holding the file. It judges the timestamp and then deletes the file,
    ''' so the next tick sees "running" only if the writer has written it again.
    ''' </summary>
    Public Sub tmrCheckStillRunning_Tick(sender As Object, e As EventArgs) Handles tmrCheckStillRunning.Tick
        Dim iTotalPogingen As Integer
        Dim lError As Integer
        Dim loFileStream As FileStream
        Dim loStreamReaderInitial As StreamReader
        Dim sContentString As String
        Dim sContent() As String
        Dim dTime As Date

        ToLog("tmrCheckStillRunning_Tick start")
        If File.Exists(gsDirStatusTussenbestand & "RUNNING.RUN") Then
            Do
                lError = 0
                On Error GoTo ErrorMessage

                iTotalPogingen = iTotalPogingen + 1

                loFileStream = New FileStream(gsDirStatusTussenbestand & "RUNNING.RUN", FileMode.Open)
                loStreamReaderInitial = New StreamReader(loFileStream, System.Text.Encoding.Default)
                sContentString = loStreamReaderInitial.ReadToEnd()

                sContent = Split(sContentString, vbCrLf)
                loStreamReaderInitial.Close()
                loFileStream.Close()

                On Error GoTo 0
                If lError = 0 Or iTotalPogingen = 3 Then Exit Do

                Thread.Sleep(500)
            Loop

            ' If a timestamp that cannot be parsed or a missing second line raises an error, the
            ' statement is skipped rather than raising. dTime then keeps its previous value.
            On Error Resume Next

            ' Option Strict Off lets the first line convert to Date implicitly, using the current
            ' culture.
            dTime = sContent(0)
            ' A timestamp 10 minutes old or older counts as stopped. For example, one written 5
            ' minutes ago gives 5 < 10, so the process counts as running.
            If DateTime.Now.Subtract(dTime).TotalMinutes >= 10 Then
                frmHoofdmenu.StatusText(TEKST(1895), True, True)
                gsTmrCheckStillRunning = "0"
            Else
                ' The running message goes to the status bar only on the change from "0" to "1",
                ' while the log gets it on every tick.
                If gsTmrCheckStillRunning = "0" Then
                    frmHoofdmenu.StatusText(TEKST(1896) & " " & sContent(1), True, True)
                End If
                ToLog(TEKST(1896) & " " & sContent(1))
                gsTmrCheckStillRunning = "1"
            End If
            On Error GoTo 0

            File.Delete(gsDirStatusTussenbestand & "RUNNING.RUN")
        Else
            ' No file at all is treated the same as a stale one.
            frmHoofdmenu.StatusText(TEKST(1895), True, True)
            gsTmrCheckStillRunning = "0"
        End If

        Exit Sub
ErrorMessage:
        lError = 1
        Resume Next
    End Sub

    ''' <summary>
    ''' VirtualList is indexed in parallel with ListBoxLiften. The same selected index gives the
    ''' Credo file from VirtualList and the project name shown in the list box.
    ''' </summary>
    Private Sub CredoVoorbewerken(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnObjectCredoVoorbewerken.Click, btnCredoVoorbewerken.Click
        Dim frmCredoConvert As CredoTekeningen

        If Me.ListBoxLiften.SelectedIndex < 0 Then
            Exit Sub
        End If

        frmCredoConvert = New CredoTekeningen
        With frmCredoConvert
            .CredoBestand = VirtualList.Items(Me.ListBoxLiften.SelectedIndex).ToString
            .CredoProject = Me.ListBoxLiften.Items(Me.ListBoxLiften.SelectedIndex).ToString
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Same dialog, but driven by the globals gsTempBestand and gsTempProject, which the caller
    ''' must set first. The form is disposed here because closing a modal dialog does not dispose
    ''' it.
    ''' </summary>
    Public Sub StartCredoVoorbewerken()
        Dim frmCredoConvert As CredoTekeningen

        frmCredoConvert = New CredoTekeningen
        With frmCredoConvert
            .CredoBestand = gsTempBestand
            .CredoProject = gsTempProject
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Shows details of the selected inspection round. The file is decrypted to a temporary copy
    ''' that has the same name with its last three characters replaced by "TMP". The copy is read,
    ''' deleted straight away, and the first line is parsed.
    ''' </summary>
    Private Sub InformatieToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InformatieToolStripMenuItem.Click
        Dim sMessage As String
        sMessage = ""

        If Me.ListBoxInspectieronden.SelectedIndex = -1 Then Exit Sub
        sMessage = TEKST(427) & " " & Me.ListBoxInspectieronden.SelectedItem.ToString

        ' DeEncryptFile returning "0" is taken as success. On any other result only the round name
        ' is shown.
        If DeEncryptFile(gsDirDataPocketLRS & Me.ListBoxInspectieronden.SelectedItem.ToString, "DECRYPT") = "0" Then
            Dim sFileNameTemp As String
            sFileNameTemp = gsDirDataPocketLRS & Strings.Left(Me.ListBoxInspectieronden.SelectedItem.ToString, Len(Me.ListBoxInspectieronden.SelectedItem.ToString) - 3) & "TMP"
            Dim loStreamReader As StreamReader
            loStreamReader = New StreamReader(sFileNameTemp)

            Dim sContent() As String
            sContent = Split(loStreamReader.ReadToEnd, vbCrLf)
            loStreamReader.Close()

            File.Delete(sFileNameTemp)

            Dim sField As String
            sField = ""

            sField = GetField(sContent(0), 3)
            If sField <> "" Then
                sMessage = sMessage & vbCrLf & TEKST(284) & " " & sField
            End If

            sField = GetField(sContent(0), 8)
            If sField <> "" Then
                sMessage = sMessage & vbCrLf & TEKST(1980) & " " & sField
            End If

            sField = GetField(sContent(0), 14)
            If sField <> "" Then
                ' Field 14 is expected as YYYYMMDDhhmm and is rearranged to DD-MM-YYYY hh:mm by
                ' fixed positions.
                sField = Mid(sField, 7, 2) & "-" & Mid(sField, 5, 2) & "-" & Mid(sField, 1, 4) & " " & Mid(sField, 9, 2) & ":" & Mid(sField, 11, 2)
                sMessage = sMessage & vbCrLf & TEKST(1978) & " " & sField
            End If

            sField = GetField(sContent(0), 17)
            ' Fields 17 and 18 are flags: only the value "1" adds their fixed text.
            If sField = "1" Then
                sMessage = sMessage & vbCrLf & TEKST(1981)
            End If

            sField = GetField(sContent(0), 18)
            If sField = "1" Then
                sMessage = sMessage & vbCrLf & TEKST(1982)
            End If
        End If

        ' sMessage already holds the round name from the start, so once a round is selected the
        ' box is always shown.
        If sMessage <> "" Then
            MessageBox.Show(sMessage, TEKST(78), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btnCredoCREAanmaken_Click(sender As Object, e As EventArgs) Handles btnCredoCREAanmaken.Click
        Dim s As ProcessStartInfo
        Dim P As Process

        ' ProperPath is applied to gsDirProgram, but gsDirConfig is joined as it stands, so it
        ' must already end with a separator.
        If Not File.Exists(ProperPath(gsDirProgram) & "Credo2CRE.exe") Then
            MessageBox.Show("De conversietool Credo2CRE is niet aanwezig in de programmamap van RALVORIA Server. Pas dit aan en probeer opnieuw.", gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If Not File.Exists(gsDirConfig & "Credo2CRE.ini") Then
            MessageBox.Show("Het configuratiebestand voor de conversietool Credo2CRE is niet aanwezig in de configuratiemap van RALVORIA Server. Pas dit aan en probeer opnieuw.", gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The converter receives the configuration directory as its only argument, with
        ' backslashes changed to the platform separator.
        s = New ProcessStartInfo(ProperPath(gsDirProgram) & "Credo2CRE.exe", gsDirConfig.Replace("\", Path.DirectorySeparatorChar))
        s.RedirectStandardOutput = True
        s.WindowStyle = ProcessWindowStyle.Normal
        ' RedirectStandardOutput requires UseShellExecute to be False. The method returns right
        ' after the start and does not wait for the converter; its output is read and dropped, so a
        ' full pipe never stops it.
        s.UseShellExecute = False

        P = Process.Start(s)
        P.BeginOutputReadLine()
    End Sub

End Class
