' Shows the sent e-mails held in the in-memory gsEmailData entries, shows the details of the
' selected one, and lets the user delete an entry from the stored emailsent table. On load, two
' list views are filled in step: the visible one gets date plus subject, and ListViewEmailSchaduw
' gets each entry's ID at the same index, so a row's position is the only link between them.
' Selecting a row reads the ID from the shadow list and copies the matching entry's fields into
' the detail controls. Deleting reads the same ID, asks for confirmation, removes the record from
' SQL Server or from an Access file, then removes the row from both lists so they stay aligned.
Imports System.Data.SqlClient
Public Class EmailVerzonden

    Private Sub EmailVerzonden_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The size is set before CenterToScreen so that centering uses the final dimensions.
        Me.Width = 650
        Me.Height = 467

        Me.Icon = frmHoofdmenu.Icon

        Application.DoEvents()
        Me.CenterToScreen()
        Application.DoEvents()

        Me.Text = TEKST(414)
        Label1.Text = TEKST(415)
        Label2.Text = TEKST(416)
        Label3.Text = TEKST(417)
        Label4.Text = TEKST(418)
        Label5.Text = TEKST(419)
        Label6.Text = TEKST(420)
        btnDelete.Text = TEKST(421)

        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        ListViewEmail.Items.Clear()
        ListViewEmailSchaduw.Items.Clear()

        ' Entries are read from index 1 to giNrEmail, so index 0 is not shown. A count of 0 leaves
        ' both lists empty.
        Dim lp1 As Integer = giNrEmail
        Dim lsText As String
        For t = 1 To lp1
            lsText = gsEmailData(t).Datum
            lsText = lsText & " " & gsEmailData(t).Onderwerp
            ListViewEmail.Items.Add(lsText)
            ' Row t-1 of the shadow list holds the ID of visible row t-1. Selection and delete
            ' both depend on this alignment.
            ListViewEmailSchaduw.Items.Add(CStr(gsEmailData(t).ID))
        Next

        If ListViewEmail.Items.Count > 0 Then
            ListViewEmail.SelectedIndex = 0
        End If
        ' The direct call also runs when nothing could be selected, so the detail fields are
        ' cleared for an empty list.
        ListViewEmail_SelectedIndexChanged(sender, e)

        Cursor.Current = Cursors.Default
        Application.DoEvents()

        ToLog("EmailVerz geladen")
    End Sub

    Private Sub ListViewEmail_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewEmail.SelectedIndexChanged
        Dim lsID As String = ""

        ' With no selection, SelectedIndices(0) raises an error. It is skipped here, lsID stays
        ' "", and the fields below stay blank.
        On Error Resume Next
        lsID = ListViewEmailSchaduw.Items(ListViewEmail.SelectedIndices(0)).Text
        On Error GoTo 0

        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        lblDatum.Text = ""
        lblVerzAan.Text = ""
        lblVerzAanNaam.Text = ""
        lblOnderwerp.Text = ""
        txtBericht.Text = ""


        If lsID <> "" And giNrEmail > 0 Then
            ' The loop does not stop at a match, so duplicate IDs show the last one. For example,
            ' ID 5 at t=2 and at t=4 displays entry 4.
            For t = 1 To giNrEmail
                If gsEmailData(t).ID = CDbl(lsID) Then
                    lblDatum.Text = gsEmailData(t).Datum
                    lblVerzAan.Text = gsEmailData(t).Aan
                    lblVerzAanNaam.Text = gsEmailData(t).AanNaam
                    lblOnderwerp.Text = gsEmailData(t).Onderwerp
                    txtBericht.Text = gsEmailData(t).Bericht
                End If
            Next
        End If

        Cursor.Current = Cursors.Default
        Application.DoEvents()
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim lsID As String = ""
        Try
            ' Having no selection raises an exception that is swallowed, which leaves lsID empty
            ' and ends the handler below.
            lsID = ListViewEmailSchaduw.Items(ListViewEmail.SelectedIndices(0)).Text
        Catch ex As Exception

        End Try

        If lsID = "" Then
            Exit Sub
        End If

        ' Only an explicit No cancels. The default button is Yes.
        If MessageBox.Show(TEKST(1956), gsSoftwareNaam, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If


        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        ' "1" selects SQL Server. Any other value uses email.mdb, whose name is appended directly
        ' to gsDatabaseEmail, so that folder must end with a path separator.
        If gsDatabaseEmailType = "1" Then
            Dim Sqldata As SqlDataAdapter
            Dim Ds As New DataSet
            Dim Dbcon As New SqlConnection

            SyncLock Dbcon
                Dim lDatumTijdStartTimer As DateTime = Date.Now
                Dim lbDatabaseOpen As Boolean = False
                ' Login type "1" uses the stored user and password. Otherwise Windows integrated
                ' security is used.
                If gsDatabaseEmailSQLServerLoginType = "1" Then
                    Dbcon.ConnectionString = "Data Source=" & gsDatabaseEmailSQLServer & ";" & "Initial Catalog=" & gsDatabaseEmailSQLDatabase & ";" & "User Id=" & gsDatabaseEmailSQLServerLogin & ";" & "Password=" & gsDatabaseEmailSQLServerPassword & ";"
                Else
                    Dbcon.ConnectionString = "Data Source=" & gsDatabaseEmailSQLServer & ";" & "Initial Catalog=" & gsDatabaseEmailSQLDatabase & ";" & "Integrated Security=True"
                End If
                ' Open is retried until it succeeds. Once the Seconds part of the elapsed time
                ' exceeds 2, the sub exits with nothing deleted and both lists unchanged.
                Do While lbDatabaseOpen = False
                    If Date.Now.Subtract(lDatumTijdStartTimer).Seconds > 2 Then
                        Exit Sub
                    End If
                    Try
                        Dbcon.Open()
                        lbDatabaseOpen = True
                    Catch
                    End Try
                Loop
                Dim lsSQL As String = ("Delete from emailsent where ID=@ID").ToUpper
                Sqldata = New SqlDataAdapter(lsSQL, Dbcon)
                Try
                    Sqldata.SelectCommand.Parameters.AddWithValue("@ID", CDbl(lsID))
                    ' Fill executes the DELETE through the adapter's select command. On any error,
                    ' the objects are disposed and the sub exits before the list rows are removed.
                    Sqldata.Fill(Ds)
                Catch ex As Exception
                    Ds.Dispose()
                    Dbcon.Close()
                    Dbcon.Dispose()
                    Sqldata.Dispose()
                    Exit Sub
                End Try
                Ds.Dispose()
                Dbcon.Close()
                Dbcon.Dispose()
                Sqldata.Dispose()
            End SyncLock
        Else
            Dim Adp As New OleDb.OleDbDataAdapter
            Dim Ds As New DataSet
            Dim dbConnection As New OleDb.OleDbConnection

            SyncLock dbConnection
                Dim lDatumTijdStartTimer As DateTime = Date.Now
                Dim lbDatabaseOpen As Boolean = False
                If gsAccessConnection = "1" Then
                    dbConnection.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;User ID=Admin;Data Source=" & gsDatabaseEmail & "email.mdb"
                Else
                    dbConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;User ID=Admin;Data Source=" & gsDatabaseEmail & "email.mdb"
                End If
                Do While lbDatabaseOpen = False
                    If Date.Now.Subtract(lDatumTijdStartTimer).Seconds > 2 Then
                        Exit Sub
                    End If
                    Try
                        dbConnection.Open()
                        lbDatabaseOpen = True
                    Catch
                    End Try
                Loop
                ' OLE DB binds ? placeholders by position, so the "@ID" name given below does not
                ' matter here.
                Dim lsSQL As String = "Delete * from emailsent where ID=?"
                Dim Selcommand As New OleDb.OleDbCommand(lsSQL)
                Selcommand.CommandType = CommandType.Text
                Selcommand.Connection = dbConnection
                Adp.SelectCommand = Selcommand
                Try
                    Selcommand.Parameters.AddWithValue("@ID", CDbl(lsID))
                    Adp.Fill(Ds)
                Catch ex As Exception
                    Ds.Dispose()
                    dbConnection.Close()
                    Selcommand.Dispose()
                    Adp.Dispose()
                    Exit Sub
                End Try
                Ds.Dispose()
                dbConnection.Close()
                Selcommand.Dispose()
                Adp.Dispose()
            End SyncLock
        End If

        Cursor.Current = Cursors.Default
        Application.DoEvents()

        ' The index is captured first. The shadow row is removed before the visible row, while
        ' SelectedIndices still points at the deleted entry.
        Dim li As Integer = ListViewEmail.SelectedIndices(0)

        ListViewEmailSchaduw.Items.RemoveAt(ListViewEmail.SelectedIndices(0))
        ListViewEmail.Items.RemoveAt(ListViewEmail.SelectedIndices(0))
        ' Reselecting the same position moves the selection to the following entry. For example,
        ' deleting row 2 of 5 selects the former row 3. Deleting the last row leaves nothing
        ' selected.
        If ListViewEmail.Items.Count > li Then
            ListViewEmail.SelectedIndex = li
        End If

    End Sub

    Private Sub txtBericht_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBericht.KeyPress
        ' Marking every key press as handled stops typed characters from changing the message
        ' text.
        e.Handled = True
    End Sub

    Private Sub txtBericht_TextChanged(sender As Object, e As EventArgs) Handles txtBericht.TextChanged

    End Sub

    Private Sub lblVerzAan_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lblVerzAan.KeyPress
        ' Same as for the message: typed keys are discarded so the recipient field cannot be
        ' edited by typing.
        e.Handled = True
    End Sub

    Private Sub lblVerzAan_TextChanged(sender As Object, e As EventArgs) Handles lblVerzAan.TextChanged

    End Sub
End Class
