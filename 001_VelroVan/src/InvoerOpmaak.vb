''' <summary>
''' Edits a multi-line format text in a dialog centred on frmConfig, exchanging it through
''' frmConfig.gbInvoerOpmaakResult, where line breaks are stored as the token [CRLF]. Load expands
''' the token into real line breaks, and OK converts them back before closing.
''' </summary>
Public Class InvoerOpmaak
    Private Sub InvoerOpmaak_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = TEKST(109)
        Label2.Text = TEKST(121)
        btnOK.Text = TEKST(8)
        Me.Left = frmConfig.Left + (frmConfig.Width / 2) - (Me.Width / 2)
        Me.Top = frmConfig.Top + (frmConfig.Height / 2) - (Me.Height / 2)
        txtInvoer.Text = Replace(frmConfig.gbInvoerOpmaakResult, "[CRLF]", Environment.NewLine)
        txtInvoer.Select(0, 0)
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Dim Hlp As New Help

        ' These fields must be set before ShowDialog because Help reads them in its Load handler.
        frmConfig.HelpLeft = Me.Left + btnHelp.Left + btnHelp.Width + 3
        frmConfig.HelpTop = Me.Top + btnHelp.Top + 29
        frmConfig.HelpTextKop = TEKST(101)
        frmConfig.HelpTextBody = TEKST(102)
        Hlp.ShowDialog()
        Hlp.Dispose()

    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        frmConfig.gbInvoerOpmaakOk = True
        Dim sString As String = txtInvoer.Text
        sString = Replace(sString, Environment.NewLine, "[CRLF]")
        frmConfig.gbInvoerOpmaakResult = sString
        Me.Close()
    End Sub

End Class
