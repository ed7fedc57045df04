''' <summary>
''' One-line input dialog behind RALVORIAInputbox. Any way of closing stores the typed answer in
''' gsRetourInputBox, as InputbList does for its list.
''' </summary>
Public Class Inputb
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Owns Timer1, so the timer is disposed along with the container.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Focus called during Load has no effect because the form is not yet shown, so the first tick
    ''' after Load moves the caret into the answer box instead.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblQuestion As System.Windows.Forms.Label
    Friend WithEvents txtAnswer As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblQuestion = New System.Windows.Forms.Label()
        Me.txtAnswer = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblQuestion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.lblQuestion.Location = New System.Drawing.Point(7, 8)
        Me.lblQuestion.Name = "lblQuestion"
        Me.lblQuestion.Size = New System.Drawing.Size(200, 101)
        Me.lblQuestion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtAnswer.Location = New System.Drawing.Point(13, 115)
        Me.txtAnswer.Name = "txtAnswer"
        Me.txtAnswer.Size = New System.Drawing.Size(185, 20)
        Me.txtAnswer.TabIndex = 0
        Me.Button1.Location = New System.Drawing.Point(70, 145)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 24)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "OK"
        Me.ClientSize = New System.Drawing.Size(214, 180)
        ' With no close box, the dialog is closed by OK, by Enter, or by code, and each path runs
        ' Inputb_Closing.
        Me.ControlBox = False
        Me.Controls.Add(Me.txtAnswer)
        Me.Controls.Add(Me.lblQuestion)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Inputb"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Runs on every close path, so the answer is stored however the dialog ends; it is trimmed, so
    ''' "  12 " becomes "12", and an empty box stores "".
    ''' </summary>
    Private Sub Inputb_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        gsRetourInputBox = txtAnswer.Text.Trim
    End Sub

    Private Sub Inputb_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Borrows the icon from the frmHoofdmenu default instance.
        Me.Icon = frmHoofdmenu.Icon
        Me.CenterToScreen()
        Timer1.Enabled = True
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        txtAnswer.Focus()
        ' Disabled after one tick so the focus is taken only once and does not pull focus back
        ' later.
        Timer1.Enabled = False
    End Sub

    Private Sub txtAnswer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnswer.KeyPress
        ' Enter (character code 13) acts as OK; e is passed only to fit the signature, and
        ' Button1_Click ignores it.
        If Asc(e.KeyChar) = 13 Then Button1_Click(sender, e)
    End Sub
End Class
