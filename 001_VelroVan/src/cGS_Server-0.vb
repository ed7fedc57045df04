' Resizes and re-encodes image files, and provides a small list-picking dialog. A caller sets the
' mode, paths and limits on RALVORIAConverter and then calls Converteer. In the CONV mode
' Converteer writes the input image out as WMF. In the JPG and BMP modes it first shrinks the
' image to a pixel budget derived from MaxMb, then in 10% steps until the written file fits
' MaxSize kilobytes, and reports the combined scale through its ByRef argument. InputbList returns
' its choice through the shared gsRetourInputBox when the form closes.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Drawing.Imaging
Imports System.IO

Public Class RALVORIAConverter
    Inherits System.Object
    Private lsModus As String = ""
    Private lsFileIn As String = ""
    Private lsFileUit As String = ""
    ''' <summary>
    ''' File-size limit in kilobytes, compared with the file length divided by 1000; values below 10
    ''' turn the size check off.
    ''' </summary>
    Private liMaxSize As Integer = 0
    ''' <summary>
    ''' Zero is replaced by 20 in Converteer; only positive values are turned into a pixel budget.
    ''' </summary>
    Private llMaxMb As Integer = 0
    Private lsResult As String = "0"

    Public Property Modus() As String
        Get
            Return lsModus
        End Get
        Set(ByVal value As String)
            lsModus = value
        End Set
    End Property
    Public Property FileIn() As String
        Get
            Return lsFileIn
        End Get
        Set(ByVal value As String)
            lsFileIn = value
        End Set
    End Property
    Public Property FileUit() As String
        Get
            Return lsFileUit
        End Get
        Set(ByVal value As String)
            lsFileUit = value
        End Set
    End Property
    Public Property MaxSize() As Integer
        Get
            Return liMaxSize
        End Get
        Set(ByVal value As Integer)
            liMaxSize = value
        End Set
    End Property
    Public Property MaxMb() As Integer
        Get
            Return llMaxMb
        End Get
        Set(ByVal value As Integer)
            llMaxMb = value
        End Set
    End Property
    Public ReadOnly Property Result() As String
        Get
            Return lsResult
        End Get
    End Property

    ''' <summary>
    ''' ldCorrectie is multiplied by every scale step applied, so a caller passing 1 gets back the
    ''' overall linear factor; for example one 1% step and one 10% step leave 0.99 * 0.9 = 0.891.
    ''' </summary>
    Public Sub Converteer(ByRef ldCorrectie As Double)
        Dim lsTmp1 As String = ""
        Dim lsTmp2 As String = ""
        ' Nothing for an Integer is 0, so an unset or zero MaxMb falls back to 20.
        If llMaxMb = Nothing Then
            llMaxMb = 20
        End If
        ' MaxMb is rescaled into a local pixel budget that is later compared with width times
        ' height; 20 becomes 20 * 1000000 / 8 = 2,500,000 pixels.
        Dim llMaxPix As Integer = llMaxMb
        If llMaxMb > 0 Then llMaxPix = llMaxMb * 1000000 / 8
        Select Case lsModus.ToUpper
            Case "CONV"
                If lsFileUit <> "" And lsFileIn <> "" Then
                    ' The old output is removed first, so a conversion that fails leaves no stale
                    ' file behind.
                    If File.Exists(lsFileUit) = True Then
                        File.Delete(lsFileUit)
                    End If
                    If File.Exists(lsFileIn) = True Then
                        Dim lpic As New PictureBox
                        ' With On Error Resume Next, a load or save that fails just moves on to
                        ' the next statement, so callers must judge success by whether the output
                        ' file exists.
                        On Error Resume Next
                        lpic.Image = New Bitmap(lsFileIn)
                        lpic.Image.Save(lsFileUit, System.Drawing.Imaging.ImageFormat.Wmf)
                        lpic.Image.Dispose()
                        lpic.Dispose()
                        On Error GoTo 0
                        Exit Sub
                    End If
                End If
            Case "CONVJPG", "CONVBMP"
                ' images are converted to write to (temp) input file.
                If lsFileUit <> "" And lsFileIn <> "" Then
                    If File.Exists(lsFileIn) = True Then
                        Dim liImageNewHeight As Integer
                        Dim liImageNewSize As Integer
                        Dim lpic As System.Drawing.Image
                        On Error Resume Next
                        lpic = Image.FromFile(lsFileIn)
                        liImageNewSize = lpic.Width
                        liImageNewHeight = lpic.Height
                        Dim lblnFoute As Boolean = False
                        If File.Exists(lsFileUit) = True Then File.Delete(lsFileUit)
                        Dim llSize As Long = liImageNewSize * liImageNewHeight
                        ' Each pass cuts both sides by 1%, which is about 2% of the area; 2000 x
                        ' 1500 (3,000,000) becomes 1980 x 1485 (2,940,300), still above 2,500,000,
                        ' so the loop keeps going.
                        If llSize > llMaxPix Then
                            Do Until 1 = 0
                                lblnFoute = True
                                liImageNewSize = liImageNewSize * 0.99
                                liImageNewHeight = liImageNewHeight * 0.99
                                ldCorrectie *= 0.99
                                If (liImageNewSize * liImageNewHeight) < llMaxPix Then Exit Do
                            Loop
                        End If
                        ' Writes the scaled image and measures it, shrinking by 10% per side and
                        ' retrying until the file fits or the size check is off.
                        Do Until 1 = 0
                            Dim newBmp As Bitmap
                            newBmp = New Bitmap(lpic, liImageNewSize, liImageNewHeight)
                            If lsModus.ToUpper = "CONVBMP" Then newBmp.Save(lsFileUit, System.Drawing.Imaging.ImageFormat.Bmp) Else newBmp.Save(lsFileUit, System.Drawing.Imaging.ImageFormat.Jpeg)
                            ' With no usable size limit, the first save is final.
                            If liMaxSize < 10 Then
                                lpic.Dispose()
                                newBmp.Dispose()
                                Exit Do
                            End If
                            Dim f As New FileInfo(lsFileUit)
                            ' File length divided by 1000; for example 350,000 bytes gives 350,
                            ' which exceeds a MaxSize of 200 and forces another pass.
                            Dim llFile As Double = f.Length / 1000
                            If llFile <= liMaxSize Then
                                lpic.Dispose()
                                newBmp.Dispose()
                                Exit Do
                            End If
                            newBmp.Dispose()
                            liImageNewSize = liImageNewSize * 0.9
                            liImageNewHeight = liImageNewHeight * 0.9
                            ldCorrectie *= 0.9
                            lblnFoute = True
                        Loop
                        ' If no reduction was needed, the output is deleted, so an existing output
                        ' file signals that a smaller image was produced.
                        If Not lblnFoute Then If File.Exists(lsFileUit) = True Then File.Delete(lsFileUit)
                        On Error GoTo 0
                    End If
                End If
        End Select
    End Sub
End Class
Public Class InputbList

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
#Disable Warning BC42331 ' XML-opmerking bevat een geen-bestaande parameter '|' van 'Friend Sub New()'.
    ''' <summary>
    ''' Zet bij inputbox de gebruiker uit
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
#Enable Warning BC42331 ' XML-opmerking bevat een geen-bestaande parameter '|' van 'Friend Sub New()'.
    ''' <summary>
    ''' "QUIT" is the default when nothing is selected; otherwise the selected item's text becomes
    ''' the answer, however the form is closed.
    ''' </summary>
    Private Sub InputbList_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        gsRetourInputBox = "QUIT"
        If ListBox1.SelectedIndex > -1 Then gsRetourInputBox = ListBox1.SelectedItem.ToString
    End Sub
    Private Sub InputbList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Height = 283
        Me.Width = 220
        Me.Icon = frmHoofdmenu.Icon
        Application.DoEvents()
        Me.CenterToScreen()
        Application.DoEvents()
        ' Focus is moved by the timer after the form has been shown, not during Load.
        Timer1.Enabled = True
        Application.DoEvents()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs once: the timer disables itself after focusing the list.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ListBox1.Focus()
        Application.DoEvents()
        Timer1.Enabled = False
    End Sub
#Disable Warning BC42331 ' XML-opmerking bevat een geen-bestaande parameter '|' van 'Friend Sub New()'.
    ''' <summary>
    ''' Procedure voor het verwerken van enters in de inputbox
    ''' </summary>
    ''' <param name="sender">{INTE}</param>
    ''' <param name="e">Klik</param>
    ''' <remarks>Click op deze sub veroorzaakt druk op de enter en verstuurt het ingegeven antwoord</remarks>
#Enable Warning BC42331 ' XML-opmerking bevat een geen-bestaande parameter '|' van 'Friend Sub New()'.
    Private Sub txtAnswer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Only Enter (code 13) acts; it goes through Button1_Click, which closes the form so the
        ' Closing handler records the answer.
        Dim ss As Integer = Asc(e.KeyChar)
        If ss <> 13 Then
        Else
            Button1_Click(sender, e)
        End If
    End Sub

End Class
