' Manages the list of drawings (JPEG or BMP images) linked to one data file, kept in a sidecar
' file that sits next to the data file and ends in "CRI". Each record in that file reads
' "imagepath|code|". The code and the presence of the image and its hotspot file decide the colour
' each entry gets in the tree. The add, delete, recolour and edit handlers all read or rewrite
' that sidecar and then call VulOverzicht to rebuild the tree from it. Each drawing's hotspot file
' name is built as the image path minus four characters, plus "_#CRE#_", the data file name and
' ".HOT". The CredoBestand and CredoProject properties must be set before the form loads, because
' loading fills the labels and the list from them.
Imports VelroVan.Algemeen, VelroVan.Email
Public Class CredoTekeningen

    ''' <summary>
    ''' Full path of the data file. Every CRI path in this form is built by replacing its last three
    ''' characters with "CRI".
    ''' </summary>
    Private CredoBestandOrg As String = ""
    Private CredoProjectOrg As String = ""
    ''' <summary>
    ''' Set only by the CredoBestand setter: the data file name without its folder and without its
    ''' last four characters. It is the part of every hotspot name that ties a hotspot to this data
    ''' file.
    ''' </summary>
    Private CredoFilenaam As String = ""
    Private liFrom As Integer
    Private liPage As Integer


    ''' <summary>
    ''' Assigning this property also derives CredoFilenaam. For example, "D:\data\pomp.xyz" is cut
    ''' after the last separator to "pomp.xyz", and the four-character cut then leaves "pomp".
    ''' </summary>
    Public Property CredoBestand() As String
        Get
            Return CredoBestandOrg
        End Get
        Set(ByVal value As String)
            CredoBestandOrg = value
            ' LastIndexOf returns -1 when there is no separator, so the +1 then keeps the whole
            ' value.
            CredoFilenaam = value.Substring(value.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
            CredoFilenaam = CredoFilenaam.Substring(0, CredoFilenaam.Length - 4)
        End Set
    End Property

    ''' <summary>
    ''' Used only as display text: in Label2 on load and in the confirmation before hotspots are
    ''' deleted.
    ''' </summary>
    Public Property CredoProject() As String
        Get
            Return CredoProjectOrg
        End Get
        Set(ByVal value As String)
            CredoProjectOrg = value
        End Set
    End Property

    Public Sub BewerkCredoStart()

    End Sub


    ''' <summary>
    ''' Sets the size, icon and position, fills every caption from TEKST, then builds the list. The
    ''' three drawing buttons start disabled because nothing is selected yet;
    ''' treDrawings_AfterSelect enables them.
    ''' </summary>
    Private Sub CredoTekeningen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Width = 650
        Me.Height = 447

        Me.Icon = frmHoofdmenu.Icon
        ' Lets pending window messages run before and after centring, so the form is centred at
        ' its final size.
        System.Windows.Forms.Application.DoEvents()
        Me.CenterToScreen()
        System.Windows.Forms.Application.DoEvents()

        Me.Text = TEKST(1930)
        Me.Label1.Text = TEKST(1931)
        Me.Label2.Text = CredoProjectOrg
        Me.Label11.Text = TEKST(1932)
        Me.btnOK.Text = TEKST(1933)
        Me.Label4.Text = TEKST(1934)
        Me.Label3.Text = CredoFilenaam
        Me.Label5.Text = TEKST(1935)
        Me.Label6.Text = TEKST(1936)
        Me.btnAddDrawing.Text = TEKST(1937)
        Me.ToolTip1.SetToolTip(Me.btnAddDrawing, TEKST(1938))
        Me.btnDelete.Text = TEKST(1939)
        Me.ToolTip1.SetToolTip(Me.btnDelete, TEKST(1940))
        Me.btnEditDrawing.Text = TEKST(1941)
        Me.ToolTip1.SetToolTip(Me.btnEditDrawing, TEKST(1942))
        Me.btnDeleteHotspots.Text = TEKST(1943)
        Me.ToolTip1.SetToolTip(Me.btnDeleteHotspots, TEKST(1944))
        Me.mnListSetBlack.Text = TEKST(1989)
        Me.mnListSetBlue.Text = TEKST(1990)
        Me.btnAddDrawingClipboard.Text = TEKST(1991)
        Me.ToolTip1.SetToolTip(Me.btnAddDrawingClipboard, TEKST(1992))

        Call VulOverzicht()
        Me.btnEditDrawing.Enabled = False
        Me.btnDelete.Enabled = False
        Me.btnDeleteHotspots.Enabled = False

    End Sub

    ''' <summary>
    ''' Clears and rebuilds the tree from the CRI file, one top-level node per non-blank record, in
    ''' file order. Nothing is shown when the file does not exist. Colours: red when the image file
    ''' is missing; black for code "1" or "2"; blue for code "3"; for any other code, blue when the
    ''' hotspot file is missing, otherwise black. The other handlers decide which buttons and menu
    ''' items to enable from these colours.
    ''' </summary>
    Sub VulOverzicht()


        Dim lsString As String = ""
        Dim lsString2 As String = ""

        Me.treDrawings.Nodes.Clear()

        Dim liCntr As Integer
        ' For example, "D:\data\pomp.xyz" becomes "D:\data\pomp.CRI".
        Dim lsBestand As String = CredoBestandOrg.Substring(0, CredoBestandOrg.Length - 3) & "CRI"

        If System.IO.File.Exists(lsBestand) Then
            'Lees de informatie uit het bestand
            Dim sr As New System.IO.StreamReader(lsBestand)
            ' Splitting an empty file yields one empty element, so the length check always passes.
            ' Blank lines, including the one after the final newline, are skipped in the loop below.
            Dim Record() As String = Split(sr.ReadToEnd, vbNewLine)
            sr.Close()
            If Record.Length > 0 Then
                For liCntr = 0 To Record.Length - 1
                    If Record(liCntr) <> "" Then
                        ' lsString alleen jpeg bestandsnaam met path
                        lsString = GetField(Record(liCntr), 1)
                        Me.treDrawings.Nodes.Add(lsString)
                        ' Black is the default. The checks below only override it, so a later
                        ' colour replaces an earlier one.
                        Me.treDrawings.Nodes.Item(Me.treDrawings.Nodes.Count - 1).ForeColor = Color.Black
                        If Not System.IO.File.Exists(lsString) Then
                            Me.treDrawings.Nodes.Item(Me.treDrawings.Nodes.Count - 1).ForeColor = Color.Red
                        Else
                            ' This branch handles codes other than 1, 2 and 3. Such a record is
                            ' judged by whether its hotspot file exists.
                            If GetField(Record(liCntr), 2) <> "1" And GetField(Record(liCntr), 2) <> "2" And GetField(Record(liCntr), 2) <> "3" Then

                                ' The hotspot name is the drawing path minus its last four
                                ' characters, plus "_#CRE#_", the data file name and ".Hot". For
                                ' example "C:\t\plan.jpg" with "pomp" gives
                                ' "C:\t\plan_#CRE#_pomp.Hot". The same four-character cut is used
                                ' wherever this window builds a hotspot name, so all of them derive the
                                ' same file. Mixed ".Hot"/".HOT" casing only matches because
                                ' Windows file names are case-insensitive.
                                lsString2 = lsString.Substring(0, lsString.Length - 4)
                                lsString2 = lsString2 & "_#CRE#_" & CredoFilenaam & ".HOT"
                                If Not System.IO.File.Exists(lsString2) Then
                                    Me.treDrawings.Nodes.Item(Me.treDrawings.Nodes.Count - 1).ForeColor = Color.Blue
                                End If
                            Else
                                ' Reached only for code "3", which is shown blue whether or not a
                                ' hotspot file exists.
                                If GetField(Record(liCntr), 2) <> "1" And GetField(Record(liCntr), 2) <> "2" Then
                                    Me.treDrawings.Nodes.Item(Me.treDrawings.Nodes.Count - 1).ForeColor = Color.Blue
                                End If
                            End If
                        End If

                    End If
                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' Enables the three drawing buttons for the new selection. A red entry (image missing) keeps
    ''' only Delete enabled. Delete Hotspots stays disabled unless the hotspot file for this drawing
    ''' and data file exists.
    ''' </summary>
    Sub treDrawings_AfterSelect(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treDrawings.AfterSelect

        Dim node As TreeNode
        node = e.Node

        Me.btnEditDrawing.Enabled = True
        Me.btnDelete.Enabled = True
        Me.btnDeleteHotspots.Enabled = True
        If node.ForeColor = Color.Red Then
            Me.btnEditDrawing.Enabled = False
            Me.btnDeleteHotspots.Enabled = False
        End If

        ' The hotspot name is built here the same way as in VulOverzicht, so the button state
        ' matches the colour rules.
        Dim lsString2 As String = node.Text
        lsString2 = lsString2.Substring(0, lsString2.Length - 4)
        lsString2 = lsString2 & "_#CRE#_" & CredoFilenaam & ".HOT"
        If Not System.IO.File.Exists(lsString2) Then
            Me.btnDeleteHotspots.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Adds one or more images to the list. For each image it first tries to give the image a
    ''' hotspot file for this data file, either by taking an existing one or by copying one made for
    ''' the plain image or for another data file. It then appends a CRI record. The record's code is
    ''' "1" when a hotspot file for this data file exists at the end, otherwise "3".
    ''' </summary>
    Private Sub btnAddDrawing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDrawing.Click

        Dim lsBestand As String

        Dim lsHoofdAfwijking As String = "3"
        Dim lsDirectoryLaatst As String = ""


        ' The start folder falls back in order: the folder last stored in the ini file, then the
        ' folder of the first listed drawing, then gsDirCredoEquipmentData. Each candidate is
        ' dropped if the folder does not exist.
        lsDirectoryLaatst = ProperPath(IniFile1.GetString("General", "CredoEquipmentDataLast", ""))
        If Not System.IO.Directory.Exists(lsDirectoryLaatst) Then
            lsDirectoryLaatst = ""
        End If
        If lsDirectoryLaatst = "" Then
            If Me.treDrawings.Nodes.Count > 0 Then
                ' Nodes are added at the top level only, so FullPath equals the node text, which
                ' is the image path. Cutting after the last separator leaves its folder with a
                ' trailing separator.
                lsDirectoryLaatst = Me.treDrawings.Nodes.Item(0).FullPath
                lsDirectoryLaatst = lsDirectoryLaatst.Substring(0, lsDirectoryLaatst.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
            End If
        End If
        If Not System.IO.Directory.Exists(lsDirectoryLaatst) Then
            lsDirectoryLaatst = ""
        End If
        If lsDirectoryLaatst = "" Then
            lsDirectoryLaatst = gsDirCredoEquipmentData
        End If

        With OpenFileDialog1
            .Title = TEKST(1945)
            .CheckFileExists = True
            .Multiselect = True
            .RestoreDirectory = True
            If lsDirectoryLaatst <> "" Then
                .InitialDirectory = lsDirectoryLaatst
            End If
            .FileName = ""
            .Filter = TEKST(1946) & " (jpg, bmp)|*.jpg;*.jpeg;*.jpe;*.jfif;*.bmp"
            Dim intReturn As Integer = OpenFileDialog1.ShowDialog()
            If intReturn <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            Dim liAantalFiles As Integer = .FileNames.Length
            For liCntr As Integer = 1 To liAantalFiles

                lsBestand = .FileNames(liCntr - 1).ToString

                ' Only the first selected file updates the remembered folder; a multi-selection
                ' always comes from a single folder.
                If liCntr = 1 Then
                    lsDirectoryLaatst = ProperPath(System.IO.Path.GetDirectoryName(lsBestand))
                    IniFile1.WriteString("General", "CredoEquipmentDataLast", lsDirectoryLaatst)
                End If

                ' Kijken of de tekening niet al bestaat
                Dim lbDubbel As Boolean = False
                If Me.treDrawings.Nodes.Count > 0 Then
                    For i As Integer = 0 To Me.treDrawings.Nodes.Count - 1
                        ' Comparison ignores case, so "C:\A.JPG" counts as a duplicate of
                        ' "c:\a.jpg".
                        If lsBestand.ToUpper = Me.treDrawings.Nodes.Item(i).FullPath.ToString.ToUpper Then
                            System.Windows.Forms.MessageBox.Show(TEKST(1947), gsSoftwareNaam, _
                                                                  System.Windows.Forms.MessageBoxButtons.OK, _
                                                                  System.Windows.Forms.MessageBoxIcon.Information, _
                                                                  System.Windows.Forms.MessageBoxDefaultButton.Button1)
                            ' Only this file is skipped. Later selected files are still added, and
                            ' the list is refreshed after the batch.
                            lbDubbel = True
                            Exit For
                        End If
                    Next
                End If
                If lbDubbel Then Continue For


                ' Het achtergrondbestand dient 3 bestanden te ondersteunen:
                ' Het achtergrondbestand dat hoort bij de huidige Credo Projectbestand:
                ' Deze naam bestaat uit: Achtergrondbestandsnaam + _#CRE#_ + Credo Projectnaam.
                ' Indien dit bestand gevonden wordt dient het als achtergrondbestand ingeladen te worden.
                '
                ' Een Hotspot bestand zonder referentie naar het Credo Projectbestand:
                ' Deze naam bestaat uit: Achtergrondbestandsnaam + .HOT.
                ' Indien deze bestaat moet dit hotspotbestand worden gekopieerd als een Hotspotbestand met naam:
                ' Achtergrondbestandsnaam + _#CRE#_ + Credo Projectnaam.Hot
                ' Als er geen Credo Projectbestand wordt gevonden dan is dit verder ook de achtergrond.
                '
                ' Alle andere Achtergrondbestandsnaam + _#CRE#_ + *.Hot moeten ook worden ondersteund.
                ' In al deze gevallen wordt deze gekopieerd naar het Achtergrond+ _#CRE#_ + Credo Projectnaam.hot.

                Dim lsBestand2 As String = ""
                Dim lsBestand3 As String = ""
                Dim lsBestand4 As String = ""
                Dim lsFound As String = ""
                Dim lbFound As Boolean

                ' Image file name without its folder and last four characters; for example,
                ' "C:\t\plan.jpg" gives "plan".
                lsBestand2 = lsBestand.Substring(lsBestand.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
                lsBestand2 = lsBestand2.Substring(0, lsBestand2.Length - 4)

                ' lsBestand3 is the hotspot file this image should end up with for the current
                ' data file. lsBestand4 is a plain hotspot file with no data file part, for
                ' example "C:\t\plan.HOT".
                lsBestand3 = lsBestand.Substring(0, lsBestand.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1) & lsBestand2 & "_#CRE#_" & CredoFilenaam & ".HOT"
                lsBestand4 = lsBestand.Substring(0, lsBestand.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1) & lsBestand2 & ".HOT"
                lbFound = False
                lsFound = ""

                ' When lbFound ends False here, lsBestand3 does not exist, so the copy further down
                ' cannot collide with it.
                If System.IO.File.Exists(lsBestand3) Then
                    lsFound = lsBestand.Substring(0, lsBestand.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1) & lsBestand2 & "_#CRE#_" & CredoFilenaam & ".HOT"
                    lbFound = True
                End If

                If Not lbFound Then

                    Dim HotspotFiles() As String
                    ' Collects the hotspot files made for this image under any data file. Because
                    ' lsBestand3 was not found, the current data file's own file is not among
                    ' them.
                    HotspotFiles = System.IO.Directory.GetFiles(lsBestand.Substring(0, lsBestand.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1), lsBestand2 & "_#CRE#_*.HOT")
                    ' One prompt offers the plain file, and only when it is the sole candidate. If
                    ' the user answers No, the image is added without a hotspot file, because the
                    ' later list needs more than one candidate.
                    If System.IO.File.Exists(lsBestand4) And HotspotFiles.Length = 0 Then
                        If System.Windows.Forms.MessageBox.Show(TEKST(1948), gsSoftwareNaam, _
                                                         System.Windows.Forms.MessageBoxButtons.YesNo, _
                                                         System.Windows.Forms.MessageBoxIcon.Question, _
                                                         System.Windows.Forms.MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                            lsFound = lsBestand4
                            lbFound = True
                        End If
                    End If

                    ' Likewise, one hotspot file from a single other data file, with no plain file
                    ' present, is offered directly.
                    If Not System.IO.File.Exists(lsBestand4) And HotspotFiles.Length = 1 Then
                        If System.Windows.Forms.MessageBox.Show(TEKST(1949) & " " & HotspotFiles(0), gsSoftwareNaam, _
                                                         System.Windows.Forms.MessageBoxButtons.YesNo, _
                                                         System.Windows.Forms.MessageBoxIcon.Question, _
                                                         System.Windows.Forms.MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                            lsFound = HotspotFiles(0)
                            lbFound = True
                        End If
                    End If

                    ' Reached when no prompt was shown or the user declined. The plain file, if
                    ' any, is appended last so it joins the candidates for the pick list.
                    If Not lbFound Then

                        If System.IO.File.Exists(lsBestand4) Then
                            ReDim Preserve HotspotFiles(HotspotFiles.Length)
                            HotspotFiles(HotspotFiles.Length - 1) = lsBestand4
                        End If

                        ' Only two or more candidates lead to the list. For example, "plan.HOT"
                        ' together with "plan_#CRE#_a.HOT" gives two.
                        If HotspotFiles.Length > 1 Then
                            Dim lsMessage As String
                            Dim lsBestand5 As String
                            lsMessage = ""
                            ' The array is walked from last to first, so the plain file, appended
                            ' last, comes first in the list. It is labelled TEKST(1950), and every
                            ' other entry is labelled by its data file name. The labels are joined
                            ' with "|".
                            For i As Integer = HotspotFiles.Length - 1 To 0 Step -1
                                If HotspotFiles(i).IndexOf("_#CRE#_") = -1 Then
                                    lsMessage = lsMessage & TEKST(1950) & "|"
                                Else
                                    lsBestand5 = HotspotFiles(i)
                                    ' The +7 skips the seven-character marker. For example,
                                    ' "C:\t\plan_#CRE#_a.HOT" gives "a.HOT", and cutting four
                                    ' characters leaves "a".
                                    lsBestand5 = lsBestand5.Substring(lsBestand5.LastIndexOf("_#CRE#_") + 7)
                                    lsBestand5 = lsBestand5.Substring(0, lsBestand5.Length - 4)
                                    lsMessage = lsMessage & lsBestand5 & "|"
                                End If
                            Next


                            ' The list dialog returns the chosen label, or "QUIT", which is
                            ' treated as no choice.
                            lsFound = RALVORIAInputboxList(TEKST(1951), TEKST(1987) & " '" & lsBestand2 & "'. " & vbNewLine & TEKST(1988), "", lsMessage)
                            If lsFound = "QUIT" Then
                                lsFound = ""
                            End If
                            If lsFound <> "" Then
                                ' The label is mapped back to a path. The TEKST(1950) label refers
                                ' to the last array entry, which is the appended plain file. Any
                                ' other label is rebuilt into "<folder><name>_#CRE#_<label>.HOT".
                                If lsFound = TEKST(1950) Then
                                    lsFound = HotspotFiles(HotspotFiles.Length - 1)
                                Else
                                    lsFound = lsBestand.Substring(0, lsBestand.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1) & lsBestand2 & "_#CRE#_" & lsFound & ".HOT"
                                End If

                                lbFound = True
                            End If
                        End If

                    End If

                End If

                If lsFound <> "" Then
                    ' Normalises the chosen name into a full path with a .HOT extension before
                    ' copying, in case it has no folder or extension.
                    If lsFound.IndexOf(IO.Path.DirectorySeparatorChar) < 0 Then
                        lsFound = lsBestand.Substring(0, lsBestand.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1) & lsFound
                    End If
                    If Not lsFound.ToUpper.EndsWith(".HOT") Then
                        lsFound = lsFound & ".HOT"
                    End If
                    ' The copy is skipped when the source is already the target file. The names
                    ' are compared without regard to case.
                    If lsBestand3.ToUpper <> lsFound.ToUpper Then
                        System.IO.File.Copy(lsFound, lsBestand3)
                    End If
                End If

                If System.IO.File.Exists(lsBestand3) Then

                    ' Update het hotspotbestand
                    Call ValideerEnConverteerHotspot(lsBestand3)
                    Dim sr As New System.IO.StreamReader(lsBestand3)
                    Dim Record() As String = Split(sr.ReadToEnd(), vbNewLine)
                    sr.Close()

                    If Record.Length > 0 Then

                        Record(1) = lsBestand
                        Record(2) = CredoFilenaam

                        ' Errors while rewriting the hotspot file are ignored. Execution
                        ' continues, and the record still gets code "1".
                        On Error Resume Next
                        System.IO.File.Delete(lsBestand3)
                        Dim fs As New System.IO.FileStream(lsBestand3, IO.FileMode.Create, IO.FileAccess.Write)
                        Dim sw As New System.IO.StreamWriter(fs) With {.NewLine = vbCrLf}
                        For liRegel As Integer = 0 To Record.Length - 1
                            sw.WriteLine(Record(liRegel))
                        Next
                        sw.Close()
                        fs.Close()
                        On Error GoTo 0

                        ' A hotspot file for this data file exists, so the record gets code "1",
                        ' which VulOverzicht shows black.
                        lsHoofdAfwijking = "1"

                    End If


                End If

                On Error Resume Next
                ' Append mode creates the CRI file if it is missing. Any error in writing is
                ' ignored, so a failed write leaves the image out of the list without a message.
                Dim fs2 As New System.IO.FileStream(CredoBestandOrg.Substring(0, CredoBestandOrg.Length - 3) & "CRI", IO.FileMode.Append)
                Dim sw2 As New System.IO.StreamWriter(fs2) With {.NewLine = vbCrLf}
                sw2.WriteLine(lsBestand & "|" & lsHoofdAfwijking & "|")
                sw2.Close()
                fs2.Close()
                On Error GoTo 0
            Next

            ' The list is rebuilt once after the whole batch. The new nodes are unselected, so the
            ' buttons are disabled again.
            Call VulOverzicht()
            Me.btnEditDrawing.Enabled = False
            Me.btnDelete.Enabled = False
            Me.btnDeleteHotspots.Enabled = False

        End With
    End Sub

    ''' <summary>
    ''' Removes the selected drawing's record from the CRI file after confirmation. The image file
    ''' and its hotspot files are left on disk.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles btnDelete.Click

        Dim lsBestand As String = ""

        ' When the list is empty, lsBestand stays empty and the method returns without asking.
        If Me.treDrawings.Nodes.Count > 0 Then
            lsBestand = Me.treDrawings.SelectedNode.FullPath
        End If

        If lsBestand = "" Then Exit Sub

        ' Button2 makes No the default, so pressing Enter does not delete.
        If System.Windows.Forms.MessageBox.Show(TEKST(1953), gsSoftwareNaam, _
                                                         System.Windows.Forms.MessageBoxButtons.YesNo, _
                                                         System.Windows.Forms.MessageBoxIcon.Question, _
                                                         System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then

            Exit Sub
        End If

        Dim sr As New System.IO.StreamReader(CredoBestandOrg.Substring(0, CredoBestandOrg.Length - 3) & "CRI")
        Dim Record() As String = Split(sr.ReadToEnd(), vbNewLine)
        sr.Close()

        If Record.Length = 0 Then
            Exit Sub
        End If

        Dim liCntr As Integer
        For liCntr = 0 To Record.Length - 1
            ' The "|" in the prefix keeps a path such as "C:\a.jpg" from matching a record for
            ' "C:\a.jpg2". Only the first match is cleared.
            If Record(liCntr).ToUpper.StartsWith((lsBestand & "|").ToUpper) Then
                Record(liCntr) = ""
                Exit For
            End If
        Next

        ' The file is recreated with only the non-blank records, which also drops any other empty
        ' lines in it.
        System.IO.File.Delete(CredoBestandOrg.Substring(0, CredoBestandOrg.Length - 3) & "CRI")

        Dim fs As New System.IO.FileStream(CredoBestandOrg.Substring(0, CredoBestandOrg.Length - 3) & "CRI", IO.FileMode.Create)
        Dim sw As New System.IO.StreamWriter(fs) With {.NewLine = vbCrLf}

        For liCntr = 0 To Record.Length - 1
            If Record(liCntr) <> "" Then
                sw.WriteLine(Record(liCntr))
            End If

        Next

        sw.Close()
        fs.Close()
        On Error GoTo 0

        Call VulOverzicht()
        Me.btnEditDrawing.Enabled = False
        Me.btnDelete.Enabled = False
        Me.btnDeleteHotspots.Enabled = False

    End Sub

    ''' <summary>
    ''' Removes the selected drawing's hotspot file for this data file after confirmation, then
    ''' marks the record with code "3". The removed file is first copied to the same name with
    ''' ".BAKDEL" in place of ".HOT". Any earlier backup is deleted first, so only the latest one is
    ''' kept per image and data file.
    ''' </summary>
    Private Sub btnDeleteHotspots_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteHotspots.Click

        Dim lsBestand As String = ""
        Dim lsBestand2 As String = ""

        If Me.treDrawings.Nodes.Count > 0 Then
            lsBestand = Me.treDrawings.SelectedNode.FullPath
        End If

        If lsBestand = "" Then Exit Sub

        If System.Windows.Forms.MessageBox.Show(TEKST(1954) & vbNewLine & "    " & lsBestand & vbNewLine & "    " & CredoProject, gsSoftwareNaam, _
                                                         System.Windows.Forms.MessageBoxButtons.YesNo, _
                                                         System.Windows.Forms.MessageBoxIcon.Question, _
                                                         System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then

            Exit Sub
        End If

        lsBestand = Me.treDrawings.SelectedNode.FullPath
        lsBestand2 = lsBestand.Substring(lsBestand.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
        lsBestand2 = lsBestand2.Substring(0, lsBestand2.Length - 4)
        Dim lsBestand3 As String = lsBestand.Substring(0, lsBestand.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1) & lsBestand2 & "_#CRE#_" & CredoFilenaam & ".HOT"
        ' Bewaar het inspectierecord
        System.IO.File.Delete(lsBestand.Substring(0, lsBestand.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1) & lsBestand2 & "_#CRE#_" & CredoFilenaam & ".BAKDEL")
        ' The backup and delete happen only when the hotspot file exists. The earlier .BAKDEL is
        ' removed in either case.
        If System.IO.File.Exists(lsBestand3) Then
            System.IO.File.Copy(lsBestand3, lsBestand.Substring(0, lsBestand.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1) & lsBestand2 & "_#CRE#_" & CredoFilenaam & ".BAKDEL")
            System.IO.File.Delete(lsBestand3)
        End If

        ' SetColorList rebuilds the list, so the selection is lost and the buttons are disabled
        ' here as well.
        Call SetColorList("3")
        Me.btnEditDrawing.Enabled = False
        Me.btnDelete.Enabled = False
        Me.btnDeleteHotspots.Enabled = False

    End Sub
    ''' <summary>
    ''' Opens the selected drawing in the external hotspot editor, creating an empty hotspot file
    ''' first if needed. While the editor runs, this form and the main menu are hidden. Afterwards
    ''' the drawing is marked black if its hotspot file exists.
    ''' </summary>
    Private Sub btnEditDrawing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditDrawing.Click

        Dim lsParam As String
        Dim lsBestand As String = ""
        Dim lsBestand2 As String = ""

        Dim lsAboutTypeX As String

        ' Without the editor executable, the button does nothing.
        If Not System.IO.File.Exists(gsDirHotspotEditor) Then Exit Sub

        ' Arguments are joined with "|": the "-AAIPLAN" switch, the editor config path, the data
        ' file path and the hotspot file path, each followed by "|".
        lsParam = "-AAIPLAN|"
        lsParam = lsParam & gsDirHotspotEditorConfig & "|"

        lsParam = lsParam & CredoBestandOrg & "|"

        lsBestand = Me.treDrawings.SelectedNode.FullPath
        lsBestand2 = lsBestand.Substring(lsBestand.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
        lsBestand2 = lsBestand2.Substring(0, lsBestand2.Length - 4)
        Dim lsBestand3 As String = lsBestand.Substring(0, lsBestand.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1) & lsBestand2 & "_#CRE#_" & CredoFilenaam & ".HOT"
        lsParam = lsParam & lsBestand3 & "|"

        'Controleren of er een Credo Projectbestand in de map terug te vinden is. Zo niet dan aanmaken.
        If Not System.IO.File.Exists(lsBestand3) Then
            ' A new hotspot file has 14 lines: "2.0", the image path, the data file name, ten
            ' empty lines, and "0".
            Dim fs As New IO.FileStream(lsBestand3, IO.FileMode.Create, IO.FileAccess.Write)
            Dim sw As New IO.StreamWriter(fs) With {.NewLine = vbCrLf}
            sw.WriteLine("2.0")
            sw.WriteLine(lsBestand)
            sw.WriteLine(CredoFilenaam)
            sw.WriteLine("")
            sw.WriteLine("")
            sw.WriteLine("")
            sw.WriteLine("")
            sw.WriteLine("")
            sw.WriteLine("")
            sw.WriteLine("")
            sw.WriteLine("")
            sw.WriteLine("")
            sw.WriteLine("")
            sw.WriteLine("0")
            sw.Close()
            fs.Close()
        End If
        'Port: de verschillende configuraties samenbrengen in .usc-bestanden
        Dim iAboutType As Integer = 0
        ' Slot 0 is never filled. Entries are stored from index 1 to iAboutType.
        Dim aboutType(iAboutType) As String
        ' Scans the hotspot files of every listed drawing for this data file, not just the
        ' selected one.
        For ix As Integer = 1 To Me.treDrawings.Nodes.Count
            Dim xlsBestand As String = Me.treDrawings.Nodes(ix - 1).FullPath
            Dim xlsBestand2 As String = xlsBestand.Substring(xlsBestand.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
            xlsBestand2 = xlsBestand2.Substring(0, xlsBestand2.Length - 4)
            Dim xlsBestand3 As String = xlsBestand.Substring(0, xlsBestand.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1) & xlsBestand2 & "_#CRE#_" & CredoFilenaam & ".HOT"

            Dim HotspotFile As String = xlsBestand3

            If System.IO.File.Exists(HotspotFile) Then
                Dim sr2 As New IO.StreamReader(HotspotFile)
                Dim xArr() As String = Split(sr2.ReadToEnd(), vbNewLine)
                sr2.Close()

                If xArr.Length > 28 Then
                    ' Lines from index 17 onward are read as blocks of 20. From each block the
                    ' first line and the line ten further on are kept, for example indices 17 and
                    ' 27, then 37 and 47. A block is kept only when its later line is non-empty.
                    ' It is stored as "later|first|".
                    For ixx As Integer = 17 To xArr.Length Step 20
                        If xArr(ixx + 10) <> "" Then
                            iAboutType += 1
                            ReDim Preserve aboutType(iAboutType)
                            aboutType(iAboutType) = xArr(ixx + 10) & "|" & xArr(ixx) & "|"
                        End If
                    Next
                End If
            End If
        Next


        If iAboutType > 0 Then


            ' The collected entries go to a file beside the selected hotspot file, with ".USC" in
            ' place of ".HOT". Any old copy is deleted first.
            Dim xpath As String = lsBestand3.Substring(0, lsBestand3.Length - 4)
            xpath = xpath & ".USC"
            System.IO.File.Delete(xpath)
            Dim fs4 As New IO.FileStream(xpath, IO.FileMode.Create, IO.FileAccess.Write)
            Dim sw4 As New IO.StreamWriter(fs4)

            For ix As Integer = 1 To iAboutType

                Dim lsAboutTypeD As String = aboutType(ix)
                Dim lsHS As String = GetField(lsAboutTypeD, 2)
                lsAboutTypeD = GetField(lsAboutTypeD, 1)

                ' "#@" is turned into the same separator the record uses. The loop then writes one
                ' line per part, stopping at the first empty part. For example, "A#@B" with first
                ' line "H1" writes "A|H1|" and "B|H1|".
                lsAboutTypeD = lsAboutTypeD.Replace("#@", "|")
                Dim jx As Integer = 0
                Do
                    jx += 1
                    lsAboutTypeX = GetField(lsAboutTypeD, jx)

                    If lsAboutTypeX = "" Then Exit Do
                    sw4.WriteLine(lsAboutTypeX & "|" & lsHS & "|")
                Loop
            Next
            sw4.Close()
            fs4.Close()

        End If

        ' A leftover marker from an earlier session would end the wait loop at once, so it is
        ' removed before the editor starts.
        System.IO.File.Delete(lsBestand3 & "_FINISH")

        ' Backslashes in the arguments are replaced with the platform separator. UseShellExecute
        ' must be False for RedirectStandardOutput to be allowed.
        Dim SF_Start As New Diagnostics.ProcessStartInfo(gsDirHotspotEditor, lsParam.Replace("\", IO.Path.DirectorySeparatorChar))
        SF_Start.RedirectStandardOutput = True
        SF_Start.WindowStyle = ProcessWindowStyle.Maximized
        SF_Start.UseShellExecute = False

        Dim SF_Running As Process
        SF_Running = Process.Start(SF_Start)


        ' Both windows stay hidden while the editor runs; the wait loop below keeps this window's
        ' messages processed.
        frmHoofdmenu.Hide()
        Me.Hide()

        ' Both windows stay hidden until the marker file appears or the editor process ends. The
        ' loop polls every 200 ms with DoEvents.
        Do
            If System.IO.File.Exists(lsBestand3 & "_FINISH") OrElse SF_Running.HasExited Then
                Exit Do
            Else
                System.Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(200)
            End If
        Loop
        ' After a short pause, the marker and the .USC file are removed and both windows are shown
        ' again.
        Threading.Thread.Sleep(300)
        System.IO.File.Delete(lsBestand3 & "_FINISH")
        'Port: delete the .usc file 
        System.IO.File.Delete(lsBestand3.Substring(0, lsBestand3.Length - 4) & ".USC")
        frmHoofdmenu.Show()
        Me.Show()

        ' This rebuilds the same name as lsBestand3, because removing the last four characters of
        ' the full path matches removing them from the file name.
        Dim lsString3 As String = lsBestand
        lsString3 = lsString3.Substring(0, lsString3.Length - 4)
        lsString3 = lsString3 & "_#CRE#_" & CredoFilenaam & ".HOT"

        ' If the editor left a hotspot file, code "1" marks the drawing black. Otherwise the list
        ' is only refreshed.
        If System.IO.File.Exists(lsString3) Then
            Call SetColorList("1")
        Else
            Call VulOverzicht()
        End If

        Me.btnEditDrawing.Enabled = False
        Me.btnDelete.Enabled = False
        Me.btnDeleteHotspots.Enabled = False

    End Sub


    ''' <summary>
    ''' Closes the window; every change has already been written to disk by the other handlers.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The menu opens only for a selected entry that is not red. A blue entry can only be set
    ''' black, and a black entry only blue.
    ''' </summary>
    Private Sub ctxMenuList_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxMenuList.Opening
        If Me.treDrawings.SelectedNode Is Nothing OrElse Me.treDrawings.SelectedNode.ForeColor = Color.Red Then
            e.Cancel = True
        Else
            If Me.treDrawings.SelectedNode.ForeColor = Color.Blue Then
                mnListSetBlack.Enabled = True
                mnListSetBlue.Enabled = False
            End If

            If Me.treDrawings.SelectedNode.ForeColor = Color.Black Then
                mnListSetBlack.Enabled = False
                mnListSetBlue.Enabled = True
            End If
        End If
    End Sub

    Private Sub mnListSetBlack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnListSetBlack.Click
        Call SetColorList("1")
    End Sub

    Private Sub mnListSetBlue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnListSetBlue.Click
        Call SetColorList("3")
    End Sub

    ''' <summary>
    ''' Rewrites the selected drawing's CRI record as "path|lsColor|", then rebuilds the list and
    ''' reselects the same path. Callers pass "1" to show black and "3" to show blue.
    ''' </summary>
    Public Sub SetColorList(ByVal lsColor As String)

        ' With no selected node, reading Text fails. The error is ignored, lsArtikel stays empty,
        ' and the method exits.
        On Error Resume Next

        Dim lsArtikel As String = ""
        lsArtikel = Me.treDrawings.SelectedNode.Text
        On Error GoTo 0

        If lsArtikel = "" Then Exit Sub

        Dim lnOriginalTreeLine As TreeNode
        lnOriginalTreeLine = Me.treDrawings.SelectedNode

        ' Without a CRI file there is nothing to update.
        If Not System.IO.File.Exists(CredoBestandOrg.Substring(0, CredoBestandOrg.Length - 3) & "CRI") Then
            Exit Sub
        End If

        Dim sr As New System.IO.StreamReader(CredoBestandOrg.Substring(0, CredoBestandOrg.Length - 3) & "CRI")
        Dim Record() As String = Split(sr.ReadToEnd(), vbNewLine)

        sr.Close()

        If Record.Length = 0 Then
            Exit Sub
        End If


        Dim liCntr As Integer
        For liCntr = 0 To Record.Length - 1
            ' Only the first matching record changes. Any fields after the code are dropped when
            ' the record is rewritten.
            If Record(liCntr).ToUpper.StartsWith((lsArtikel & "|").ToUpper) Then
                Record(liCntr) = GetField(Record(liCntr), 1) & "|" & lsColor & "|"
                Exit For
            End If
        Next

        ' As in btnDelete_Click, the file is recreated without blank lines.
        System.IO.File.Delete(CredoBestandOrg.Substring(0, CredoBestandOrg.Length - 3) & "CRI")

        Dim fs As New System.IO.FileStream(CredoBestandOrg.Substring(0, CredoBestandOrg.Length - 3) & "CRI", IO.FileMode.Create)
        Dim sw As New System.IO.StreamWriter(fs) With {.NewLine = vbCrLf}

        For liCntr = 0 To Record.Length - 1
            If Record(liCntr) <> "" Then
                sw.WriteLine(Record(liCntr))
            End If
        Next

        sw.Close()
        fs.Close()
        On Error GoTo 0

        ' VulOverzicht creates new nodes, so the old selection no longer belongs to the tree.
        Call VulOverzicht()
        Me.btnEditDrawing.Enabled = False
        Me.btnDelete.Enabled = False
        Me.btnDeleteHotspots.Enabled = False

        ' The selection is restored by matching node text. Since duplicates are refused when
        ' adding, at most one node matches in normal use.
        For i As Integer = 1 To Me.treDrawings.Nodes.Count
            If Me.treDrawings.Nodes.Item(i - 1).Text = lnOriginalTreeLine.Text Then
                treDrawings.SelectedNode = treDrawings.Nodes.Item(i - 1)
            End If
        Next


    End Sub



    ''' <summary>
    ''' Saves a bitmap from the clipboard as a new image file and adds it to the list with code "3",
    ''' without looking for hotspot files.
    ''' </summary>
    Private Sub btnAddDrawingClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDrawingClipboard.Click

        Dim lsBestand As String

        Dim lsBestand3 As String = ""

        Dim lsHoofdAfwijking As String = "3"

        Dim lsDirectoryLaatst As String = ""

        Dim lbOK As Boolean
        Dim liLen As Integer = 0

        lbOK = False
        ' Any error in this block jumps to CheckOK, which sets liLen to 1 and resumes. lbOK then
        ' stays False, and the user sees the no-picture message.
        On Error GoTo CheckOK
        If Clipboard.GetDataObject Is Nothing = False Then
            Dim data As IDataObject
            data = Clipboard.GetDataObject()
            If data.GetDataPresent(DataFormats.Bitmap) Then
                ' The bitmap is read once here only to prove it can be retrieved; it is read again
                ' after a file name is chosen.
                Dim TestImage As Image = CType(data.GetData(DataFormats.Bitmap, True), Image)
                TestImage = Nothing
                If liLen = 0 Then
                    lbOK = True

                End If
            End If
        End If
        On Error GoTo 0
        If lbOK = False Then

            System.Windows.Forms.MessageBox.Show(TEKST(1993), TEKST(1994), _
                                                        System.Windows.Forms.MessageBoxButtons.OK, _
                                                        System.Windows.Forms.MessageBoxIcon.Information)
            Exit Sub
        End If


        ' The start folder uses the same fallback order as btnAddDrawing_Click.
        lsDirectoryLaatst = ProperPath(IniFile1.GetString("General", "CredoEquipmentDataLast", ""))
        If Not System.IO.Directory.Exists(lsDirectoryLaatst) Then
            lsDirectoryLaatst = ""
        End If
        If lsDirectoryLaatst = "" Then
            If Me.treDrawings.Nodes.Count > 0 Then
                lsDirectoryLaatst = Me.treDrawings.Nodes.Item(0).FullPath
                lsDirectoryLaatst = lsDirectoryLaatst.Substring(0, lsDirectoryLaatst.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
            End If
        End If
        If Not System.IO.Directory.Exists(lsDirectoryLaatst) Then
            lsDirectoryLaatst = ""
        End If
        If lsDirectoryLaatst = "" Then
            lsDirectoryLaatst = gsDirCredoEquipmentData
        End If

        With Me.SaveFileDialog1
            .Title = TEKST(1995)
            ' The dialog accepts a new file name; an existing name is handled by the overwrite
            ' prompt below.
            .CheckFileExists = False
            .RestoreDirectory = True
            If lsDirectoryLaatst <> "" Then
                .InitialDirectory = lsDirectoryLaatst
            End If
            .FileName = ""
            .DefaultExt = "bmp"
            .Filter = TEKST(1946) & " (jpg, bmp)|*.jpg;*.jpeg;*.jpe;*.jfif;*.bmp"
            Dim intReturn As Integer = Me.SaveFileDialog1.ShowDialog()
            If intReturn <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            lsBestand = .FileName
        End With

        ' Names without a supported image extension get ".jpg" appended. For example, "plan.png"
        ' becomes "plan.png.jpg" and is saved as JPEG.
        If Not (lsBestand.ToLower.EndsWith(".jpg") Or _
                lsBestand.ToLower.EndsWith(".jpeg") Or _
                lsBestand.ToLower.EndsWith(".jpe") Or _
               lsBestand.ToLower.EndsWith(".jfif") Or _
            lsBestand.ToLower.EndsWith(".bmp")) Then
            lsBestand = lsBestand & ".jpg"
        End If

        ' Overwriting needs a Yes; No is the default. The existing file is moved aside to a
        ' ".back" copy first.
        If System.IO.File.Exists(lsBestand) Then
            If System.Windows.Forms.MessageBox.Show(TEKST(1996), TEKST(1997), _
                                                         System.Windows.Forms.MessageBoxButtons.YesNo, _
                                                         System.Windows.Forms.MessageBoxIcon.Question, _
                                                         System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                On Error Resume Next
                ' The backup name replaces the last four characters with ".back"; for example,
                ' "plan.jpg" becomes "plan.back".
                lsBestand3 = lsBestand.Substring(0, lsBestand.Length - 4) & ".back"
                System.IO.File.Delete(lsBestand3)
                System.IO.File.Copy(lsBestand, lsBestand3)
                System.IO.File.Delete(lsBestand)
                On Error GoTo 0
                ' Errors in the backup steps are ignored. If the original is still there
                ' afterwards, the user is told and nothing is saved.
                If System.IO.File.Exists(lsBestand) Then
                    System.Windows.Forms.MessageBox.Show(TEKST(1998), TEKST(1999), _
                            System.Windows.Forms.MessageBoxButtons.OK, _
                            System.Windows.Forms.MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If
        End If

        liLen = 0
        lbOK = False
        On Error GoTo CheckOK
        ' This block uses the same error handling as the first clipboard check. A failure here
        ' leaves lbOK False and shows the same message.
        If Clipboard.GetDataObject Is Nothing = False Then
            Dim data As IDataObject
            data = Clipboard.GetDataObject()
            If data.GetDataPresent(DataFormats.Bitmap) Then
                Dim pasteimage As Image = CType(data.GetData(DataFormats.Bitmap, True), Image)
                ' A ".bmp" name is saved as BMP; every other accepted extension is saved as JPEG.
                If lsBestand.ToLower.EndsWith(".bmp") Then
                    pasteimage.Save(lsBestand, Imaging.ImageFormat.Bmp)
                Else
                    pasteimage.Save(lsBestand, Imaging.ImageFormat.Jpeg)
                End If
                pasteimage.Dispose()
                If liLen = 0 Then
                    lbOK = True

                End If
            End If
        End If
        On Error GoTo 0


        If Not lbOK Then

            System.Windows.Forms.MessageBox.Show(TEKST(1993), TEKST(1994), _
                                                        System.Windows.Forms.MessageBoxButtons.OK, _
                                                        System.Windows.Forms.MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The folder is remembered only after the image was saved successfully.
        lsDirectoryLaatst = ProperPath(System.IO.Path.GetDirectoryName(lsBestand))
        IniFile1.WriteString("General", "CredoEquipmentDataLast", lsDirectoryLaatst)

        ' Kijken of de tekening niet al bestaat
        lbOK = True
        ' An overwritten file that is already in the list gets its image replaced, but no second
        ' record is added.
        If Me.treDrawings.Nodes.Count > 0 Then
            For i As Integer = 0 To Me.treDrawings.Nodes.Count - 1
                If lsBestand.ToUpper = Me.treDrawings.Nodes.Item(i).FullPath.ToString.ToUpper Then
                    System.Windows.Forms.MessageBox.Show(TEKST(1947), gsSoftwareNaam, _
                                                          System.Windows.Forms.MessageBoxButtons.OK, _
                                                          System.Windows.Forms.MessageBoxIcon.Information, _
                                                          System.Windows.Forms.MessageBoxDefaultButton.Button1)
                    lbOK = False
                    Exit For
                End If
            Next
        End If

        If lbOK Then

            On Error Resume Next

            ' Code "3" is written, so the new entry shows blue until a hotspot file is made and
            ' the entry is set black.
            Dim fs As New System.IO.FileStream(CredoBestandOrg.Substring(0, CredoBestandOrg.Length - 3) & "CRI", IO.FileMode.Append)
            Dim sw As New System.IO.StreamWriter(fs) With {.NewLine = vbCrLf}
            sw.WriteLine(lsBestand & "|" & lsHoofdAfwijking & "|")
            sw.Close()
            fs.Close()
            On Error GoTo 0

            Call VulOverzicht()

        End If

        Me.btnEditDrawing.Enabled = False
        Me.btnDelete.Enabled = False
        Me.btnDeleteHotspots.Enabled = False

        ' This exit keeps normal flow from falling into the error handler below.
        Exit Sub

' Error handler for both clipboard blocks. Resume Next continues after the failing statement,
' where the liLen check keeps lbOK False.
CheckOK:

        liLen = 1
        Resume Next


    End Sub

End Class
