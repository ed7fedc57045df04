''' <summary>
''' Sends e-mail over plain SMTP and then logs each successful send as a row in an "emailsent"
''' table, either in SQL Server or in an Access file, depending on the module-level settings.
''' SendMail checks the sender and recipient data, then sends one separate message per recipient
''' address. It uses GetField to walk "|"-separated lists and IsValidEmail to filter addresses. The
''' result is a string code: "0" means success; "1", "2" and "3" mean input or recipient problems;
''' "5", "6" and "7" mean send or storage errors. ValideerEmailadressen reuses the same list walking
''' to check a whole address list up front.
''' </summary>
Module Email
    Public Structure EmailData
        Dim ID As Long
        Dim Datum As Date
        Dim Aan As String
        Dim AanNaam As String
        Dim Onderwerp As String
        Dim Bericht As String
        Dim Inspecteur As String
    End Structure
    Public giNrEmail As Integer
    Public gsEmailData() As EmailData
    Public gsDatabaseEmail As String
    ''' <summary>
    ''' "1" stores sent mail in SQL Server using the settings below; any other value stores it in
    ''' email.mdb inside the gsDatabaseEmail folder.
    ''' </summary>
    Public gsDatabaseEmailType As String = "0"
    Public gsDatabaseEmailSQLServer As String = ""
    Public gsDatabaseEmailSQLDatabase As String = ""
    ''' <summary>
    ''' "1" builds a SQL login connection string from the login and password; any other value uses
    ''' Windows integrated security.
    ''' </summary>
    Public gsDatabaseEmailSQLServerLoginType As String = "0"
    Public gsDatabaseEmailSQLServerLogin As String = ""
    Public gsDatabaseEmailSQLServerPassword As String = ""

    Function SendMail(ByVal txtSubject As String, ByVal txtBody As String, ByVal lsAanEmail As String, ByVal lsAanEmailNamen As String, ByVal lsAttachment As String,
                      ByVal lsSMTP As String, ByVal liSMTPPort As Integer, ByVal lsVanEmailadres As String, ByVal lsVanNaam As String, ByVal lsVanRetourAdres As String, ByVal lsInspecteur As String) As String
        ' Starts as "1" so that each early GoTo Slot for a missing SMTP host, sender, sender name
        ' or recipient returns "1" without sending anything.
        Dim lsResult As String = "1"
        If lsSMTP.Trim = "" Then
            ToLog("SendMail: SMTP niet ingevuld")
            GoTo Slot
        End If
        If lsVanEmailadres.Trim = "" Then
            ToLog("SendMail: Adres Van niet ingevuld")
            GoTo Slot
        End If
        If lsVanNaam.Trim = "" Then
            ToLog("SendMail: Naam Van niet ingevuld")
            GoTo Slot
        End If
        If lsAanEmail.Trim = "" Then
            ToLog("SendMail: Email aan niet ingevuld")
            GoTo Slot
        End If
        ' A port of zero or below falls back to the standard SMTP port 25.
        If liSMTPPort < 1 Then liSMTPPort = 25

        ' An empty reply-to address defaults to the sender address, so the reply-to check below
        ' effectively re-checks the sender.
        If lsVanRetourAdres = "" Then lsVanRetourAdres = lsVanEmailadres
        If IsValidEmail(lsVanEmailadres) = False Then
            ToLog("SendMail: Email Van onjuist geformuleerd")
            Return "3"
        End If
        If IsValidEmail(lsVanRetourAdres) = False Then
            ToLog("SendMail: Reply To adres onjuist geformuleerd")
            Return "3"
        End If
        lsResult = "0"


        If gbErrorLog Then
            ToLog("SendMail: Email verzenden")
            ToLog("   > VanEmailadres=" & lsVanEmailadres)
            ToLog("   > VanNaam=" & lsVanNaam)
            ToLog("   > VanRetourAdres=" & lsVanRetourAdres)
            ToLog("   > Subject=" & txtSubject)
            ToLog("   > AanEmail=" & lsAanEmail)
            ToLog("   > AanEmailNamen=" & lsAanEmailNamen)
            ToLog("   > Attachment=" & lsAttachment)
            ToLog("   > SMTP=" & lsSMTP)
            ToLog("   > SMTPPort=" & liSMTPPort)
        End If
        Dim loMail As System.Net.Mail.MailMessage
        Dim loSMTP As System.Net.Mail.SmtpClient

        Dim lsTemp As String = Replace(lsAanEmail, ";", "|")
        Dim lsAanEmailNaam As String = Replace(lsAanEmailNamen, ";", "|")
        Dim liSoort As Integer = 0
        Dim lsTo As String
        Dim lsNaam As String
        Dim liVerzonden As Integer = 0
        Do
            liSoort += 1
            lsTo = GetField(lsTemp, liSoort)
            If lsTo = "" Then Exit Do
            lsNaam = GetField(lsAanEmailNaam, liSoort).Trim
            If lsNaam = "" Then lsNaam = lsTo
            If IsValidEmail(lsTo) Then
                loMail = New System.Net.Mail.MailMessage()
                loMail.From = New System.Net.Mail.MailAddress(lsVanEmailadres, lsVanNaam)
                loMail.ReplyTo = New System.Net.Mail.MailAddress(lsVanRetourAdres)
                loMail.To.Add(New System.Net.Mail.MailAddress(lsTo, lsNaam))
                If loMail.To.Count = 0 Then
                    ToLog("SendMail: Geen enkel AAN adres is correct, niets te versturen")
                    Return "2"
                End If
                loMail.Priority = System.Net.Mail.MailPriority.Normal
                loMail.Subject = txtSubject
                ' The body is sent as HTML, with every line break turned into a paragraph tag so
                ' that plain-text line structure survives.
                loMail.Body = Replace(txtBody, System.Environment.NewLine, "<p>")
                loMail.IsBodyHtml = True
                If lsAttachment <> "" Then
                    ' Attachment paths are also semicolon separated. Paths that do not exist on
                    ' disk are skipped without logging, and the mail still goes out.
                    Dim lsBijlagen As String = Replace(lsAttachment.Trim, ";", "|")
                    Dim liBijlage As Integer = 0
                    Dim lsBijlage As String
                    Do
                        liBijlage += 1
                        lsBijlage = GetField(lsBijlagen, liBijlage)
                        If lsBijlage = "" Then Exit Do
                        If System.IO.File.Exists(lsBijlage) = True Then loMail.Attachments.Add(New System.Net.Mail.Attachment(lsBijlage))
                    Loop
                End If
                loSMTP = New System.Net.Mail.SmtpClient()
                loSMTP.Host = lsSMTP
                loSMTP.Port = liSMTPPort
                ' The connection runs without SSL and without default credentials, so the host
                ' must accept unauthenticated plain SMTP on the given port.
                loSMTP.EnableSsl = False
                loSMTP.UseDefaultCredentials = False
                Try
                    loSMTP.Send(loMail)
                    liVerzonden += 1
                Catch ex As Exception
                    ToLog("Sendmail: fout bij verzenden=" & ex.Message)
                    ' The first failed send stops the whole call. Recipients later in the list are
                    ' not tried, while earlier ones have already been sent and are not logged to
                    ' the database.
                    Return "5" & ex.Message
                Finally
                    loMail.Dispose()
                    loSMTP.Dispose()
                End Try
            End If
        Loop
        ' Reaching here with no sends means every entry failed IsValidEmail or the list was empty.
        If liVerzonden = 0 Then
            ToLog("SendMail: Geen enkel AAN adres is correct, niets te versturen")
            Return "2"
        End If
        ' From here on the mail has already gone out, so a "6" or "7" result means sent but not
        ' recorded.
        ToLog("SendMail: e-mail correct verzonden")
        If gsDatabaseEmailType = "1" Then
            If gsDatabaseEmailSQLServer <> "" And gsDatabaseEmailSQLDatabase <> "" Then
                Dim adaptercmd As SqlClient.SqlDataAdapter
                Dim ds As New DataSet
                Dim conn As New SqlClient.SqlConnection
                SyncLock conn
                    Dim stime As DateTime = Date.Now
                    Dim bOK As Boolean = False
                    If gsDatabaseEmailSQLServerLoginType = "1" Then
                        conn.ConnectionString = "Data Source=" & gsDatabaseEmailSQLServer & ";Initial Catalog=" & gsDatabaseEmailSQLDatabase & ";User Id=" & gsDatabaseEmailSQLServerLogin & ";Password=" & gsDatabaseEmailSQLServerPassword & ";"
                    Else
                        conn.ConnectionString = "Data Source=" & gsDatabaseEmailSQLServer & ";Initial Catalog=" & gsDatabaseEmailSQLDatabase & ";Integrated Security=True"
                    End If
                    ' Open is retried in a tight loop, with every exception swallowed, until it
                    ' succeeds or the elapsed time's seconds part passes 2. The result is then "6"
                    ' and no row is written.
                    Do Until bOK = True
                        If DateTime.Now.Subtract(stime).Seconds > 2 Then
                            ToLog("Sendmail: Database is niet te openen voor opslaan E-mail")
                            Return "6"
                        End If
                        Try
                            conn.Open()
                            bOK = True
                        Catch
                        End Try
                    Loop
                    ' One row is stored for the whole call, holding the original semicolon lists
                    ' rather than each individual recipient.
                    Dim lsText As String = "insert into emailsent (Date_Send,Aan,AanNaam,Onderwerp,Bericht,Inspecteur) VALUES (@DateSend,@Aan,@AanNaam,@Onderwerp,@Bericht,@Inspecteur)"
                    adaptercmd = New SqlClient.SqlDataAdapter(lsText, conn)
                    ' The SQL Server path stores the send time as a "yyyy-MM-dd HH:mm:ss" string,
                    ' while the Access path below passes a Date value.
                    adaptercmd.SelectCommand.Parameters.AddWithValue("@DateSend", Format(Date.Now, "yyyy-MM-dd HH:mm:ss"))
                    adaptercmd.SelectCommand.Parameters.AddWithValue("@Aan", If(lsAanEmail, ""))
                    adaptercmd.SelectCommand.Parameters.AddWithValue("@AanNaam", If(lsAanEmailNamen, ""))
                    adaptercmd.SelectCommand.Parameters.AddWithValue("@Onderwerp", If(txtSubject, ""))
                    adaptercmd.SelectCommand.Parameters.AddWithValue("@Bericht", If(txtBody, ""))
                    adaptercmd.SelectCommand.Parameters.AddWithValue("@Inspecteur", If(lsInspecteur, ""))
                    Try
                        ' The INSERT is executed through the adapter's Fill. The DataSet only
                        ' serves as a required target and receives no rows.
                        adaptercmd.Fill(ds)
                    Catch ex As Exception
                        ToLog("Sendmail: Fout bij toevoegen regel aan opslaan E-mail=" & ex.Message)
                        ds.Dispose()
                        conn.Close()
                        conn.Dispose()
                        adaptercmd.Dispose()
                        Return "7" & ex.Message
                    End Try
                    ds.Dispose()
                    conn.Close()
                    conn.Dispose()
                    adaptercmd.Dispose()
                End SyncLock
            End If
        Else
            ' gsDatabaseEmail is joined directly with the file name, so it must end with a path
            ' separator. When the file is missing, nothing is stored and "0" is still returned.
            If System.IO.File.Exists(gsDatabaseEmail & "email.mdb") = True Then
                Dim adaptercmd As New OleDb.OleDbDataAdapter
                Dim ds As New DataSet
                Dim ocmd As OleDb.OleDbCommand
                Dim conn As New OleDb.OleDbConnection

                SyncLock conn
                    Dim stime As DateTime = Date.Now
                    Dim bOK As Boolean = False
                    ' gsAccessConnection "1" selects the ACE provider; any other value uses the
                    ' older Jet provider.
                    If gsAccessConnection = "1" Then
                        conn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;User ID=Admin;Data Source=" & gsDatabaseEmail & "email.mdb"
                    Else
                        conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;User ID=Admin;Data Source=" & gsDatabaseEmail & "email.mdb"
                    End If


                    Do Until bOK = True
                        If DateTime.Now.Subtract(stime).Seconds > 2 Then
                            ToLog("Sendmail: Database is niet te openen voor opslaan E-mail")
                            Return "6"
                        End If
                        Try
                            conn.Open()
                            bOK = True
                        Catch

                        End Try
                    Loop
                    ' OleDb uses positional "?" placeholders, so the parameters must be added in
                    ' exactly the column order below; their names are ignored.
                    Dim lsText As String = "insert into emailsent (Date_Send,Aan,AanNaam,Onderwerp,Bericht,Inspecteur) VALUES (?,?,?,?,?,?)"
                    ocmd = New OleDb.OleDbCommand(lsText)
                    ocmd.CommandType = CommandType.Text
                    ocmd.Connection = conn
                    ocmd.Parameters.AddWithValue("@DateSend", Date.Now)
                    ocmd.Parameters.AddWithValue("@Aan", If(lsAanEmail, ""))
                    ocmd.Parameters.AddWithValue("@AanNaam", If(lsAanEmailNamen, ""))
                    ocmd.Parameters.AddWithValue("@Onderwerp", If(txtSubject, ""))
                    ocmd.Parameters.AddWithValue("@Bericht", If(txtBody, ""))
                    ocmd.Parameters.AddWithValue("@Inspecteur", If(lsInspecteur, ""))
                    adaptercmd.SelectCommand = ocmd
                    Try
                        adaptercmd.Fill(ds)
                    Catch ex As Exception
                        ToLog("Sendmail: Fout bij toevoegen regel aan opslaan E-mail=" & ex.Message)
                        ds.Dispose()
                        conn.Close()
                        conn.Dispose()
                        ocmd.Dispose()
                        adaptercmd.Dispose()
                        Return "7" & ex.Message
                    End Try
                    ds.Dispose()
                    conn.Close()
                    conn.Dispose()
                    ocmd.Dispose()
                    adaptercmd.Dispose()
                End SyncLock
            End If
        End If
Slot:
        Return lsResult
    End Function
    ''' <summary>
    ''' Returns the 1-based liField-th "|"-separated field, trimmed, or "" when there is no such
    ''' field. For example, field 2 of "a|b|c" is "b". The string is cut one field at a time until
    ''' the counter reaches liField. The loop stops early once the remaining text is blank, so for
    ''' "a|" field 2 is "". An empty middle field also yields "", which callers treat as the end of
    ''' the list.
    ''' </summary>
    Function GetField(ByVal lsTemp As String, ByVal liField As String) As String
        Dim liPos As Integer
        Dim lsVeld As String
        Dim liTeller As Integer

        lsTemp = Trim(lsTemp)
        liTeller = 0
        GetField = ""

        Do
            liPos = InStr(lsTemp, "|")

            liTeller = liTeller + 1
            If liPos > 0 Then
                lsVeld = Mid(lsTemp, 1, liPos - 1)
                lsTemp = Mid(lsTemp, liPos + 1)
            Else
                lsVeld = Trim(lsTemp)
                lsTemp = ""
            End If
            If liTeller = liField Then
                GetField = Trim(lsVeld)
                Exit Do
            End If
            If Trim(lsTemp) = "" Then Exit Do
        Loop

    End Function
    Public Function IsValidEmail(ByVal email As String) As Boolean
        Dim Pattern As String = "^[-+_a-zA-Z0-9][-+_.a-zA-Z0-9]*@[-.a-zA-Z0-9]+(\.[-.a-zA-Z0-9]+)*\.(com|edu|info|gov|int|mil|net|org|biz|name|museum|coop|aero|pro|tv|[a-zA-Z]{2,})$"
        Dim Validator As New System.Text.RegularExpressions.Regex(Pattern, System.Text.RegularExpressions.RegexOptions.IgnorePatternWhitespace)

        IsValidEmail = False
        If String.IsNullOrEmpty(email) Then
            IsValidEmail = False
        Else
            IsValidEmail = Validator.IsMatch(email)
        End If
    End Function

    ''' <summary>
    ''' Returns False at the first entry that fails IsValidEmail, and True otherwise. An empty input
    ''' therefore yields True, and entries after an empty field are never checked because GetField
    ''' returns "" there.
    ''' </summary>
    Public Function ValideerEmailadressen(ByVal lsAdressen As String, lsSep As String) As Boolean
        Dim lsTemp As String = Replace(lsAdressen, lsSep, "|")
        Dim liSoort As Integer = 0
        Dim lsTo As String
        Do
            liSoort += 1
            lsTo = GetField(lsTemp, liSoort)
            If lsTo = "" Then Exit Do
            If IsValidEmail(lsTo) = False Then Return False

        Loop
        Return True
    End Function

End Module
