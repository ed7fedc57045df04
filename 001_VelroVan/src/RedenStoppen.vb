''' <summary>
''' A form that asks for a name and a reason, then appends both as labeled lines to the file named
''' by gsDumpfile and closes itself. On load it sets its size, icon and translated captions from
''' TEKST and clears both boxes. Start requires both fields to be non-blank. Enter in the name box
''' moves to the reason box. Enter in the reason box can run the same Start logic.
''' </summary>
Public Class RedenStoppen

    
    Private liFrom As Integer
    Private liPage As Integer

    Private Sub RedenStoppen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Width = 511
        Me.Height = 328
        Me.Icon = frmHoofdmenu.Icon
        Application.DoEvents()
        Me.CenterToScreen()
        Application.DoEvents()

        Me.Text = TEKST(330)
        Me.Label1.Text = TEKST(331)
        Me.Label2.Text = TEKST(332)
        Me.Label3.Text = TEKST(333)
        Me.btnStart.Text = TEKST(334)

        txtNaam.Text = ""
        txtReden.Text = ""


    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        ' Each blank field shows its message and takes focus, and the form stays open until both
        ' are filled.
        If txtNaam.Text.Trim = "" Then
            MessageBox.Show(TEKST(335), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtNaam.Focus()
            Exit Sub
        End If
        If txtReden.Text.Trim = "" Then
            MessageBox.Show(TEKST(336), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtReden.Focus()
            Exit Sub
        End If


        ' With no dump file the form still closes. Any write error is swallowed, so a failed write
        ' closes the form too.
        If gsDumpfile <> "" Then
            Try
                ' Append mode creates a missing file and keeps earlier content by writing at its
                ' end.
                Dim encrypttofile As System.IO.FileStream = New System.IO.FileStream(gsDumpfile, IO.FileMode.Append, IO.FileAccess.Write)
                Dim streamwriter As New IO.StreamWriter(encrypttofile) With {.NewLine = vbCrLf}
                streamwriter.WriteLine("Naam opstarter: " & txtNaam.Text.Trim)
                streamwriter.WriteLine("Reden afsluiten: " & txtReden.Text.Trim)
                streamwriter.Close()
                encrypttofile.Close()

            Catch ex As Exception

            End Try
        End If

        Me.Close()
    End Sub

    Private Sub txtNaam_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNaam.KeyPress
        Dim bytAscii As Integer = Asc(e.KeyChar)
        ' Code 13 is the Enter key.
        If bytAscii = 13 Then
            txtReden.Focus()
        End If
    End Sub

    Private Sub txtNaam_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNaam.TextChanged

    End Sub

    Private Sub txtReden_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtReden.KeyPress
        Dim bytAscii As Integer = Asc(e.KeyChar)
        If bytAscii = 13 Then
            Dim lsTextToPreProces As String = ""
            lsTextToPreProces = txtReden.Text
            ' Line breaks become "|" so a trailing break can be cut as one character, then they
            ' are restored. For example, "abc" plus CrLf becomes "abc|" and then "abc".
            lsTextToPreProces = Replace(lsTextToPreProces, Environment.NewLine, "|")
            If lsTextToPreProces <> "" Then
                ' Only a reason that already ends in a line break submits. Otherwise Enter is left
                ' unhandled.
                If lsTextToPreProces.EndsWith("|") Then
                    lsTextToPreProces = Mid(lsTextToPreProces, 1, Len(lsTextToPreProces) - 1)
                    txtReden.Text = Replace(lsTextToPreProces, "|", Environment.NewLine)
                    ' Marking the key handled stops this Enter from being added to the text box.
                    e.Handled = True
                    Call btnStart_Click(sender, e)
                End If
            End If

        End If

    End Sub

    Private Sub txtReden_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReden.TextChanged

    End Sub
End Class
