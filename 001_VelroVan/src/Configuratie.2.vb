Option Strict Off
Option Explicit On

Partial Public Class Configuratie
    Inherits System.Windows.Forms.Form

    Private Sub Configuratie_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim IERR As Integer

        'Indien het inspecteurs-, het koppelinspectie- of het historieksubscherm nog zichtbaar is, niet afsluiten

        If frmInspecteurs.Visible Then
            ' Each open sub-panel blocks closing.
            e.Cancel = True
            Exit Sub
        End If

        If pnlKoppelInspectieronde.Visible Then
            e.Cancel = True
            Exit Sub
        End If

        If pnlHist.Visible Then
            e.Cancel = True
            Exit Sub
        End If

        'Voor het afsluiten informeren of VelroVan mag afgesloten worden
        '...indien niet actief
        If Not gbNietReageren Then

            ' Only asks while the flag is unset.
            CloseProgram(IERR)
            If IERR = 1 Then
                e.Cancel = True
            Else

                '...indien actief, het proces verlaten

            End If
        Else

            '...indien actief, gewoon afsluiten

        End If

    End Sub

    Sub CloseProgram(ByRef IERR As Integer)

        ' Starts at 1 so that answering No leaves closing cancelled by the caller.
        IERR = 1

        If MessageBox.Show(TEKST(82), gsSoftwareNaam, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

            ' Errors from ReadIni are ignored, so confirmed closing always goes on.
            On Error Resume Next

            'Het bestand HOOFDINI.INI lezen
            ReadIni("")

            'Nu mag het programma verlaten worden
            IERR = 0

            ' Set before Me.Close so the FormClosing it raises skips CloseProgram and does not ask
            ' a second time.
            gbNietReageren = True

            Me.Close()

        End If

        If gbConfigFromStart AndAlso IERR = 0 Then

            'Afsluiten van VelroVan...
            EndApp()

        End If
    End Sub

    Private Sub Configuratie_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

    End Sub

End Class
