''' <summary>
''' Drives a change report from file to mail. StartVerwerkenWijzigingen starts a watcher that picks
''' up a .LWI file with its companion file ending in 2. It mails the content with the nickname in
''' the subject, records the mail in email.mdb and deletes both files. The sent-mail window then
''' lists that record and, after Yes, removes it from the list and the table. An SmtpOntvanger
''' listens on the port given to gsEmailSMTPPort, so Berichten holds each message as received.
''' </summary>
Public Class EmailTests
    <Fact>
    Public Sub AChangeFileIsMailedRecordedListedAndDeleted()
        Omgeving.Start()
        Using loSmtp As New SmtpOntvanger
            gsEmailSMTPPort = loSmtp.Poort.ToString
            ' The desktop program watches the change folder from the main window's thread.
            Dim loHandle As IntPtr = frmHoofdmenu.Handle
            objWijzigingenVerwerken.StartVerwerkenWijzigingen()
            Dim lsLwi As String = Path.Combine(gsDirWijzigingenTussenbestand, "LIFT12_0001.LWI")
            ' Four lines. The third is the text checked in the mail body, and the fourth joins
            ' photo names with ##.
            File.WriteAllText(lsLwi, "Lift 12" & vbCrLf & "Kooi" & vbCrLf & "Deur sluit slecht" & vbCrLf & "foto1.jpg##foto2.jpg" & vbCrLf)
            ' The companion file holds the inspector nickname that ends up after the subject text.
            File.WriteAllText(lsLwi & "2", "JAN" & vbCrLf)
            ' The .LWI disappearing marks the end of processing; the wait has a limit of 15.
            WachtTot(Function() Not File.Exists(lsLwi), 15)

            Assert.Single(loSmtp.Berichten)
            Assert.Contains("Subject: " & TEKST(381) & " JAN", loSmtp.Berichten(0))
            Assert.Contains("Deur sluit slecht", loSmtp.Berichten(0))
            Assert.Contains("<planning@ralvoria.nl>", loSmtp.Berichten(0))
            Assert.False(File.Exists(lsLwi & "2"))
            Dim loRijen As DataTable = Vraag(Path.Combine(Root, "db", "email.mdb"), "SELECT * FROM emailsent")
            Assert.Equal(TEKST(381) & " JAN", loRijen.Rows.Cast(Of DataRow).Single()("Onderwerp"))

            ' File > Verzonden e-mail lists the record; Delete, answered Yes, removes it.
            Dim lsRegel As String = ""
            BijDialogen(Sub() frmHoofdmenu.mnVerzondenEmail.PerformClick(),
                        Function(f)
                            Dim loLijst As EmailVerzonden = TryCast(f, EmailVerzonden)
                            If loLijst Is Nothing Then Return False
                            ' ListViewItem.ToString includes the item text, so EndsWith can check
                            ' the subject at its end.
                            lsRegel = loLijst.ListViewEmail.Items(0).ToString
                            loLijst.btnDelete.PerformClick()
                            Assert.Equal(0, loLijst.ListViewEmail.Items.Count)
                            loLijst.Close()
                            Return True
                        End Function,
                        Function(f) Beantwoord(f, DialogResult.Yes))
            Assert.EndsWith(TEKST(381) & " JAN", lsRegel)
            Assert.Equal(0, Vraag(Path.Combine(Root, "db", "email.mdb"), "SELECT * FROM emailsent").Rows.Count)
        End Using
    End Sub
End Class
