''' <summary>
''' Asks for a number in a dialog centred on frmConfig. On confirmation it writes the text to
''' frmConfig.gbInvoerNummerResult and sets gbInvoerNummerOk, which the caller reads after the
''' dialog closes. Typing is limited to digits and backspace, and Enter confirms like OK.
''' </summary>
Public Class InvoerNummer
    Private Sub InvoerNummer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Label1.Text = TEKST(110)
        btnOK.Text = TEKST(8)
        Me.Left = frmConfig.Left + (frmConfig.Width / 2) - (Me.Width / 2)
        Me.Top = frmConfig.Top + (frmConfig.Height / 2) - (Me.Height / 2)

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        btnOkRoutine()

    End Sub
    Private Sub btnOkRoutine()
        ' Empty input shows a warning and keeps the dialog open.
        If TextBox1.Text = "" Then
            MessageBox.Show(TEKST(111), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            frmConfig.gbInvoerNummerResult = TextBox1.Text
            frmConfig.gbInvoerNummerOk = True
            Me.Close()
        End If
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = Chr(13) Then
            btnOkRoutine()
        End If

        ' Every other key is blocked, including Enter after it has been handled above, so it never
        ' reaches the text box.
        If Not Char.IsNumber(e.KeyChar) Then
            If e.KeyChar = Chr(8) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If

    End Sub
End Class
