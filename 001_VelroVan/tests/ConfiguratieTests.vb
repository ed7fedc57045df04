''' <summary>The settings dialog through its own controls and handlers.</summary>
Public Class ConfiguratieTests
    ''' <summary>
    ''' xUnit builds a new instance for each [Fact], so every test here starts with Omgeving.Start
    ''' and Venster run afresh. The tests therefore do not depend on the order they run in.
    ''' </summary>
    Public Sub New()
        Omgeving.Start()
        Venster()
    End Sub

    ''' <summary>Opens the dialog and runs loActie on it, with the further dialog answers given.</summary>
    Private Sub Instellingen(ByVal loActie As Action(Of Configuratie), ParamArray loAntwoorden() As Func(Of Form, Boolean))
        ' The dialog is opened through the main window's menu item, as a user would open it, and
        ' loActie then runs on the open Configuratie form. loAntwoorden go unchanged to InVenster
        ' for any further dialogs the action raises, such as the message after a refused OK.
        InVenster(Of Configuratie)(Sub() frmHoofdmenu.mnConfigWijzig.PerformClick(),
            Sub(f)
                Try
                    loActie(f)
                Finally
                    ' Closed without the "close without saving?" question, also when the action fails.
                    gbNietReageren = True
                End Try
            End Sub, loAntwoorden)
    End Sub

    <Fact>
    Public Sub OkSavesFoldersPortsInspectorsAndEmail()
        ' The folder exists before it is typed in and OK is pressed. The value read back after
        ' saving can then be compared with ProperPath(lsMap).
        Dim lsMap As String = Path.Combine(Root, "NieuwDataPocketLRS")
        Directory.CreateDirectory(lsMap)
        Instellingen(Sub(f)
                         f.txtDataPocketLRS.Text = lsMap
                         f.txtEmailAlgSMTPPort.Text = "2626"
                         f.txtEmailWijzig.Text = "planning@ralvoria.nl;chef@ralvoria.nl"
                         ' Inside the inspector sub-form, box 2 becomes the nickname, box 7 the
                         ' e-mail and box 10 the password, as the asserts on gsInspectorInfo(3)
                         ' read them back. Box 3 ends up in brackets after the nickname in the
                         ' list.
                         Klik(f.btnInspecteurAdd)
                         f.txtInsp1.Text = "Kees Klaassen" : f.txtInsp2.Text = "KEES" : f.txtInsp3.Text = "Inspecteur" : f.txtInsp7.Text = "kees@ralvoria.nl" : f.txtInsp10.Text = "kees1"
                         Klik(f.btnInspecteurSubOK)
                         Klik(f.btnOK)
                     End Sub)
        Assert.False(frmConfig.Visible)
        ' The main window shows each inspector's tab once, the new one too.
        Assert.Equal({"JAN", "PIET", "KEES"}, frmHoofdmenu.TabControl1.TabPages.Cast(Of TabPage).Select(Function(t) t.Name).Where(Function(n) Not n.StartsWith("Tab")))

        ' ReadIni and LoadInspecteurs refill the globals from what the dialog wrote. The asserts
        ' that follow therefore check the saved files, not values left in memory.
        ReadIni("")
        Algemeen.LoadInspecteurs()
        Assert.Equal(ProperPath(lsMap), gsDirDataPocketLRS)
        Assert.Equal("2626", gsEmailSMTPPort)
        Assert.Equal("planning@ralvoria.nl;chef@ralvoria.nl", gsEmailWijzigformAdres)
        ' Two inspectors were loaded before the test, as the tab assert shows, so the added one
        ' sits at 1-based index 3 and the count becomes 3.
        Assert.Equal(3, giNrInspectorInfo)
        Assert.Equal("KEES", gsInspectorInfo(3).Nickname)
        Assert.Equal("kees@ralvoria.nl", gsInspectorInfo(3).Email)
        Assert.Equal("kees1", gsInspectorInfo(3).Password)
        ' The dialog shows the saved values when it opens again.
        Dim lsGetoond As String = ""
        Instellingen(Sub(f)
                         ' Items(2) is the third list row, the new inspector, shown as nickname
                         ' followed by the box-3 text in brackets.
                         lsGetoond = f.txtEmailAlgSMTPPort.Text & " " & f.lstInspecteurs.Items(2).ToString
                     End Sub)
        Assert.Equal("2626 KEES (Inspecteur)", lsGetoond)
    End Sub

    <Fact>
    Public Sub ABadAddressIsRefusedAndLettersAreNotAPort()
        Dim lbOpen As Boolean
        Instellingen(Sub(f)
                         f.txtEmailWijzig.Text = "planning@ralvoria.nl;geen adres"
                         ' The second address in the semicolon list is not valid, so OK must leave
                         ' the dialog open. The extra Beantwoord answers the message that this
                         ' raises.
                         Klik(f.btnOK)
                         lbOpen = f.Visible
                         ' Toets raises KeyPress directly on the port box. Handled set to True
                         ' means the box swallowed the key: a letter is refused and a digit
                         ' passes.
                         Dim loLetter As New KeyPressEventArgs("a"c), loCijfer As New KeyPressEventArgs("7"c)
                         Toets(f.txtEmailAlgSMTPPort, loLetter)
                         Toets(f.txtEmailAlgSMTPPort, loCijfer)
                         Assert.True(loLetter.Handled)
                         Assert.False(loCijfer.Handled)
                     End Sub, Function(f) Beantwoord(f, DialogResult.OK))
        Assert.True(lbOpen)
        Assert.Equal(TEKST(382), Melding)
        ' The ini still holds the earlier single address, so the refused OK wrote nothing.
        Assert.Equal("planning@ralvoria.nl", New iniFile(IniFile1.FileName).GetString("Email", "WijzigFormAdres", ""))
    End Sub

    <Fact>
    Public Sub NoToClosingTheSettingsShownAtStartKeepsThemOpen()
        Dim lbOpen As Boolean
        ' gbConfigFromStart is global, so the Finally resets it even when an assert inside fails;
        ' otherwise it would leak into later tests.
        gbConfigFromStart = True
        Try
            Instellingen(Sub(f)
                             Melding = ""
                             ' Melding is cleared first so that it afterwards holds only the close
                             ' question. Answering No to that question must cancel the close,
                             ' which lbOpen records.
                             BijDialogen(Sub() f.Close(), Function(d) Beantwoord(d, DialogResult.No))
                             lbOpen = f.Visible
                         End Sub)
        Finally
            gbConfigFromStart = False
        End Try
        Assert.True(lbOpen)
        Assert.Equal(TEKST(82), Melding)
    End Sub

    <Fact>
    Public Sub TheDatabaseChoiceSwapsItsRowsAndTheLoginFields()
        ' The sender addresses are set before the dialog opens so that the last assert can tell
        ' whether closing without OK touched them.
        gsEmailVan = "server@ralvoria.nl" : gsEmailVanAntwoordAdres = "antwoord@ralvoria.nl"
        Instellingen(Sub(f)
                         f.TabControl1.SelectedTab = f.tabEmail
                         ' Picking the SQL database type hides the folder box and shows the server
                         ' box. The login box stays disabled until SQL Server login is chosen.
                         f.optTypeDatabaseSQL.Checked = True
                         Assert.Equal({False, True}, {f.txtEmailAlgMap.Visible, f.txtEmailSQLServer.Visible})
                         Assert.False(f.txtEmailSQLLogin.Enabled)
                         f.optEmailSQLTypeLoginSQLServer.Checked = True
                         Assert.True(f.txtEmailSQLLogin.Enabled)
                         f.chkEmailActief.Checked = False
                         Assert.False(f.txtEmailWijzig.Enabled)
                     End Sub)
        ' Closed without saving: mail still goes out from the sender.
        Assert.Equal("server@ralvoria.nl", gsEmailVan)
    End Sub

    <Fact>
    Public Sub FlexiblePortsAreAddedChangedAndDeleted()
        Dim lsPoorten As String = ""
        Instellingen(Sub(f)
                         ' Each BijDialogen performs a click and lets Antwoord type the port into
                         ' the input box it opens.
                         BijDialogen(Sub() Klik(f.btnFTPFlexAdd), Function(d) Antwoord(d, "2200"))
                         ' The PPC port is refused.
                         BijDialogen(Sub() Klik(f.btnFTPFlexAdd), Function(d) Antwoord(d, "1130"), Function(d) Beantwoord(d, DialogResult.OK))
                         f.lstFTPFlex.SelectedIndex = 0
                         BijDialogen(Sub() Klik(f.btnFTPFlexChange), Function(d) Antwoord(d, "2100"))
                         f.lstFTPFlex.SelectedIndex = 1
                         BijDialogen(Sub() Klik(f.btnFTPFlexDel), Function(d) Beantwoord(d, DialogResult.Yes))
                         lsPoorten = String.Join(",", f.lstFTPFlex.Items.Cast(Of Object))
                     End Sub)
        Assert.Equal("2100,2200", lsPoorten)
        ' mbOKBinnen is overwritten by every Antwoord call, so it reflects the last input box
        ' answered.
        Assert.True(mbOKBinnen, "the input box's OK button lies outside its client area")
        ' Saved with no flexible port left, none stays in the settings.
        giNrPoorten = 0
        WriteIni()
        Assert.Equal("", New iniFile(IniFile1.FileName).GetString("TCP/IP", "FTP_port_flex_0", ""))
    End Sub

    ''' <summary>
    ''' Set by Antwoord to True when the input box's Button1 ends within the form's client height.
    ''' </summary>
    Private mbOKBinnen As Boolean

    ''' <summary>
    ''' Returns False for any other form, telling the caller this form was not answered. For an
    ''' Inputb it types the answer and clicks Button1.
    ''' </summary>
    Private Function Antwoord(ByVal loForm As Form, ByVal lsAntwoord As String) As Boolean
        Dim loInput As Inputb = TryCast(loForm, Inputb)
        If loInput Is Nothing Then Return False
        mbOKBinnen = loInput.Button1.Bottom <= loInput.ClientSize.Height
        loInput.txtAnswer.Text = lsAntwoord
        Klik(loInput.Button1)
        Return True
    End Function

    ''' <summary>
    ''' OnKeyPress is protected on Control, so it is reached by reflection. This runs the box's
    ''' KeyPress handlers with the given args, whose Handled flag the caller then reads.
    ''' </summary>
    Private Sub Toets(ByVal loControl As Control, ByVal loToets As KeyPressEventArgs)
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(loControl, {loToets})
    End Sub
End Class
