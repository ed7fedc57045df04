Imports System.IO

Partial Public Class Configuratie
    Inherits System.Windows.Forms.Form

    ''' <summary>The SMTP and change-form mail settings apply only while e-mail is switched on.</summary>
    Private Sub chkEmailActief_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEmailActief.CheckedChanged
        For Each loControl As Control In New Control() {lblEmailAlg1, lblEmailAlg2, lblEmailAlg3, lblEmailAlg4, lblEmailAlg5, txtEmailAlgSMTP, txtEmailAlgSMTPPort, txtEmailAlgAfzEmail, txtEmailAlgAfzNaam,
                                                        lblEmailWijzig1, lblEmailWijzig2, lblEmailWijzig3, lblEmailWijzig4, chkEmailWijzig1, chkEmailWijzig2, txtEmailWijzig, txtEmailWijzigNamen}
            loControl.Enabled = chkEmailActief.Checked
        Next
    End Sub

    ''' <summary>What to take along of earlier deviations applies only while they are taken along at all.</summary>
    Private Sub chkAfwResAlleEerder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAfwResAlleEerder.CheckedChanged
        For Each loControl As Control In New Control() {chkAfwResultaten, chkAfwOpmerking, chkAfwActie, optAfwMeeAlle, optAfwMeeLaatste}
            loControl.Enabled = chkAfwResAlleEerder.Checked
        Next
    End Sub

    ''' <summary>The inspection-round ID (field 2 of the "1|" line) of an .ISP file in DataPocketLRS.</summary>
    Private Function GetIDFromISP(ByVal lsFileName As String) As String
        Dim lsFile As String = gsDirDataPocketLRS & lsFileName
        Dim lsTMPFile As String = Mid(lsFile, 1, Len(lsFile) - 3) & "TMP"
        GetIDFromISP = ""
        If DeEncryptFile(lsFile, "DECRYPT") = "1" Or Not File.Exists(lsTMPFile) Then Exit Function
        For Each lsLine As String In File.ReadAllLines(lsTMPFile, System.Text.Encoding.Default)
            If lsLine.Trim.StartsWith("1|") Then GetIDFromISP = GetField(lsLine.Trim, 2)
        Next
        File.Delete(lsTMPFile)
    End Function
End Class
